// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors.ToggleSwitch, an on/off editor drawn as a
// WinForms check box whose text is OnText or OffText; EditValue is the Boolean state.
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemToggleSwitch : RepositoryItem
    {
        string onText = "On", offText = "Off";
        public override string EditorTypeName => "ToggleSwitch";
        public string OnText { get => onText; set { onText = value; OnPropertiesChanged(); } }
        public string OffText { get => offText; set { offText = value; OnPropertiesChanged(); } }
        public bool ShowText { get; set; } = true;
        protected override string DefaultDisplayText(object editValue) => editValue is bool b && b ? OnText : OffText;
        public override BaseEdit CreateEditor() { var e = new ToggleSwitch(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemToggleSwitch t && t != this) { onText = t.onText; offText = t.offText; ShowText = t.ShowText; }
        }
    }
}

namespace DevExpress.XtraEditors
{
    public class ToggleSwitch : BaseEdit
    {
        readonly CheckBox box = new CheckBox { Dock = DockStyle.Fill, Appearance = System.Windows.Forms.Appearance.Button, TextAlign = ContentAlignment.MiddleCenter };
        bool syncing;
        public ToggleSwitch()
        {
            Controls.Add(box);
            box.CheckedChanged += (s, e) => { if (!syncing && !Properties.ReadOnly) IsOn = box.Checked; };
            EditValue = false;
            Size = new Size(95, 24);
            UpdateDisplay();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemToggleSwitch();
        public new RepositoryItemToggleSwitch Properties => (RepositoryItemToggleSwitch)base.Properties;
        /// <summary>Raised when the switch turns on or off.</summary>
        public event EventHandler Toggled;
        public bool IsOn { get => EditValue is bool b && b; set => EditValue = value; }
        public void Toggle() => IsOn = !IsOn;
        protected override object ConvertEditValue(object value)
        {
            value = base.ConvertEditValue(value);
            return value == null || value is DBNull ? false : value is bool ? value : (object)Convert.ToBoolean(value);
        }
        protected override void OnEditValueChanged() { base.OnEditValueChanged(); Toggled?.Invoke(this, EventArgs.Empty); }
        protected override void UpdateDisplay()
        {
            if (box == null) return;
            syncing = true;
            // OnText or OffText is drawn on the button face itself here; the suite draws the text
            // beside the switch, and ShowText only decides whether any text shows.
            try { box.Checked = IsOn; box.Text = Properties.ShowText ? (IsOn ? Properties.OnText : Properties.OffText) : ""; box.Enabled = !Properties.ReadOnly; }
            finally { syncing = false; }
        }
        protected override void OnPaint(PaintEventArgs e) { }
    }
}
