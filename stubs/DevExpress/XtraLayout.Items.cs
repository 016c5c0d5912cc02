// Stand-in for the DevExpress WinForms suite: more DevExpress.XtraLayout items (a caption-only label item, a
// splitter item) and DevExpress.XtraLayout.Utils.LayoutVisibility. Only the members the project's files call.
// The layout control draws a label item's Text as it draws every item's caption.
using System.Drawing;

namespace DevExpress.XtraLayout.Utils
{
    public enum LayoutVisibility { Always = 0, Never, OnlyInCustomization, OnlyInRuntime }
    public enum InsertType { Left = 0, Right, Top, Bottom, Before, After }
}

namespace DevExpress.XtraLayout
{
    public class SimpleLabelItemImageOptions
    {
        public Image Image { get; set; }
        public ContentAlignment Alignment { get; set; } = ContentAlignment.MiddleLeft;
    }

    /// <summary>An item that shows only its caption text.</summary>
    public class SimpleLabelItem : BaseLayoutItem
    {
        /// <summary>Raised when the label's caption is clicked.</summary>
        public event System.EventHandler Click;
        internal void RaiseClick() => Click?.Invoke(this, System.EventArgs.Empty);
        public SimpleLabelItemImageOptions ImageOptions { get; } = new SimpleLabelItemImageOptions();
    }

    /// <summary>The space between two items that the user may drag to resize them.</summary>
    public class SplitterItem : BaseLayoutItem
    {
        public SplitterItem() { TextVisible = false; }
        public bool IsVertical { get; set; }
    }
}
