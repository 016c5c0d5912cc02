// Stand-in for the DevExpress WinForms suite: DevExpress.XtraBars.Ribbon (the backstage view control). Only the
// members the project's files call. The backstage view is a WinForms control with a column of tab captions on
// its left; clicking a caption selects that tab and shows its client control in the rest of the area.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraBars.Ribbon
{
    public enum RibbonControlColorScheme { Default = 0, Yellow, Blue, Orange, Green, Purple, DarkBlue, Red, Teal }

    public class BackstageViewItemEventArgs : EventArgs
    {
        public BackstageViewItemEventArgs(BackstageViewItemBase item) { Item = item; }
        public BackstageViewItemBase Item { get; }
    }
    public delegate void BackstageViewItemEventHandler(object sender, BackstageViewItemEventArgs e);

    /// <summary>An entry in a backstage view's caption column.</summary>
    public class BackstageViewItemBase : Component
    {
        string caption = ""; bool visible = true;
        internal BackstageViewControl Owner;
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public string Caption { get => caption; set { caption = value ?? ""; Owner?.Invalidate(); } }
        public bool Visible { get => visible; set { visible = value; Owner?.RefreshLayout(); } }
        /// <summary>
        /// A disabled item still draws in the normal caption colours in this stub and only ignores
        /// clicks, whereas DevExpress greys a disabled backstage item out.
        /// </summary>
        public bool Enabled { get; set; } = true;
    }

    /// <summary>A tab of the backstage view: selecting it shows its ContentControl.</summary>
    public class BackstageViewTabItem : BackstageViewItemBase
    {
        BackstageViewClientControl content; bool selected;
        public BackstageViewClientControl ContentControl { get => content; set { content = value; Owner?.RefreshLayout(); } }
        public event BackstageViewItemEventHandler SelectedChanged;
        /// <summary>True for the tab the view shows; setting it selects this tab.</summary>
        public bool Selected
        {
            get => selected;
            set
            {
                if (value == selected) return;
                if (value && Owner != null) { Owner.SelectedTab = this; return; }
                SetSelected(value);
            }
        }
        internal void SetSelected(bool value)
        {
            if (selected == value) return;
            selected = value;
            if (Owner == null || !Owner.Initializing) SelectedChanged?.Invoke(this, new BackstageViewItemEventArgs(this));
        }
    }

    /// <summary>The area that shows one tab's controls.</summary>
    public class BackstageViewClientControl : Panel
    {
        public BackstageViewClientControl() { AutoScroll = true; }
    }

    public class BackstageViewItemCollection : IEnumerable<BackstageViewItemBase>
    {
        readonly List<BackstageViewItemBase> list = new List<BackstageViewItemBase>();
        readonly BackstageViewControl owner;
        internal BackstageViewItemCollection(BackstageViewControl owner) { this.owner = owner; }
        public int Count => list.Count;
        public BackstageViewItemBase this[int index] => list[index];
        public void Add(BackstageViewItemBase item) { if (item == null || list.Contains(item)) return; list.Add(item); item.Owner = owner; owner.RefreshLayout(); }
        public void AddRange(BackstageViewItemBase[] items) { foreach (var i in items) Add(i); }
        public void Remove(BackstageViewItemBase item) { if (list.Remove(item)) { item.Owner = null; owner.RefreshLayout(); } }
        public int IndexOf(BackstageViewItemBase item) => list.IndexOf(item);
        public bool Contains(BackstageViewItemBase item) => list.Contains(item);
        public IEnumerator<BackstageViewItemBase> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    /// <summary>Tab captions in a column on the left; the selected tab's client control fills the rest.</summary>
    public class BackstageViewControl : Control, ISupportInitialize
    {
        const int RowHeight = 32;
        BackstageViewTabItem selectedTab; int init;
        public BackstageViewControl()
        {
            Items = new BackstageViewItemCollection(this);
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint, true);
        }
        public BackstageViewItemCollection Items { get; }
        public RibbonControlColorScheme ColorScheme { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public event BackstageViewItemEventHandler SelectedTabChanged;
        public void BeginInit() => init++;
        internal bool Initializing => init > 0;
        public void EndInit() { if (init > 0) init--; RefreshLayout(); }

        IEnumerable<BackstageViewTabItem> VisibleTabs => Items.OfType<BackstageViewTabItem>().Where(t => t.Visible);

        public BackstageViewTabItem SelectedTab
        {
            get => selectedTab;
            set
            {
                if (selectedTab == value) return;
                var old = selectedTab;
                selectedTab = value;
                old?.SetSelected(false);
                value?.SetSelected(true);
                RefreshLayout();
                // the designer's set-up (between BeginInit and EndInit) raises no event
                if (init == 0) SelectedTabChanged?.Invoke(this, new BackstageViewItemEventArgs(value));
            }
        }

        /// <summary>The place of the selected tab among the view's items.</summary>
        public int SelectedTabIndex
        {
            get => selectedTab == null ? -1 : Items.IndexOf(selectedTab);
            set => SelectedTab = value >= 0 && value < Items.Count ? Items[value] as BackstageViewTabItem : null;
        }

        int ColumnWidth
        {
            get
            {
                int w = 120;
                foreach (var t in Items) w = Math.Max(w, TextRenderer.MeasureText(t.Caption, Font).Width + 30);
                return w;
            }
        }

        /// <summary>Shows only the selected tab's client control, right of the caption column.</summary>
        internal void RefreshLayout()
        {
            if (init > 0) return;
            if (selectedTab != null && !selectedTab.Visible) { var next = VisibleTabs.FirstOrDefault(); if (next != null) { SelectedTab = next; return; } }
            int col = ColumnWidth;
            foreach (var t in Items.OfType<BackstageViewTabItem>())
            {
                var c = t.ContentControl;
                if (c == null) continue;
                if (c.Parent != this) Controls.Add(c);
                bool show = t == selectedTab;
                if (show) c.SetBounds(col, 0, Math.Max(0, Width - col), Height);
                c.Visible = show;
            }
            Invalidate();
        }

        protected override void OnResize(EventArgs e) { base.OnResize(e); RefreshLayout(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int col = ColumnWidth, y = 0;
            using (var back = new SolidBrush(SchemeColor())) e.Graphics.FillRectangle(back, 0, 0, col, Height);
            foreach (var t in Items.Where(i => i.Visible))
            {
                var r = new Rectangle(0, y, col, RowHeight);
                if (t == selectedTab) e.Graphics.FillRectangle(SystemBrushes.Window, r);
                TextRenderer.DrawText(e.Graphics, t.Caption, Font, new Rectangle(12, y, col - 12, RowHeight),
                    t == selectedTab ? SystemColors.ControlText : Color.White, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
                y += RowHeight;
            }
        }

        Color SchemeColor()
        {
            switch (ColorScheme)
            {
                case RibbonControlColorScheme.Yellow: return Color.DarkGoldenrod;
                case RibbonControlColorScheme.Orange: return Color.DarkOrange;
                case RibbonControlColorScheme.Green: return Color.SeaGreen;
                case RibbonControlColorScheme.Purple: return Color.Purple;
                case RibbonControlColorScheme.Red: return Color.Firebrick;
                case RibbonControlColorScheme.Teal: return Color.Teal;
                case RibbonControlColorScheme.DarkBlue: return Color.MidnightBlue;
                default: return Color.SteelBlue;
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.X >= ColumnWidth) return;
            int row = e.Y / RowHeight;
            var items = Items.Where(i => i.Visible).ToList();
            if (row < items.Count && items[row] is BackstageViewTabItem tab && tab.Enabled) SelectedTab = tab;
        }
    }

    // The ribbon: a strip of page tabs; each page shows its groups side by side, each group a tool strip of its
    // items' links (the links are made by XtraBars' Bar, so items behave as on a bar).
    [Flags] public enum RibbonItemStyles { Default = 0, Large = 1, SmallWithText = 2, SmallWithoutText = 4, All = 7 }
    public enum ShowPageHeadersMode { Default = 0, Show, Hide, ShowOnMultiplePages }
    public enum RibbonQuickAccessToolbarLocation { Default = 0, Above, Below, Hidden }
    public class RibbonQuickAccessToolbar { public bool ShowCustomizeItem { get; set; } = true; }
    public class RibbonOptionsAnimation { public DefaultBoolean PageCategoryShowAnimation { get; set; } }

    public class RibbonPageGroup : Component
    {
        internal readonly Bar Bar = new Bar();
        public RibbonPageGroup() { Bar.Strip.Dock = DockStyle.None; Bar.Strip.AutoSize = true; Bar.Strip.Stretch = false; }
        public RibbonPageGroup(string text) : this() { Text = text; }
        public string Name { get; set; } = "";
        public string Text { get => Bar.Text; set { Bar.Text = value ?? ""; Bar.Strip.AccessibleName = Bar.Text; } }
        public object Tag { get; set; }
        public bool Visible { get => Bar.Strip.Visible; set => Bar.Strip.Visible = value; }
        public BarItemLinkCollection ItemLinks => Bar.ItemLinks;
        public RibbonPage Page { get; internal set; }
    }

    public class RibbonPageGroupCollection : CollectionBase, IEnumerable<RibbonPageGroup>
    {
        readonly RibbonPage page;
        internal RibbonPageGroupCollection(RibbonPage page) { this.page = page; }
        public RibbonPageGroup this[int index] => (RibbonPageGroup)List[index];
        public int Add(RibbonPageGroup group) { group.Page = page; var i = List.Add(group); page.Ribbon?.LayoutPage(page); return i; }
        public void AddRange(RibbonPageGroup[] groups) { foreach (var g in groups) Add(g); }
        public void Remove(RibbonPageGroup group) { List.Remove(group); group.Bar.Strip.Parent?.Controls.Remove(group.Bar.Strip); }
        IEnumerator<RibbonPageGroup> IEnumerable<RibbonPageGroup>.GetEnumerator() { foreach (RibbonPageGroup g in List) yield return g; }
    }

    public class RibbonPage : Component
    {
        internal readonly TabPage Tab = new TabPage();
        internal readonly FlowLayoutPanel Left = new FlowLayoutPanel { Dock = DockStyle.Fill, WrapContents = false };
        internal readonly FlowLayoutPanel Right = new FlowLayoutPanel { Dock = DockStyle.Right, WrapContents = false, AutoSize = true, FlowDirection = FlowDirection.RightToLeft };
        public RibbonPage()
        {
            Groups = new RibbonPageGroupCollection(this); Tab.Controls.Add(Left); Tab.Controls.Add(Right);
            Appearance.Changed += (s, e) => { if (Appearance.BackColor != Color.Empty) Tab.BackColor = Appearance.BackColor; };
        }
        /// <summary>The page's look; its back colour paints the page.</summary>
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public RibbonPage(string text) : this() { Text = text; }
        public string Name { get; set; } = "";
        public string Text { get => Tab.Text; set => Tab.Text = value ?? ""; }
        /// <summary>
        /// Visible is only stored in this stub, so a hidden page keeps its tab. In DevExpress a
        /// page whose Visible is false shows no header and cannot be selected.
        /// </summary>
        public bool Visible { get; set; } = true;
        public RibbonPageGroupCollection Groups { get; }
        public RibbonControl Ribbon { get; internal set; }
    }

    public class RibbonPageCollection : CollectionBase, IEnumerable<RibbonPage>
    {
        readonly RibbonControl ribbon;
        internal RibbonPageCollection(RibbonControl ribbon) { this.ribbon = ribbon; }
        public RibbonPage this[int index] => (RibbonPage)List[index];
        public int Add(RibbonPage page) { page.Ribbon = ribbon; var i = List.Add(page); ribbon.Tabs.TabPages.Add(page.Tab); ribbon.LayoutPage(page); return i; }
        public void AddRange(RibbonPage[] pages) { foreach (var p in pages) Add(p); }
        IEnumerator<RibbonPage> IEnumerable<RibbonPage>.GetEnumerator() { foreach (RibbonPage p in List) yield return p; }
    }

    public class RibbonControl : Panel, ISupportInitialize
    {
        internal readonly TabControl Tabs = new TabControl { Dock = DockStyle.Fill };
        readonly BarManager manager = new BarManager();
        public RibbonControl()
        {
            Dock = DockStyle.Top; Height = 98;
            Pages = new RibbonPageCollection(this);
            Items = manager.Items;
            Controls.Add(Tabs);
            Items.Add(ExpandCollapseItem);
        }
        public RibbonPageCollection Pages { get; }
        public BarManagerItems Items { get; }
        public BarButtonItem ExpandCollapseItem { get; } = new BarButtonItem();
        public DevExpress.XtraEditors.Repository.RepositoryItemCollection RepositoryItems => manager.RepositoryItems;
        public RibbonQuickAccessToolbar Toolbar { get; } = new RibbonQuickAccessToolbar();
        public RibbonOptionsAnimation OptionsAnimation { get; } = new RibbonOptionsAnimation();
        /// <summary>
        /// This is only stored in this stub, which draws no quick access toolbar. DevExpress places
        /// that toolbar above or below the ribbon, or hides it, by this value.
        /// </summary>
        public RibbonQuickAccessToolbarLocation ToolbarLocation { get; set; }
        public ShowPageHeadersMode ShowPageHeadersMode { get => headers; set { headers = value; UpdateHeaders(); } }
        ShowPageHeadersMode headers;
        /// <summary>
        /// These three are only stored here. DevExpress uses them to show or hide the group
        /// captions, the application button and the expand/collapse button.
        /// </summary>
        public DefaultBoolean DrawGroupCaptions { get; set; }
        public DefaultBoolean ShowApplicationButton { get; set; }
        public DefaultBoolean ShowExpandCollapseButton { get; set; }
        public bool ShowToolbarCustomizeItem { get; set; } = true;
        public int MaxItemId { get; set; }
        /// <summary>
        /// The animation lengths, like OptionsAnimation, are kept but not read, and nothing in this
        /// stub animates. DevExpress uses them as the durations of its ribbon animations.
        /// </summary>
        public int ApplicationButtonAnimationLength { get; set; }
        public int GalleryAnimationLength { get; set; }
        public int GroupAnimationLength { get; set; }
        public int ItemAnimationLength { get; set; }
        public int PageAnimationLength { get; set; }
        public RibbonPage SelectedPage
        {
            get { foreach (RibbonPage p in Pages) if (p.Tab == Tabs.SelectedTab) return p; return null; }
            set { if (value != null) Tabs.SelectedTab = value.Tab; }
        }
        /// <summary>
        /// BeginInit has an empty body here, so pages and groups are laid out as each is added.
        /// DevExpress's ribbon holds its layout from BeginInit until EndInit.
        /// </summary>
        public void BeginInit() { }
        public void EndInit() { foreach (RibbonPage p in Pages) LayoutPage(p); UpdateHeaders(); }
        /// <summary>Whether the group stands at the right end of its page (else groups flow from the left).</summary>
        protected virtual bool AlignGroupRight(RibbonPageGroup group) => false;
        internal void LayoutPage(RibbonPage page)
        {
            foreach (RibbonPageGroup g in page.Groups)
            {
                var target = AlignGroupRight(g) ? page.Right : page.Left;
                if (g.Bar.Strip.Parent != target) target.Controls.Add(g.Bar.Strip);
            }
        }
        void UpdateHeaders()
        {
            bool show = headers != ShowPageHeadersMode.Hide && (headers != ShowPageHeadersMode.ShowOnMultiplePages || Pages.Count > 1);
            Tabs.Appearance = show ? TabAppearance.Normal : TabAppearance.FlatButtons;
            Tabs.ItemSize = show ? Size.Empty : new Size(0, 1);
            Tabs.SizeMode = show ? TabSizeMode.Normal : TabSizeMode.Fixed;
        }
    }
}
