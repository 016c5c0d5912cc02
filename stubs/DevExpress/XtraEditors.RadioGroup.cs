// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors.RadioGroup, its settings and its items.
// Only the members the project's files call, built on WinForms radio buttons.
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Controls
{
    /// <summary>One choice of a radio group: the value it stands for and the text shown.</summary>
    public class RadioGroupItem
    {
        public RadioGroupItem() { }
        public RadioGroupItem(object value, string description) { Value = value; Description = description; }
        public RadioGroupItem(object value, string description, bool enabled) : this(value, description) { Enabled = enabled; }
        public RadioGroupItem(object value, string description, bool enabled, object tag) : this(value, description, enabled) { Tag = tag; }
        public object Tag { get; set; }
        public object Value { get; set; }
        public string Description { get; set; }
        public bool Enabled { get; set; } = true;
    }

    public class RadioGroupItemCollection : CollectionBase
    {
        internal event EventHandler Changed;
        public RadioGroupItem this[int index] => (RadioGroupItem)List[index];
        public int Add(RadioGroupItem item) => List.Add(item);
        public void AddRange(RadioGroupItem[] items) { foreach (var i in items) List.Add(i); }
        protected override void OnInsertComplete(int index, object value) => Changed?.Invoke(this, EventArgs.Empty);
        protected override void OnRemoveComplete(int index, object value) => Changed?.Invoke(this, EventArgs.Empty);
        protected override void OnClearComplete() => Changed?.Invoke(this, EventArgs.Empty);
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemRadioGroup : RepositoryItem
    {
        /// <summary>
        /// This stub never reads it, so turning the wheel over the group leaves the selection
        /// unchanged; in DevExpress this setting lets the wheel move the selected item.
        /// </summary>
        public bool AllowMouseWheel { get; set; } = true;
        /// <summary>Number of columns the buttons are set in; 0 lets the layout decide.</summary>
        public int Columns { get; set; }
        public RepositoryItemRadioGroup() { Items.Changed += (s, e) => OnPropertiesChanged(); }
        public override string EditorTypeName => "RadioGroup";
        public RadioGroupItemCollection Items { get; } = new RadioGroupItemCollection();
        RadioGroupItemsLayout itemsLayout;
        /// <summary>Flow sets the buttons side by side (wrapping at the edge); Default and Columns stack them.</summary>
        public RadioGroupItemsLayout ItemsLayout { get => itemsLayout; set { itemsLayout = value; OnPropertiesChanged(); } }
        public override BaseEdit CreateEditor() { var e = new RadioGroup(); e.Properties.Assign(this); return e; }
    }
}

namespace DevExpress.XtraEditors
{
    public enum RadioGroupItemsLayout { Default = 0, Columns, Flow }

    /// <summary>A column of radio buttons, one per item. SelectedIndex is the checked button; the EditValue is
    /// that item's Value. The index is kept on its own, so items may share one Value.</summary>
    public class RadioGroup : BaseEdit
    {
        readonly FlowLayoutPanel panel;
        int selectedIndex = -1;
        bool syncing;

        public RadioGroup()
        {
            panel = new FlowLayoutPanel { Dock = DockStyle.Fill, FlowDirection = FlowDirection.TopDown, WrapContents = false, AutoScroll = true, BackColor = Color.Transparent };
            Controls.Add(panel);
            Size = new Size(100, 96);
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemRadioGroup();
        public new RepositoryItemRadioGroup Properties => (RepositoryItemRadioGroup)base.Properties;
        public event EventHandler SelectedIndexChanged;

        public int SelectedIndex
        {
            get => selectedIndex;
            set
            {
                if (value < -1 || value >= Properties.Items.Count) value = -1;
                if (value == selectedIndex) return;
                selectedIndex = value;
                syncing = true;
                try { EditValue = value < 0 ? null : Properties.Items[value].Value; } finally { syncing = false; }
                UpdateDisplay();
                SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        protected override void OnEditValueChanged()
        {
            if (!syncing)
            {
                int found = -1;
                for (int i = 0; i < Properties.Items.Count && found < 0; i++)
                    if (Equals(Properties.Items[i].Value, EditValue)) found = i;
                if (found != selectedIndex) { selectedIndex = found; UpdateDisplay(); SelectedIndexChanged?.Invoke(this, EventArgs.Empty); }
            }
            base.OnEditValueChanged();
        }

        protected internal override void OnPropertiesChanged()
        {
            base.OnPropertiesChanged();
            if (panel == null) return;
            // Only Flow is told apart here, and Columns is never read, so Default and Columns both
            // stack every button in one column; DevExpress sets the buttons in the number of
            // columns given.
            bool flow = Properties.ItemsLayout == RadioGroupItemsLayout.Flow;
            panel.FlowDirection = flow ? FlowDirection.LeftToRight : FlowDirection.TopDown;
            panel.WrapContents = flow;
            panel.Controls.Clear();
            for (int i = 0; i < Properties.Items.Count; i++)
            {
                int index = i;
                var item = Properties.Items[i];
                var rb = new RadioButton { Text = item.Description, AutoSize = true, Enabled = item.Enabled && !Properties.ReadOnly, Checked = i == selectedIndex };
                rb.CheckedChanged += (s, e) => { if (!syncing && rb.Checked) SelectedIndex = index; };
                rb.KeyDown += (s, e) => OnKeyDown(e);
                rb.KeyUp += (s, e) => OnKeyUp(e);
                panel.Controls.Add(rb);
            }
        }

        protected override void UpdateDisplay()
        {
            if (panel == null) return;
            syncing = true;
            try
            {
                for (int i = 0; i < panel.Controls.Count; i++) ((RadioButton)panel.Controls[i]).Checked = i == selectedIndex;
            }
            finally { syncing = false; }
        }
        protected override void OnPaint(PaintEventArgs e) { }
    }
}
