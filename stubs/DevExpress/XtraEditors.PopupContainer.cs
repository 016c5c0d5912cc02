// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors PopupContainerControl, PopupContainerEdit and
// its repository item. Only the members the project's files call. The editor's drop-down shows the control that
// Properties.PopupControl names.
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum PopupCloseMode { Normal = 0, Immediate, ButtonClick, CloseUpKey, Cancel }

    /// <summary>The panel a popup container editor shows as its drop-down.</summary>
    public class PopupContainerControl : Panel
    {
        public PopupContainerControl() { Size = new Size(200, 150); BorderStyle = BorderStyle.FixedSingle; }
    }

    public class PopupContainerEdit : PopupBaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPopupContainerEdit();
        public new RepositoryItemPopupContainerEdit Properties => (RepositoryItemPopupContainerEdit)base.Properties;
        protected override Control CreatePopupControl()
        {
            var c = Properties.PopupControl;
            if (c == null) return null;
            c.Parent?.Controls.Remove(c);
            c.Visible = true;
            return c;
        }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public class ContextImageOptions
    {
        public Image Image { get; set; }
        public DevExpress.XtraBars.ImageUri ImageUri { get; } = new DevExpress.XtraBars.ImageUri();
    }

    public class RepositoryItemPopupContainerEdit : RepositoryItemPopupBase
    {
        public override string EditorTypeName => "PopupContainerEdit";
        public PopupContainerControl PopupControl { get; set; }
        public ContextImageOptions ContextImageOptions { get; } = new ContextImageOptions();
        public override BaseEdit CreateEditor() { var e = new PopupContainerEdit(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            // Only the popup control is copied here, whereas the DevExpress Assign copies the
            // other settings as well.
            if (item is RepositoryItemPopupContainerEdit p && p != this) PopupControl = p.PopupControl;
        }
    }
}
