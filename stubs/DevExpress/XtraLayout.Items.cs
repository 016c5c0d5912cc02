// Stand-in for the DevExpress WinForms suite: more DevExpress.XtraLayout items (a caption-only label item, a
// splitter item) and DevExpress.XtraLayout.Utils.LayoutVisibility. Only the members the project's files call.
// The layout control draws a label item's Text as it draws every item's caption, and a tabbed group's page headers.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using DevExpress.Utils;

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
    }

    /// <summary>An item that holds a control (the base of LayoutControlItem); its ViewInfo reaches the layout
    /// control's focus helper, which brings an item into view.</summary>
    public class LayoutItem : BaseLayoutItem
    {
        public LayoutItemViewInfo ViewInfo => new LayoutItemViewInfo(this);
    }
    public class LayoutItemViewInfo
    {
        readonly BaseLayoutItem item;
        internal LayoutItemViewInfo(BaseLayoutItem item) { this.item = item; }
        public LayoutControl OwnerILayoutControl => item.Owner;
    }
    public class LayoutFocusHelper
    {
        readonly LayoutControl owner;
        internal LayoutFocusHelper(LayoutControl owner) { this.owner = owner; }
        /// <summary>Scrolls the nearest scrolling parent so that the item's controls (a group's first one) are in view.</summary>
        public void PlaceItemIntoView(BaseLayoutItem item)
        {
            var control = First(item);
            for (var p = owner?.Parent; p != null && control != null; p = p.Parent)
                if (p is System.Windows.Forms.ScrollableControl sc && sc.AutoScroll) { sc.ScrollControlIntoView(control); return; }
        }
        static System.Windows.Forms.Control First(BaseLayoutItem item)
        {
            if (item is LayoutControlItem li) return li.Control;
            if (item is LayoutControlGroup g) return g.Items.Select(First).FirstOrDefault(c => c != null);
            return null;
        }
    }

    public class LayoutTabPageChangingEventArgs : CancelEventArgs
    {
        public LayoutTabPageChangingEventArgs(LayoutControlGroup prevPage, LayoutControlGroup page) { PrevPage = prevPage; Page = page; }
        public LayoutControlGroup PrevPage { get; }
        public LayoutControlGroup Page { get; }
    }
    public delegate void LayoutTabPageChangingEventHandler(object sender, LayoutTabPageChangingEventArgs e);

    public class TabbedGroupAppearances
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
        public AppearanceObject HeaderActive { get; } = new AppearanceObject();
        public AppearanceObject HeaderHotTracked { get; } = new AppearanceObject();
    }

    /// <summary>A row of tab headers over its pages (groups): only the selected page's items are shown;
    /// clicking a header selects its page (SelectedPageChanging may cancel it).</summary>
    public class TabbedControlGroup : BaseLayoutItem
    {
        LayoutControlGroup selected;
        public TabbedControlGroup() { TabPages = new TabbedGroupPages(this); TextVisible = false; }
        public TabbedGroupPages TabPages { get; }
        public TabbedGroupAppearances AppearanceTabPage { get; } = new TabbedGroupAppearances();
        public DefaultBoolean ShowTabHeader { get; set; } = DefaultBoolean.Default;
        public DevExpress.XtraLayout.Utils.Padding Spacing { get; set; }
        public event LayoutTabPageChangingEventHandler SelectedPageChanging;
        public LayoutControlGroup SelectedTabPage
        {
            get => selected ?? TabPages.FirstOrDefault();
            set
            {
                if (value == SelectedTabPage && selected != null) return;
                var e = new LayoutTabPageChangingEventArgs(selected, value);
                SelectedPageChanging?.Invoke(this, e);
                if (e.Cancel) return;
                selected = value; Owner?.UpdateLayout();
            }
        }
        public int SelectedTabPageIndex { get => TabPages.IndexOf(SelectedTabPage); set => SelectedTabPage = TabPages[value]; }
    }

    public class TabbedGroupPages : List<LayoutControlGroup>
    {
        readonly TabbedControlGroup owner;
        internal TabbedGroupPages(TabbedControlGroup owner) { this.owner = owner; }
        public new void Add(LayoutControlGroup page) { page.Tabbed = owner; base.Add(page); owner.Owner?.UpdateLayout(); }
        public void AddRange(BaseLayoutItem[] pages) { foreach (var p in pages) if (p is LayoutControlGroup g) Add(g); }
    }
}
