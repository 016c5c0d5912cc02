// Stand-in for the DevExpress WinForms suite: image combo boxes (items with a description, a value and an image
// index; a cell shows the description of its value), HyperLinkEdit (a text that starts its link when clicked),
// XtraMessageBoxArgs (a message box with chosen buttons) and the repository-item factory by editor name.
using System;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Controls
{
    public class ImageComboBoxItem
    {
        public ImageComboBoxItem() { }
        public ImageComboBoxItem(string description, object value, int imageIndex) { Description = description; Value = value; ImageIndex = imageIndex; }
        public ImageComboBoxItem(string description, object value) : this(description, value, -1) { }
        public string Description { get; set; } = "";
        public object Value { get; set; }
        public int ImageIndex { get; set; } = -1;
        public override string ToString() => Description;
    }
    public class ImageComboBoxItemCollection : ComboBoxItemCollection
    {
        public new ImageComboBoxItem this[int index] => (ImageComboBoxItem)List[index];
        public int Add(ImageComboBoxItem item) => List.Add(item);
        public void AddRange(ImageComboBoxItem[] items) { foreach (var i in items) List.Add(i); }
        /// <summary>The item whose Value equals the value; Nothing when none does.</summary>
        public ImageComboBoxItem GetItem(object value) => List.Cast<object>().OfType<ImageComboBoxItem>().FirstOrDefault(i => Equals(i.Value, value) || i.Value != null && value != null && !(value is DBNull) && Convert.ToString(i.Value) == Convert.ToString(value));
    }
}

namespace DevExpress.XtraEditors.Repository
{
    using DevExpress.XtraEditors.Controls;

    public class RepositoryItemImageComboBox : RepositoryItemComboBox
    {
        public override string EditorTypeName => "ImageComboBoxEdit";
        public new ImageComboBoxItemCollection Items { get; } = new ImageComboBoxItemCollection();
        public object SmallImages { get; set; }
        public object LargeImages { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        protected override string DefaultDisplayText(object editValue) => Items.GetItem(editValue)?.Description ?? base.DefaultDisplayText(editValue);
        public override BaseEdit CreateEditor() { var e = new ImageComboBoxEdit(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemImageComboBox c && c != this) { Items.Clear(); foreach (ImageComboBoxItem i in c.Items) Items.Add(i); SmallImages = c.SmallImages; GlyphAlignment = c.GlyphAlignment; }
        }
    }

    internal static class RepositoryItemCollectionFactory
    {
        /// <summary>A new repository item of the editor named (TextEdit, ImageComboBoxEdit ...); Nothing for an unknown name.</summary>
        internal static RepositoryItem Create(string editorName)
        {
            foreach (var t in typeof(RepositoryItem).Assembly.GetTypes())
            {
                if (t.IsAbstract || !typeof(RepositoryItem).IsAssignableFrom(t) || t.GetConstructor(Type.EmptyTypes) == null) continue;
                var item = (RepositoryItem)Activator.CreateInstance(t);
                if (item.EditorTypeName == editorName) return item;
            }
            return null;
        }
    }
}

namespace DevExpress.XtraEditors
{
    using DevExpress.XtraEditors.Controls;

    /// <summary>A combo box over image combo items: EditValue is the chosen item's Value, the text its Description.</summary>
    public class ImageComboBoxEdit : ComboBoxEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemImageComboBox();
        public new RepositoryItemImageComboBox Properties => (RepositoryItemImageComboBox)base.Properties;
        public override object SelectedItem { get => Properties.Items.GetItem(EditValue); set => EditValue = (value as ImageComboBoxItem)?.Value ?? value; }
        protected override object ParseText(string text) => Properties.Items.Cast<object>().OfType<ImageComboBoxItem>().FirstOrDefault(i => i.Description == text)?.Value ?? EditValue;
        protected override Control CreatePopupControl()
        {
            var lb = new ListBox { IntegralHeight = false, Width = Math.Max(Width, 60) };
            foreach (ImageComboBoxItem i in Properties.Items) lb.Items.Add(i);
            lb.Height = Math.Max(1, Math.Min(Properties.Items.Count, Properties.DropDownRows)) * lb.ItemHeight + 4;
            lb.SelectedItem = SelectedItem;
            lb.Click += (s, e) => ClosePopup();
            return lb;
        }
        protected override object PopupValue(Control popup) => popup is ListBox lb && lb.SelectedItem is ImageComboBoxItem i ? i.Value : EditValue;
    }

