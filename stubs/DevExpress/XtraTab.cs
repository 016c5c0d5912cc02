// Stand-in for the DevExpress WinForms suite: DevExpress.XtraTab (tab control and pages).
// Only the members the project's files call; built on the WinForms TabControl, a hidden page
// (PageVisible = False) is taken off the strip and put back in its place when shown.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraTab
{
    public class TabPageChangedEventArgs : EventArgs
    {
        public TabPageChangedEventArgs(XtraTabPage prevPage, XtraTabPage page) { PrevPage = prevPage; Page = page; }
        public XtraTabPage PrevPage { get; }
        public XtraTabPage Page { get; }
    }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);

    public class TabPageChangingEventArgs : TabPageChangedEventArgs
    {
        public TabPageChangingEventArgs(XtraTabPage prevPage, XtraTabPage page) : base(prevPage, page) { }
        public bool Cancel { get; set; }
    }
    public delegate void TabPageChangingEventHandler(object sender, TabPageChangingEventArgs e);

    /// <summary>A page of an XtraTabControl.</summary>
    public class XtraTabPage : TabPage
    {
        bool pageVisible = true;
        public XtraTabPage() { }
        public XtraTabPage(string text) : base(text) { }
        /// <summary>Whether the page can be closed from its header (True, or Default with Close in the control's HeaderButtons).</summary>
        public DefaultBoolean ShowCloseButton { get; set; } = DefaultBoolean.Default;
        internal XtraTabControl Owner;
        public bool PageVisible { get => pageVisible; set { pageVisible = value; Owner?.SyncPages(); } }
        public bool PageEnabled { get; set; } = true;
        /// <summary>
        /// The image is stored but never drawn on the tab header in this stub, unlike DevExpress,
        /// which shows it beside the header text.
        /// </summary>
        public Image Image { get; set; }
        /// <summary>
        /// These appearance settings are kept but never used for painting here. DevExpress draws
        /// the page and its headers with them.
        /// </summary>
        public PageAppearance Appearance { get; } = new PageAppearance();
        public XtraTabControl TabControl => Owner;
        /// <summary>The hint shown over the page's tab.</summary>
        public string Tooltip { get => ToolTipText; set => ToolTipText = value; }
        public PageImageOptions ImageOptions => imageOptions ?? (imageOptions = new PageImageOptions(this));
        PageImageOptions imageOptions;
    }

    public class XtraTabPageCollection : IEnumerable<XtraTabPage>, IEnumerable
    {
        readonly XtraTabControl owner;
        internal readonly List<XtraTabPage> list = new List<XtraTabPage>();
        internal XtraTabPageCollection(XtraTabControl owner) { this.owner = owner; }
        public int Count => list.Count;
        public XtraTabPage this[int index] => list[index];
        public XtraTabPage Add() { var p = new XtraTabPage(); Add(p); return p; }
        public XtraTabPage Add(string text) { var p = new XtraTabPage(text); Add(p); return p; }
        public void Add(XtraTabPage page) { Insert(list.Count, page); }
        public void Insert(int index, XtraTabPage page) { page.Owner = owner; list.Insert(index, page); owner.SyncPages(); }
        public void AddRange(XtraTabPage[] pages) { foreach (var p in pages) Add(p); }
        public void Remove(XtraTabPage page) { if (list.Remove(page)) { page.Owner = null; owner.SyncPages(); } }
        public void RemoveAt(int index) => Remove(list[index]);
        public void Clear() { foreach (var p in list.ToArray()) Remove(p); }
        public int IndexOf(XtraTabPage page) => list.IndexOf(page);
        public bool Contains(XtraTabPage page) => list.Contains(page);
        public IEnumerator<XtraTabPage> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    /// <summary>The looks of a tab page: the page itself and its header in each state.</summary>
    public class PageAppearance : AppearanceObject
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
        public AppearanceObject HeaderActive { get; } = new AppearanceObject();
        public AppearanceObject HeaderHotTracked { get; } = new AppearanceObject();
        public AppearanceObject PageClient { get; } = new AppearanceObject();
    }

    public class PageImageOptions
    {
        readonly XtraTabPage page;
        internal PageImageOptions(XtraTabPage page) { this.page = page; }
        public Image Image { get => page.Image; set => page.Image = value; }
    }

    public enum TabHeaderLocation { Top = 0, Bottom, Left, Right }
    public enum TabOrientation { Default = 0, Horizontal, Vertical }

    [Flags] public enum TabButtons { None = 0, Default = 1, Prev = 2, Next = 4, Close = 8 }
    public enum TabButtonShowMode { Default, Always, WhenNeeded, Never }

    /// <summary>Tabbed pages; SelectedPageChanging may refuse a switch, SelectedPageChanged reports it.</summary>
    public class XtraTabControl : TabControl, System.ComponentModel.ISupportInitialize
    {
        /// <summary>The designer brackets the set-up: layout waits until EndInit.</summary>
        public void BeginInit() => SuspendLayout();
        public void EndInit() => ResumeLayout();
        bool syncing;
        XtraTabPage current;
        public XtraTabControl() { TabPages = new XtraTabPageCollection(this); }
        public new XtraTabPageCollection TabPages { get; }
        public event TabPageChangedEventHandler SelectedPageChanged;
        public event TabPageChangingEventHandler SelectedPageChanging;
        /// <summary>
        /// ShowTabHeader, BorderStyle, HeaderOrientation and HeaderButtonsShowMode are stored and
        /// never read by this stub, so the headers always show and keep the plain WinForms look.
        /// DevExpress applies each of them.
        /// </summary>
        public DefaultBoolean ShowTabHeader { get; set; }
        public TabButtons HeaderButtons { get; set; } = TabButtons.Default;
        public TabButtonShowMode HeaderButtonsShowMode { get; set; }
        /// <summary>
        /// Neither AppearancePage nor Appearance is used for painting in this stub, while
        /// DevExpress paints the pages, the headers and the control's background with them.
        /// </summary>
        public PageAppearance AppearancePage { get; } = new PageAppearance();
        /// <summary>The control's look: its back colour fills the area around the pages.</summary>
        public new AppearanceObject Appearance { get; } = new AppearanceObject();
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public TabOrientation HeaderOrientation { get; set; }
        /// <summary>The side the tab headers stand on.</summary>
        public TabHeaderLocation HeaderLocation
        {
            get => Alignment == TabAlignment.Bottom ? TabHeaderLocation.Bottom : Alignment == TabAlignment.Left ? TabHeaderLocation.Left : Alignment == TabAlignment.Right ? TabHeaderLocation.Right : TabHeaderLocation.Top;
            set => Alignment = value == TabHeaderLocation.Bottom ? TabAlignment.Bottom : value == TabHeaderLocation.Left ? TabAlignment.Left : value == TabHeaderLocation.Right ? TabAlignment.Right : TabAlignment.Top;
        }
        DefaultBoolean headerAutoFill = DefaultBoolean.Default; int tabPageWidth;
        /// <summary>True stretches the tab headers across the whole strip.</summary>
        public DefaultBoolean HeaderAutoFill { get => headerAutoFill; set { headerAutoFill = value; ApplyHeaderSize(); } }
        /// <summary>A fixed width for every tab header (0: each fits its text).</summary>
        public int TabPageWidth { get => tabPageWidth; set { tabPageWidth = value; ApplyHeaderSize(); } }
        void ApplyHeaderSize()
        {
            if (tabPageWidth > 0) { SizeMode = TabSizeMode.Fixed; ItemSize = new Size(tabPageWidth, ItemSize.Height); }
            else SizeMode = headerAutoFill == DefaultBoolean.True ? TabSizeMode.FillToRight : TabSizeMode.Normal;
        }
        /// <summary>Raised, with the tab in its ClosePageButtonEventArgs, by a middle click on a tab header or its right-click "Close", when HeaderButtons holds Close.</summary>
        public event EventHandler CloseButtonClick;
        /// <summary>
        /// No close button is drawn on the headers in this stub, unlike DevExpress, which draws one
        /// in the header when HeaderButtons holds Close or ShowCloseButton is True.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (e.Button != MouseButtons.Middle && e.Button != MouseButtons.Right) return;
            for (int i = 0; i < base.TabPages.Count; i++)
            {
                if (!GetTabRect(i).Contains(e.Location)) continue;
                var page = base.TabPages[i] as XtraTabPage;
                var closable = page?.ShowCloseButton == DefaultBoolean.True || (page?.ShowCloseButton != DefaultBoolean.False && (HeaderButtons & TabButtons.Close) != 0);
                if (!closable) return;
                void Close() => CloseButtonClick?.Invoke(this, new ViewInfo.ClosePageButtonEventArgs(page));
                if (e.Button == MouseButtons.Middle) Close();
                else { var m = new ContextMenuStrip(); m.Items.Add("Close", null, (s, a) => Close()); m.Show(this, e.Location); }
                return;
            }
        }
        public XtraTabPage SelectedTabPage
        {
            get => current;
            set { if (value != null && value.PageVisible && TabPages.Contains(value)) base.SelectedTab = value; }
        }
        public int SelectedTabPageIndex
        {
            get => current == null ? -1 : TabPages.IndexOf(current);
            set { if (value >= 0 && value < TabPages.Count) SelectedTabPage = TabPages[value]; }
        }
        internal void SyncPages()
        {
            syncing = true;
            try
            {
                var shown = TabPages.list.Where(p => p.PageVisible).ToList();
                foreach (TabPage p in base.TabPages.Cast<TabPage>().ToList()) if (!shown.Contains(p)) base.TabPages.Remove(p);
                for (int i = 0; i < shown.Count; i++)
                {
                    int at = base.TabPages.IndexOf(shown[i]);
                    if (at == i) continue;
                    if (at >= 0) base.TabPages.Remove(shown[i]);
                    base.TabPages.Insert(i, shown[i]);
                }
            }
            finally { syncing = false; }
            Changed();
        }
        protected override void OnSelecting(TabControlCancelEventArgs e)
        {
            base.OnSelecting(e);
            if (syncing || e.TabPage == current) return;
            var a = new TabPageChangingEventArgs(current, e.TabPage as XtraTabPage);
            SelectedPageChanging?.Invoke(this, a);
            if (a.Cancel || (a.Page != null && !a.Page.PageEnabled)) e.Cancel = true;
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            Changed();
        }
        void Changed()
        {
            var now = base.SelectedTab as XtraTabPage;
            if (now == current) return;
            var prev = current; current = now;
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs(prev, now));
        }
    }
}
namespace DevExpress.XtraTab.ViewInfo
{
    /// <summary>The arguments of CloseButtonClick: the tab whose header was closed.</summary>
    public class ClosePageButtonEventArgs : EventArgs
    {
        public ClosePageButtonEventArgs(XtraTabPage page) { Page = page; }
        public XtraTabPage Page { get; }
    }
}