    /// <summary>A link text on a WinForms LinkLabel; the callers handle its Click.</summary>
    public class HyperLinkEdit : LinkLabel
    {
        public HyperLinkEdit() { AutoSize = true; }
        public Controls.BorderStyles BorderStyle { get; set; }
        public object EditValue { get => Text; set => Text = Convert.ToString(value); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>Starts the link (EditValue) when it is clicked and nothing else handles the click.</summary>
        public bool OpenLinkOnClick { get; set; }
        protected override void OnLinkClicked(LinkLabelLinkClickedEventArgs e)
        {
            base.OnLinkClicked(e);
            if (OpenLinkOnClick && !string.IsNullOrEmpty(Text)) Process.Start(Text);
        }
    }

    /// <summary>The settings of a message box: its text, caption, icon and buttons (by their results).</summary>
    public class XtraMessageBoxArgs
    {
        public string Text { get; set; } = "";
        public string Caption { get; set; } = "";
        public Icon Icon { get; set; }
        public DialogResult[] Buttons { get; set; } = { DialogResult.OK };
        public int DefaultButtonIndex { get; set; }
        public IWin32Window Owner { get; set; }
        public event XtraMessageShowingEventHandler Showing;

        /// <summary>Shows the box; the result of the button clicked (Cancel when it is closed otherwise).</summary>
        internal DialogResult Show()
        {
            using (var f = new XtraForm { Text = Caption, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterParent, MinimizeBox = false, MaximizeBox = false, ShowInTaskbar = false, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink })
            {
                var pic = new PictureBox { Image = Icon?.ToBitmap(), Size = new Size(32, 32), Location = new Point(12, 12), Visible = Icon != null };
                var label = new Label { Text = Text, Location = new Point(Icon != null ? 56 : 12, 12), MaximumSize = new Size(420, 0), AutoSize = true };
                var buttons = new FlowLayoutPanel { FlowDirection = FlowDirection.RightToLeft, AutoSize = true, Location = new Point(12, Math.Max(52, label.PreferredHeight + 24)), MinimumSize = new Size(Math.Max(260, label.PreferredWidth + 60), 0) };
                for (int i = (Buttons?.Length ?? 0) - 1; i >= 0; i--)
                {
                    var b = new Button { Text = Buttons[i].ToString(), DialogResult = Buttons[i] };
                    buttons.Controls.Add(b);
                    if (i == DefaultButtonIndex) f.AcceptButton = b;
                }
                f.Controls.AddRange(new Control[] { pic, label, buttons });
                Showing?.Invoke(this, new XtraMessageShowingArgs(f));
                var r = Owner != null ? f.ShowDialog(Owner) : f.ShowDialog();
                return r == DialogResult.None ? DialogResult.Cancel : r;
            }
        }
    }
}

namespace DevExpress.XtraGrid.Views.WinExplorer
{
    /// <summary>Size-mode values the designer files assign to grids' integer size-mode settings.</summary>
    public class WinExplorerViewOptionsTiles
    {
        public enum ColumnHeadersHeightSizeModeEnum { DataGridView = 0 }
        public enum RowHeadersWidthSizeModeEnum { DataGridView = 0 }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    /// <summary>Header size modes, with the WinForms DataGridView's values.</summary>
    public enum ColumnHeadersHeightSizeMode { EnableResizing = 0, DisableResizing = 1, AutoSize = 2 }
}

namespace DevExpress.Data
{
    public static class CurrencyDataController
    {
        /// <summary>Whether data controllers skip their check for use from another thread (the stand-in makes none).</summary>
        public static bool DisableThreadingProblemsDetection { get; set; }
    }
}
