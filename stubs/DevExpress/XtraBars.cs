// Stand-in for the DevExpress WinForms suite: DevExpress.XtraBars (BarManager, bars, bar items and links).
// Only the members the project's files call. Each bar is a WinForms ToolStrip in one of the manager's dock
// controls; each link of an item is a ToolStripItem, and a click raises the item's ItemClick.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarDockStyle { None = 0, Left, Top, Right, Bottom, Standalone }
    public enum BarItemLinkAlignment { Default = 0, Left, Right, Near = Left, Far = Right }
    public enum BarItemVisibility { Always = 0, Never, OnlyInCustomizing, OnlyInRuntime }
    public enum BarButtonStyle { Default = 0, Check, DropDown, CheckDropDown }
    public enum BarItemPaintStyle { Standard = 0, Caption, CaptionGlyph, CaptionInMenu }

    /// <summary>An item's shortcut keys.</summary>
    public class BarShortcut : KeyShortcut
    {
        public BarShortcut(Keys key) : base(key) { }
        public BarShortcut(Keys key1, Keys key2) : base(key1 | key2) { }
    }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }
    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class QueryShowPopupMenuEventArgs : CancelEventArgs
    {
        public QueryShowPopupMenuEventArgs(PopupMenu menu, Control control, Point position) { Menu = menu; Control = control; Position = position; }
        public PopupMenu Menu { get; }
        public Control Control { get; }
        public Point Position { get; }
    }
    public delegate void QueryShowPopupMenuEventHandler(object sender, QueryShowPopupMenuEventArgs e);

    /// <summary>Appearances of a bar item in its states.</summary>
    public class BarItemAppearances
    {
        public AppearanceObject Normal { get; } = new AppearanceObject();
        public AppearanceObject Hovered { get; } = new AppearanceObject();
        public AppearanceObject Pressed { get; } = new AppearanceObject();
        public AppearanceObject Disabled { get; } = new AppearanceObject();
    }

    /// <summary>A strip area at one side of the manager's form that holds bars.</summary>
    public class BarDockControl : Panel
    {
        public BarDockControl()
        {
            AutoSize = true; AutoSizeMode = AutoSizeMode.GrowAndShrink;
            Appearance.Changed += (s, e) => { if (Appearance.Options.UseBackColor) BackColor = Appearance.BackColor; };
        }
        /// <summary>The dock control's look; its back colour paints the area behind the bars.</summary>
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        BarManager manager;
        /// <summary>The manager whose bars stand in this dock control; its bars are placed again when
        /// the manager or the Dock is set (a designer may set them after the bars' DockStyle).</summary>
        public BarManager Manager { get => manager; set { manager = value; manager?.PlaceBars(); } }
        protected override void OnDockChanged(EventArgs e) { base.OnDockChanged(e); manager?.PlaceBars(); }
    }

    /// <summary>A dock control the form places itself (in any container); a bar whose
    /// StandaloneBarDockControl is set shows in it.</summary>
    public class StandaloneBarDockControl : BarDockControl { }

    public class BarDockControls : IEnumerable<BarDockControl>
    {
        internal readonly List<BarDockControl> list = new List<BarDockControl>();
        internal BarManager manager;
        bool madeByManager = true;
        /// <summary>A form's designer adds its own four dock controls; they take the place of the ones the
        /// manager made.</summary>
        public void Add(BarDockControl control)
        {
            if (madeByManager)
            {
                foreach (var d in list) d.Parent?.Controls.Remove(d);
                list.Clear();
                madeByManager = false;
            }
            if (control != null && !list.Contains(control)) list.Add(control);
            if (control != null && control.Manager == null) control.Manager = manager;
            manager?.PlaceBars();
        }
        public int Count => list.Count;
        public BarDockControl this[int index] => list[index];
        public BarDockControl this[BarDockStyle dock] => list.FirstOrDefault(d => d.Dock == ToDock(dock));
        internal static DockStyle ToDock(BarDockStyle d) => d == BarDockStyle.Top ? DockStyle.Top : d == BarDockStyle.Bottom ? DockStyle.Bottom : d == BarDockStyle.Left ? DockStyle.Left : d == BarDockStyle.Right ? DockStyle.Right : DockStyle.None;
        public IEnumerator<BarDockControl> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    /// <summary>Keeps bars and items for a form; its dock controls are added to the form.</summary>
    public class BarManager : Component, ISupportInitialize
    {
        Control form;
        public BarManager()
        {
            foreach (var d in new[] { DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right })
                DockControls.list.Add(new BarDockControl { Dock = d, Manager = this, CausesValidation = false });
            Bars = new Bars(this);
            Items = new BarManagerItems(this);
            DockControls.manager = this;
        }
        /// <summary>Puts each bar in the dock control for its DockStyle, whatever the order in which
        /// the bars and dock controls were set up.</summary>
        internal void PlaceBars() { if (Bars != null) foreach (Bar b in Bars) b.Place(); }
        public BarManager(IContainer container) : this() { container?.Add(this); }
        /// <summary>Closes the popup menus of this manager that are open.</summary>
        public void CloseMenus() { foreach (var m in PopupMenu.Shown.Where(m => m.Manager == this).ToList()) m.HidePopup(); }
        public BarDockControls DockControls { get; } = new BarDockControls();
        public Bars Bars { get; }
        public BarManagerItems Items { get; }
        public object Images { get; set; }
        public object LargeImages { get; set; }
        public bool AllowShowToolbarsPopup { get; set; } = true;
        public bool AllowCustomization { get; set; } = true;
        public bool AllowQuickCustomization { get; set; } = true;
        public int MaxItemId { get; set; }
        /// <summary>The editors' repository items that the manager's BarEditItems use.</summary>
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public Bar MainMenu { get; set; }
        /// <summary>The font of the captions of the dock manager's tabbed panels.</summary>
        public Font DockWindowTabFont { get; set; }
        public bool AllowMoveBarOnToolbar { get; set; } = true;
        /// <summary>The highlighted and pressed links of the manager's bars and menus.</summary>
        internal DevExpress.XtraBars.ViewInfo.BarSelectionInfo SelectionInfo => selectionInfo ?? (selectionInfo = new DevExpress.XtraBars.ViewInfo.BarSelectionInfo(this));
        DevExpress.XtraBars.ViewInfo.BarSelectionInfo selectionInfo;
        /// <summary>The dock manager of the same form (its panels' menus use this manager).</summary>
        public DevExpress.XtraBars.Docking.DockManager DockManager { get; set; }
        public Bar StatusBar { get; set; }
        public event ItemClickEventHandler ItemClick;
        /// <summary>The link whose click is being handled (set before ItemPress and ItemClick are raised).</summary>
        public BarItemLink PressedLink { get; internal set; }
        internal void RaiseItemClick(ItemClickEventArgs e) => ItemClick?.Invoke(this, e);
        /// <summary>The control that hosts the bars; its Controls get the dock controls.</summary>
        public Control Form
        {
            get => form;
            set
            {
                if (form == value) return;
                if (form != null) { form.ControlAdded -= KeepDockControlsOuter; foreach (var d in DockControls) if (d.Parent == form) form.Controls.Remove(d); }
                form = value;
                // a TabControl holds only TabPages: there the dock controls stay where the code puts them
                if (form != null && !(form is TabControl)) { foreach (var d in DockControls) if (!(d is StandaloneBarDockControl)) form.Controls.Add(d); form.ControlAdded += KeepDockControlsOuter; }
                HookShortcuts();
            }
        }
        /// <summary>A form's designer adds its dock controls again after its other controls, which .NET takes as
        /// sending them to the back (docked first, outermost); Mono leaves a control it already holds where it is,
        /// so each control added to the form puts the dock controls behind it again (the top one last).</summary>
        void KeepDockControlsOuter(object sender, ControlEventArgs e)
        {
            if (e.Control is BarDockControl) return;
            foreach (var side in new[] { DockStyle.Left, DockStyle.Right, DockStyle.Bottom, DockStyle.Top })
                foreach (var d in DockControls) if (d.Parent == form && d.Dock == side && !(d is StandaloneBarDockControl)) d.SendToBack();
        }
        public void BeginInit() { }
        public void EndInit() { }
        /// <summary>Keys pressed in the manager's form click the enabled item whose ItemShortcut they are
        /// (one message filter serves every manager, so the form's own key handling is left alone).</summary>
        void HookShortcuts()
        {
            if (form == null) return;
            lock (ShortcutFilter.Managers) if (!ShortcutFilter.Managers.Contains(this)) ShortcutFilter.Managers.Add(this);
            ShortcutFilter.Install();
        }
        protected override void Dispose(bool disposing)
        {
            if (disposing) lock (ShortcutFilter.Managers) ShortcutFilter.Managers.Remove(this);
            base.Dispose(disposing);
        }
        internal bool ProcessShortcut(Keys keyData, IntPtr target)
        {
            if (keyData == Keys.None || form == null || form.IsDisposed) return false;
            var top = form as Form ?? form.FindForm();
            // the key must come to a control of the manager's own form
            if (top == null || !form.Visible || Control.FromChildHandle(target)?.FindForm() != top) return false;
            var item = Items.Cast<BarItem>().FirstOrDefault(i => i.Enabled && i.ItemShortcut != null && i.ItemShortcut.Key == keyData && i.Visibility != BarItemVisibility.Never);
            if (item == null) return false;
            item.PerformClick();
            return true;
        }
        sealed class ShortcutFilter : IMessageFilter
        {
            internal static readonly List<BarManager> Managers = new List<BarManager>();
            static bool installed;
            internal static void Install() { if (installed) return; installed = true; Application.AddMessageFilter(new ShortcutFilter()); }
            public bool PreFilterMessage(ref Message m)
            {
                const int WM_KEYDOWN = 0x100, WM_SYSKEYDOWN = 0x104;
                if (m.Msg != WM_KEYDOWN && m.Msg != WM_SYSKEYDOWN) return false;
                var keyData = (Keys)(int)(long)m.WParam | Control.ModifierKeys;
                BarManager[] all; lock (Managers) all = Managers.ToArray();
                foreach (var bm in all) if (bm.ProcessShortcut(keyData, m.HWnd)) return true;
                return false;
            }
        }
        public void BeginUpdate() { }
        public void EndUpdate() { }
        public void ForceInitialize() { }
        /// <summary>Raised before a context menu set by SetPopupContextMenu opens; Cancel keeps it closed.</summary>
        public event QueryShowPopupMenuEventHandler QueryShowPopupMenu;
        readonly Dictionary<Control, PopupMenu> contextMenus = new Dictionary<Control, PopupMenu>();
        /// <summary>A right-click on the control (or a control inside it) opens the menu at the cursor.</summary>
        public void SetPopupContextMenu(Control control, PopupMenu menu)
        {
            if (control == null) return;
            bool hooked = contextMenus.ContainsKey(control);
            if (menu == null) { contextMenus.Remove(control); return; }
            contextMenus[control] = menu;
            if (hooked) return;
            void hook(Control c)
            {
                c.MouseUp += (s, e) => { if (e.Button == MouseButtons.Right) ShowContextMenu(control, Control.MousePosition); };
                foreach (Control child in c.Controls) hook(child);
            }
            hook(control);
        }
        public PopupMenu GetPopupContextMenu(Control control) => control != null && contextMenus.TryGetValue(control, out var m) ? m : null;
        internal void ShowContextMenu(Control control, Point screenPoint)
        {
            var menu = GetPopupContextMenu(control);
            if (menu == null) return;
            var e = new QueryShowPopupMenuEventArgs(menu, control, screenPoint);
            QueryShowPopupMenu?.Invoke(this, e);
            if (!e.Cancel) menu.ShowPopup(screenPoint);
        }
    }

    public class Bars : CollectionBase, IEnumerable<Bar>
    {
        readonly BarManager manager;
        internal Bars(BarManager manager) { this.manager = manager; }
        public Bar this[int index] => (Bar)List[index];
        public Bar this[string name] => this.FirstOrDefault(b => b.BarName == name);
        public int Add(Bar bar) { int i = List.Add(bar); bar.Manager = manager; return i; }
        public void AddRange(Bar[] bars) { foreach (var b in bars) Add(b); }
        public void Remove(Bar bar) => List.Remove(bar);
        public bool Contains(Bar bar) => List.Contains(bar);
        IEnumerator<Bar> IEnumerable<Bar>.GetEnumerator() { foreach (Bar b in List) yield return b; }
    }

    [Flags]
    public enum BarCanDockStyle { None = 0, Floating = 1, Left = 2, Top = 4, Right = 8, Bottom = 16, Standalone = 32, All = 63 }

    public class BarManagerItems : CollectionBase, IEnumerable<BarItem>
    {
        readonly BarManager manager;
        internal BarManagerItems(BarManager manager) { this.manager = manager; }
        public BarItem this[int index] => (BarItem)List[index];
        /// <summary>The item of that Name, or null.</summary>
        public BarItem this[string name] { get { foreach (BarItem b in List) if (b.Name == name) return b; return null; } }
        public int Add(BarItem item) { item.Manager = manager; return List.Contains(item) ? List.IndexOf(item) : List.Add(item); }
        public void AddRange(BarItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(BarItem item) => List.Remove(item);
        public bool Contains(BarItem item) => List.Contains(item);
        IEnumerator<BarItem> IEnumerable<BarItem>.GetEnumerator() { foreach (BarItem b in List) yield return b; }
    }

    public class OptionsBar
    {
        public bool UseWholeRow { get; set; }
        public bool AllowQuickCustomization { get; set; } = true;
        public bool DisableClose { get; set; }
        public bool DisableCustomization { get; set; }
        public bool DrawDragBorder { get; set; } = true;
        public bool MultiLine { get; set; }
        public bool DrawBorder { get; set; } = true;
        /// <summary>Whether a status bar draws the form's size grip at its right end.</summary>
        public bool DrawSizeGrip { get; set; }
    }

    /// <summary>A toolbar: a WinForms ToolStrip shown in the manager's dock control for its DockStyle.</summary>
    public class Bar
    {
        BarManager manager; BarDockStyle dockStyle = BarDockStyle.Top;
        internal readonly ToolStrip Strip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = System.Windows.Forms.DockStyle.Top };
        public Bar()
        {
            ItemLinks = new BarItemLinkCollection(this);
            // the designer's links stand on the bar in their order, each starting a group where it says so
            LinksPersistInfo.Added = infos =>
            {
                foreach (var p in infos)
                {
                    if (p?.Item == null) continue;
                    var link = ItemLinks.Add(p.Item);
                    link.BeginGroup = p.BeginGroup;
                    if (!p.Visible && link.ToolItem != null) link.ToolItem.Visible = false;
                }
            };
        }
        public Bar(BarManager manager) : this() { Manager = manager; }
        /// <summary>Where and how large the bar stands when floated (the bars here stay docked).</summary>
        public Point FloatLocation { get; set; }
        public Size FloatSize { get; set; }
        public Bar(BarManager manager, string name) : this(manager) { BarName = name; Text = name; }
        public string BarName { get; set; } = "";
        public string Text { get; set; } = "";
        public bool Visible { get => Strip.Visible; set => Strip.Visible = value; }
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public OptionsBar OptionsBar { get; } = new OptionsBar();
        public BarItemLinkCollection ItemLinks { get; }
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        /// <summary>The bar's look; its Normal back colour paints the strip.</summary>
        public BarItemAppearances BarAppearance { get; } = new BarItemAppearances();
        int updating;
        /// <summary>Holds the strip's layout while many links change.</summary>
        public void BeginUpdate() { if (updating++ == 0) Strip.SuspendLayout(); }
        public void EndUpdate()
        {
            if (updating == 0 || --updating > 0) return;
            if (BarAppearance.Normal.Options.UseBackColor || BarAppearance.Normal.BackColor != Color.Empty) Strip.BackColor = BarAppearance.Normal.BackColor;
            Strip.ResumeLayout(true);
        }
        public BarManager Manager { get => manager; set { manager = value; if (value != null && !value.Bars.Contains(this)) value.Bars.Add(this); Place(); } }
        public BarDockStyle DockStyle { get => dockStyle; set { dockStyle = value; Place(); } }
        StandaloneBarDockControl standalone;
        public StandaloneBarDockControl StandaloneBarDockControl { get => standalone; set { standalone = value; Place(); } }
        /// <summary>The sides the bar may dock to.</summary>
        public BarCanDockStyle CanDockStyle { get; set; } = BarCanDockStyle.All;
        internal void Place()
        {
            var dock = standalone ?? manager?.DockControls[dockStyle];
            if (Strip.Parent == dock) return;
            Strip.Parent?.Controls.Remove(Strip);
            if (dock != null) dock.Controls.Add(Strip);
        }
        /// <summary>Shows an item on this bar and returns the new link.</summary>
        public BarItemLink AddItem(BarItem item) => ItemLinks.Add(item);
        public void AddItems(BarItem[] items) { foreach (var i in items) AddItem(i); }
    }


    public class LinkPersistInfo
    {
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        /// <summary>A link whose paint style (where userDefine names it) is its own.</summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle)
        {
            Item = item; UserDefine = userDefine;
            if ((userDefine & BarLinkUserDefines.PaintStyle) != 0 && item != null) item.PaintStyle = paintStyle;
        }
        /// <summary>The designer's full form: the link's own caption and width are taken only where userDefine names them.</summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool visible, bool mostRecentlyUsed, int width, System.Drawing.Image glyph = null, BarItemPaintStyle paintStyle = default(BarItemPaintStyle), string keyTip = "", string dropDownKeyTip = "")
        {
            Item = item; BeginGroup = beginGroup; UserDefine = userDefine; Visible = visible;
            if ((userDefine & BarLinkUserDefines.Caption) != 0 && item != null) item.Caption = caption;
            if ((userDefine & BarLinkUserDefines.PaintStyle) != 0 && item != null) item.PaintStyle = paintStyle;
        }
        public BarLinkUserDefines UserDefine { get; }
        public bool Visible { get; } = true;
        public BarItem Item { get; }
        public bool BeginGroup { get; set; }
    }

    [Flags] public enum BarLinkUserDefines { None = 0, Caption = 1, Glyph = 2, PaintStyle = 4, Width = 8, KeyTip = 16, DropDownKeyTip = 32 }

    public class LinksInfo : List<LinkPersistInfo>
    {
        /// <summary>Told of the entries the designer adds (a bar shows them as links).</summary>
        internal Action<IEnumerable<LinkPersistInfo>> Added;
        public new void AddRange(IEnumerable<LinkPersistInfo> items) { var l = items.ToList(); base.AddRange(l); Added?.Invoke(l); }
        public new void Add(LinkPersistInfo item) { base.Add(item); Added?.Invoke(new[] { item }); }
    }

    /// <summary>One place where an item is shown: a ToolStripItem on a bar.</summary>
    public class BarItemLink
    {
        bool beginGroup;
        internal ToolStripItem ToolItem;
        internal ToolStripSeparator Separator;
        internal BarItemLink(BarItem item, Bar bar) { Item = item; Bar = bar; }
        public BarItem Item { get; }
        public Bar Bar { get; }
        public bool BeginGroup
        {
            get => beginGroup;
            set
            {
                beginGroup = value;
                if (value && Separator == null && ToolItem?.Owner != null) { Separator = new ToolStripSeparator(); ToolItem.Owner.Items.Insert(ToolItem.Owner.Items.IndexOf(ToolItem), Separator); }
                if (!value && Separator != null) { Separator.Owner?.Items.Remove(Separator); Separator = null; }
            }
        }
        public string Caption => Item.Caption;
        public bool Visible => Item.Visibility != BarItemVisibility.Never;
        public void HideHint() { if (ToolItem != null) ToolItem.ToolTipText = ""; }
        public void ShowHint() { if (ToolItem != null) ToolItem.ToolTipText = Item.Hint; }
        public void PerformClick() => Item.PerformClick(this);
        /// <summary>Moves the keyboard focus to the link (into its editor, for an edit item).</summary>
        public void Focus()
        {
            if (ToolItem is ToolStripControlHost h) { h.Control.Focus(); return; }
            ToolItem?.Owner?.Focus();
            ToolItem?.Select();
        }
        public Rectangle ScreenBounds => ToolItem?.Owner == null ? Rectangle.Empty : ToolItem.Owner.RectangleToScreen(ToolItem.Bounds);
    }

    public class BarButtonItemLink : BarItemLink { internal BarButtonItemLink(BarItem item, Bar bar) : base(item, bar) { } }
    public class BarCheckItemLink : BarItemLink { internal BarCheckItemLink(BarItem item, Bar bar) : base(item, bar) { } }
    public class BarSubItemLink : BarItemLink { internal BarSubItemLink(BarItem item, Bar bar) : base(item, bar) { } }
    public class BarLargeButtonItemLink : BarButtonItemLink { internal BarLargeButtonItemLink(BarItem item, Bar bar) : base(item, bar) { } }

    public class BarItemLinkCollection : IEnumerable<BarItemLink>, IEnumerable
    {
        readonly Bar bar;
        readonly List<BarItemLink> list = new List<BarItemLink>();
        readonly Action cleared;
        internal BarItemLinkCollection(Bar bar) { this.bar = bar; }
        /// <summary>The links of a menu (a sub-item or popup menu): no bar; Clear also empties the menu's own item lists.</summary>
        internal BarItemLinkCollection(Action cleared) { this.cleared = cleared; }
        /// <summary>Gives each of the items that has no link here yet a link at the end.</summary>
        internal void Sync(IEnumerable<BarItem> items, LinksInfo persisted = null)
        {
            foreach (var i in items)
                if (i != null && !list.Any(l => l.Item == i))
                    Insert(list.Count, i).BeginGroup = persisted != null && persisted.Any(p => p.Item == i && p.BeginGroup);
        }
        public int Count => list.Count;
        public BarItemLink this[int index] => list[index];
        public int IndexOf(BarItemLink link) => list.IndexOf(link);
        public BarItemLink Add(BarItem item) => Insert(list.Count, item);
        internal BarItemLink Insert(int index, BarItem item)
        {
            var link = item.CreateLink(bar);
            list.Insert(index, link);
            if (bar == null) return link;
            link.ToolItem = item.CreateToolItem(link);
            bar.Strip.Items.Insert(Math.Min(index, bar.Strip.Items.Count), link.ToolItem);
            item.Links.Add(link);
            item.ApplyToLink(link);
            if (bar.Manager != null && !bar.Manager.Items.Contains(item)) bar.Manager.Items.Add(item);
            return link;
        }
        public void Remove(BarItemLink link) { list.Remove(link); if (bar == null) return; bar.Strip.Items.Remove(link.ToolItem); link.Item.Links.Remove(link); }
        public void Clear() { foreach (var l in list.ToArray()) Remove(l); cleared?.Invoke(); }
        public IEnumerator<BarItemLink> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class ImageUri
    {
        public ImageUri() { }
        public ImageUri(string uri) { Uri = uri ?? ""; }
        public string Uri { get; set; } = "";
        /// <summary>A Designer may set the URI as plain text.</summary>
        public static implicit operator ImageUri(string uri) => new ImageUri { Uri = uri ?? "" };
    }

    public class BarItemImageOptions
    {
        readonly BarItem owner;
        internal BarItemImageOptions(BarItem owner) { this.owner = owner; }
        public Image Image { get => owner.Glyph; set => owner.Glyph = value; }
        public Image LargeImage { get => owner.LargeGlyph; set => owner.LargeGlyph = value; }
        public int ImageIndex { get; set; } = -1;
        public ImageUri ImageUri => owner.ImageUri;
        public DevExpress.Utils.Svg.SvgImage SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
        /// <summary>Whether a link with no image keeps an empty image space (kept as set).</summary>
        public DefaultBoolean AllowStubGlyph { get; set; }
    }

    /// <summary>A command shown on bars through its links. Property changes reach every link.</summary>
    public class BarItem : Component
    {
        string caption = "", hint = ""; bool enabled = true; Image glyph;
        BarItemVisibility visibility = BarItemVisibility.Always;
        public BarItem() { ImageOptions = new BarItemImageOptions(this); }
        /// <summary>The links that show the item on bars.</summary>
        public readonly List<BarItemLink> Links = new List<BarItemLink>();
        public BarManager Manager { get; set; }
        public int Id { get; set; }
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public BarItemImageOptions ImageOptions { get; }
        public BarItemAppearances ItemAppearance { get; } = new BarItemAppearances();
        public ImageUri ImageUri { get; set; } = new ImageUri();
        public BarItemLinkAlignment Alignment { get; set; }
        /// <summary>The sizes a ribbon may show the item in.</summary>
        public DevExpress.XtraBars.Ribbon.RibbonItemStyles RibbonStyle { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
        public DevExpress.XtraEditors.Controls.BorderStyles Border { get; set; }
        public bool AllowRightClickInMenu { get; set; } = true;
        /// <summary>Keys that click the item while its manager's form is active.</summary>
        public KeyShortcut ItemShortcut { get; set; }
        /// <summary>Whether menu links show the shortcut beside the caption.</summary>
        public DefaultBoolean ShowItemShortcut { get => showShortcut; set { showShortcut = value; Update(); } }
        DefaultBoolean showShortcut = DefaultBoolean.Default;
        public SuperToolTip SuperTip { get; set; }
        public string Description { get; set; }
        public Image LargeGlyph { get; set; }
        /// <summary>The shortcut text a menu link shows beside its caption.</summary>
        public string ShortcutKeyDisplayString { get => shortcutText; set { shortcutText = value; Update(); } }
        string shortcutText;
        public string Caption { get => caption; set { caption = value ?? ""; Update(); } }
        public string Hint { get => hint; set { hint = value ?? ""; Update(); } }
        /// <summary>The name accessibility tools read for the item's shown links.</summary>
        public string AccessibleName { get => accessibleName; set { accessibleName = value; Update(); } }
        string accessibleName;
        public bool Enabled { get => enabled; set { enabled = value; Update(); } }
        public Image Glyph { get => glyph; set { glyph = value; Update(); } }
        public BarItemVisibility Visibility { get => visibility; set { visibility = value; Update(); } }
        public event ItemClickEventHandler ItemClick;
        public event ItemClickEventHandler ItemPress;
        void Update() { foreach (var l in Links) ApplyToLink(l); }
        internal virtual BarItemLink CreateLink(Bar bar) => new BarItemLink(this, bar);
        internal virtual ToolStripItem CreateToolItem(BarItemLink link)
        {
            var t = new ToolStripButton { DisplayStyle = ToolStripItemDisplayStyle.ImageAndText };
            t.Click += (s, e) => PerformClick(link);
            return t;
        }
        internal virtual void ApplyToLink(BarItemLink link)
        {
            var t = link.ToolItem;
            if (t == null) return;
            t.Text = caption; t.ToolTipText = hint; t.Enabled = enabled; t.Image = glyph; t.AccessibleName = accessibleName;
            if (t is ToolStripMenuItem mi) mi.ShortcutKeyDisplayString = shortcutText ?? (showShortcut != DefaultBoolean.False && ItemShortcut != null && ItemShortcut.IsExist ? ItemShortcut.ToString() : null);
            t.Visible = visibility != BarItemVisibility.Never;
            t.Alignment = Alignment == BarItemLinkAlignment.Right ? ToolStripItemAlignment.Right : ToolStripItemAlignment.Left;
            if (link.Separator != null) link.Separator.Visible = t.Visible;
        }
        /// <summary>Raises ItemPress and ItemClick (also on the manager) as a click on the link does; ItemClick's sender is the manager.</summary>
        public virtual void PerformClick() => PerformClick(Links.FirstOrDefault());
        internal virtual void PerformClick(BarItemLink link)
        {
            if (!enabled) return;
            var e = new ItemClickEventArgs(this, link);
            var manager = Manager ?? link?.Bar?.Manager;
            if (manager != null) manager.PressedLink = link;
            ItemPress?.Invoke(this, e);
            OnClick(e);
            ItemClick?.Invoke((object)manager ?? this, e);
            manager?.RaiseItemClick(e);
        }
        protected virtual void OnClick(ItemClickEventArgs e) { }
    }

    /// <summary>A push button item; with ButtonStyle Check, a click toggles Down and raises DownChanged.</summary>
    /// <summary>The common base of button and check items: items of one GroupIndex (not 0) act as a radio group.</summary>
    public class BarBaseButtonItem : BarItem
    {
        public int GroupIndex { get; set; }
        public bool AllowAllUp { get; set; }
    }

    public class BarButtonItem : BarBaseButtonItem
    {
        bool down;
        public BarButtonItem() { }
        public BarButtonItem(BarManager manager, string caption) { Caption = caption; manager?.Items.Add(this); }
        public BarButtonItem(BarManager manager, string caption, int imageIndex) : this(manager, caption) { ImageOptions.ImageIndex = imageIndex; }
        BarButtonStyle buttonStyle; PopupMenu dropDown; bool actAsDropDown;
        public BarButtonStyle ButtonStyle { get => buttonStyle; set { buttonStyle = value; RecreateToolItems(); } }
        internal override BarItemLink CreateLink(Bar bar) => new BarButtonItemLink(this, bar);
        /// <summary>The menu a DropDown-style button opens from its arrow (or, with ActAsDropDown, from any click).</summary>
        public PopupMenu DropDownControl { get => dropDown; set { dropDown = value; RecreateToolItems(); } }
        public bool ActAsDropDown { get => actAsDropDown; set { actAsDropDown = value; RecreateToolItems(); } }
        bool HasDropDown => dropDown != null && (buttonStyle == BarButtonStyle.DropDown || buttonStyle == BarButtonStyle.CheckDropDown);
        internal override ToolStripItem CreateToolItem(BarItemLink link)
        {
            if (!HasDropDown) return base.CreateToolItem(link);
            ToolStripDropDownItem t = actAsDropDown ? (ToolStripDropDownItem)new ToolStripDropDownButton { ShowDropDownArrow = allowDrawArrow } : new ToolStripSplitButton();
            t.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText;
            t.DropDownItems.Add(new ToolStripSeparator());
            t.DropDownOpening += (s, e) => MenuBuilder.Fill(t.DropDownItems, dropDown.OpenLinks());
            t.DropDownClosed += (s, e) => dropDown.RaiseCloseUp();
            if (t is ToolStripSplitButton split) split.ButtonClick += (s, e) => PerformClick(link);
            return t;
        }
        /// <summary>Gives each link the kind of tool item the button's style now calls for.</summary>
        void RecreateToolItems()
        {
            foreach (var l in Links)
            {
                var old = l.ToolItem; var owner = old?.Owner;
                if (owner == null) continue;
                int at = owner.Items.IndexOf(old);
                owner.Items.Remove(old);
                l.ToolItem = CreateToolItem(l);
                owner.Items.Insert(at, l.ToolItem);
                ApplyToLink(l);
            }
        }
        bool allowDrawArrow = true;
        /// <summary>Whether a drop-down button's links show their arrow.</summary>
        public bool AllowDrawArrow
        {
            get => allowDrawArrow;
            set { allowDrawArrow = value; foreach (var l in Links) if (l.ToolItem is ToolStripDropDownButton d) d.ShowDropDownArrow = value; }
        }
        public event ItemClickEventHandler DownChanged;
        /// <summary>The pressed state; pressing one button of a group (GroupIndex) releases the others.</summary>
        public bool Down
        {
            get => down;
            set
            {
                if (down == value) return;
                down = value;
                foreach (var l in Links) if (l.ToolItem is ToolStripButton b) b.Checked = value;
                if (value && GroupIndex != 0 && Manager != null)
                    foreach (var other in Manager.Items.OfType<BarButtonItem>().Where(o => o != this && o.GroupIndex == GroupIndex).ToList()) other.Down = false;
                DownChanged?.Invoke(this, new ItemClickEventArgs(this, Links.FirstOrDefault()));
            }
        }
        /// <summary>A check button (or a drop-down button with no menu to open) toggles its pressed state;
        /// in a group without AllowAllUp the pressed button stays pressed.</summary>
        protected override void OnClick(ItemClickEventArgs e)
        {
            bool toggles = ButtonStyle == BarButtonStyle.Check || ButtonStyle == BarButtonStyle.CheckDropDown || ButtonStyle == BarButtonStyle.DropDown && !HasDropDown;
            if (toggles && !(Down && GroupIndex != 0 && !AllowAllUp)) Down = !Down;
        }
    }

    public class BarCheckItem : BarBaseButtonItem
    {
        internal override BarItemLink CreateLink(Bar bar) => new BarCheckItemLink(this, bar);
        bool check;
        public BarCheckItem() { }
        public BarCheckItem(BarManager manager, bool check) { this.check = check; manager?.Items.Add(this); }
        public event ItemClickEventHandler CheckedChanged;
        public bool BindableChecked { get => Checked; set => Checked = value; }
        /// <summary>The pressed state: the same as Checked.</summary>
        public bool Down { get => Checked; set => Checked = value; }
        public bool Checked
        {
            get => check;
            set
            {
                if (check == value) return;
                check = value;
                foreach (var l in Links) if (l.ToolItem is ToolStripButton b) b.Checked = value;
                // checking one item of a group unchecks the others of that group
                if (value && GroupIndex != 0 && Manager != null)
                    foreach (var other in Manager.Items.OfType<BarCheckItem>().Where(o => o != this && o.GroupIndex == GroupIndex).ToList()) other.Checked = false;
                CheckedChanged?.Invoke(this, new ItemClickEventArgs(this, Links.FirstOrDefault()));
            }
        }
        /// <summary>A click toggles the check; in a group without AllowAllUp the checked item stays checked.</summary>
        protected override void OnClick(ItemClickEventArgs e) { if (!(Checked && GroupIndex != 0 && !AllowAllUp)) Checked = !Checked; }
    }

    /// <summary>A caption that heads a group of items in a menu or bar (shown as a static label).</summary>
    /// <summary>A caption item; its Appearance font shows on its links.</summary>
    public class BarHeaderItem : BarStaticItem
    {
        public BarHeaderItem() { Appearance.Changed += (s, e) => { foreach (var l in Links) if (l.ToolItem != null && Appearance.Font != null) l.ToolItem.Font = Appearance.Font; }; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    /// <summary>How a static item sizes itself in its bar.</summary>
    public enum BarStaticItemSize { None, Content, Spring }

    /// <summary>A caption-only item (a ToolStripLabel).</summary>
    public class BarStaticItem : BarItem
    {
        StringAlignment textAlignment = StringAlignment.Near;
        public BarStaticItem() { }
        BarStaticItemSize autoSize = BarStaticItemSize.Content;
        /// <summary>Spring lets the item's links take the bar's spare width.</summary>
        public BarStaticItemSize AutoSize
        {
            get => autoSize;
            set { autoSize = value; foreach (var l in Links) if (l.ToolItem != null) l.ToolItem.AutoSize = value != BarStaticItemSize.None; }
        }
        public StringAlignment TextAlignment
        {
            get => textAlignment;
            set { textAlignment = value; foreach (var l in Links) if (l.ToolItem != null) l.ToolItem.TextAlign = Align(value); }
        }
        static ContentAlignment Align(StringAlignment a) => a == StringAlignment.Far ? ContentAlignment.MiddleRight : a == StringAlignment.Center ? ContentAlignment.MiddleCenter : ContentAlignment.MiddleLeft;
        internal override ToolStripItem CreateToolItem(BarItemLink link)
        {
            var t = new ToolStripLabel { TextAlign = Align(textAlignment) };
            t.Click += (s, e) => PerformClick(link);
            return t;
        }
    }

    /// <summary>An item that hosts an editor built from a repository item; EditValue follows the editor.</summary>
    public class BarEditItem : BarItem
    {
        object editValue; int editWidth = 100;
        public BarEditItem() { }
        public BarEditItem(BarManager manager, RepositoryItem edit) { Edit = edit; manager?.Items.Add(this); }
        public RepositoryItem Edit { get; set; }
        public DevExpress.Utils.EditorShowMode EditorShowMode { get; set; }
        public DefaultBoolean AutoFillWidthInMenu { get; set; } = DefaultBoolean.Default;
        public int EditWidth { get => editWidth; set { editWidth = value; foreach (var l in Links) if (l.ToolItem is ToolStripControlHost h) h.Width = value; } }
        /// <summary>The editor's size in the bar: its width is EditWidth.</summary>
        public Size Size { get => new Size(EditWidth, editHeight); set { editHeight = value.Height; EditWidth = value.Width; } }
        int editHeight = 20;
        public int EditHeight { get => editHeight; set => editHeight = value; }
        /// <summary>False: the editor only shows the value (it is read-only).</summary>
        public bool CanOpenEdit { get => canOpen; set { canOpen = value; foreach (var l in Links) if (l.ToolItem is ToolStripControlHost h && h.Control is BaseEdit be) be.Properties.ReadOnly = !value; } }
        bool canOpen = true;
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get => editValue;
            set
            {
                if (Equals(editValue, value)) return;
                editValue = value;
                foreach (var l in Links) if (l.ToolItem is ToolStripControlHost h && h.Control is BaseEdit be && !Equals(be.EditValue, value)) be.EditValue = value;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        internal override ToolStripItem CreateToolItem(BarItemLink link)
        {
            BaseEdit editor = Edit?.CreateEditor() ?? new TextEdit();
            editor.EditValue = editValue;
            editor.Width = editWidth;
            if (!canOpen) editor.Properties.ReadOnly = true;
            editor.EditValueChanged += (s, e) => EditValue = editor.EditValue;
            return new ToolStripControlHost(editor) { Width = editWidth };
        }
        internal override void ApplyToLink(BarItemLink link)
        {
            var t = link.ToolItem;
            if (t == null) return;
            t.ToolTipText = Hint; t.Enabled = Enabled; t.Visible = Visibility != BarItemVisibility.Never;
            t.Alignment = Alignment == BarItemLinkAlignment.Right ? ToolStripItemAlignment.Right : ToolStripItemAlignment.Left;
        }
    }

    /// <summary>A sub-menu item: its links open a drop-down of the items added to it.</summary>
    public class BarSubItem : BarLinkContainerItem
    {
        public BarSubItem() { }
        public BarSubItem(BarManager manager, string caption) { Caption = caption; manager?.Items.Add(this); }
        internal override BarItemLink CreateLink(Bar bar) => new BarSubItemLink(this, bar);
    }

    /// <summary>An item that holds links: on a bar it opens them as a drop-down; in a menu (as a plain
    /// container) its links stand in place of it.</summary>
    public class BarLinkContainerItem : BarItem
    {
        public BarLinkContainerItem() { itemLinks = new BarItemLinkCollection(() => { SubItems.Clear(); LinksPersistInfo.Clear(); }); }
        DefaultBoolean allowDrawArrow = DefaultBoolean.Default;
        /// <summary>False hides the drop-down arrow of the item's links.</summary>
        public DefaultBoolean AllowDrawArrow
        {
            get => allowDrawArrow;
            set { allowDrawArrow = value; foreach (var l in Links) if (l.ToolItem is ToolStripDropDownButton b) b.ShowDropDownArrow = value != DefaultBoolean.False; }
        }
        public List<BarItem> SubItems { get; } = new List<BarItem>();
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        readonly BarItemLinkCollection itemLinks;
        /// <summary>The links of the sub-menu: the items added in code and by the designer, in that order.</summary>
        public BarItemLinkCollection ItemLinks { get { itemLinks.Sync(SubItems.Concat(LinksPersistInfo.Select(p => p.Item)), LinksPersistInfo); return itemLinks; } }
        public void AddItem(BarItem item) => SubItems.Add(item);
        public void AddItems(BarItem[] items) => SubItems.AddRange(items);
        /// <summary>Raised each time the sub-menu opens, before its entries are built.</summary>
        public event EventHandler Popup;
        public event EventHandler CloseUp;
        /// <summary>Raises Popup and returns the links the opening menu shows.</summary>
        internal virtual IEnumerable<BarItemLink> OpenLinks() { Popup?.Invoke(this, EventArgs.Empty); return ItemLinks; }
        internal void RaiseCloseUp() => CloseUp?.Invoke(this, EventArgs.Empty);
        internal override ToolStripItem CreateToolItem(BarItemLink link)
        {
            var t = new ToolStripDropDownButton { ShowDropDownArrow = allowDrawArrow != DefaultBoolean.False };
            t.DropDownItems.Add(new ToolStripSeparator());
            t.DropDownOpening += (s, e) => MenuBuilder.Fill(t.DropDownItems, OpenLinks());
            t.DropDownClosed += (s, e) => RaiseCloseUp();
            return t;
        }
    }

    /// <summary>Builds WinForms menu entries from bar item links; a sub-item's entry fills itself when it opens.</summary>
    static class MenuBuilder
    {
        internal static void Fill(ToolStripItemCollection entries, IEnumerable<BarItemLink> links)
        {
            entries.Clear();
            foreach (var link in links.ToList())
            {
                var i = link.Item;
                if (i is BarLinkContainerItem inline && !(i is BarSubItem)) { Fill(entries, inline.OpenLinks(), true); continue; }
                if (link.BeginGroup && entries.Count > 0) entries.Add(new ToolStripSeparator());
                entries.Add(Entry(link));
            }
        }
        static void Fill(ToolStripItemCollection entries, IEnumerable<BarItemLink> links, bool append)
        {
            foreach (var link in links.ToList())
            {
                if (link.BeginGroup && entries.Count > 0) entries.Add(new ToolStripSeparator());
                entries.Add(Entry(link));
            }
        }
        static ToolStripItem Entry(BarItemLink link)
        {
            var i = link.Item;
            var mi = new ToolStripMenuItem(i.Caption, i.Glyph) { Enabled = i.Enabled, Visible = i.Visibility != BarItemVisibility.Never, ToolTipText = i.Hint };
            if (i.ItemAppearance.Normal.Options.UseFont && i.ItemAppearance.Normal.Font != null) mi.Font = i.ItemAppearance.Normal.Font;
            if (i is BarCheckItem c) mi.Checked = c.Checked;
            else if (i is BarButtonItem b) mi.Checked = b.Down;
            if (i is BarLinkContainerItem sub)
            {
                mi.DropDownItems.Add(new ToolStripSeparator());
                mi.DropDownOpening += (s, e) => Fill(mi.DropDownItems, sub.OpenLinks());
                mi.DropDownClosed += (s, e) => sub.RaiseCloseUp();
            }
            else mi.Click += (s, e) => i.PerformClick(link);
            return mi;
        }
    }

    /// <summary>A sub-menu that lists the manager's bars; clicking one shows or hides it.</summary>
    public class BarToolbarsListItem : BarLinkContainerItem
    {
        internal override IEnumerable<BarItemLink> OpenLinks()
        {
            base.OpenLinks();
            var links = new BarItemLinkCollection((Action)null);
            if (Manager == null) return links;
            foreach (Bar bar in Manager.Bars)
            {
                var b = bar;
                var check = new BarCheckItem { Caption = string.IsNullOrEmpty(b.Text) ? b.BarName : b.Text, Checked = b.Visible };
                check.CheckedChanged += (s, e) => b.Visible = check.Checked;
                links.Add(check);
            }
            return links;
        }
    }

    public enum BarItemCaptionAlignment { Default = 0, Left, Top, Right, Bottom }

    /// <summary>A button that shows its large image with the caption beside or under it.</summary>
    public class BarLargeButtonItem : BarButtonItem
    {
        BarItemCaptionAlignment captionAlignment;
        public BarItemCaptionAlignment CaptionAlignment { get => captionAlignment; set { captionAlignment = value; foreach (var l in Links) ApplyToLink(l); } }
        internal override BarItemLink CreateLink(Bar bar) => new BarLargeButtonItemLink(this, bar);
        internal override void ApplyToLink(BarItemLink link)
        {
            base.ApplyToLink(link);
            var t = link.ToolItem;
            if (t == null) return;
            if (LargeGlyph != null) t.Image = LargeGlyph;
            t.TextImageRelation = captionAlignment == BarItemCaptionAlignment.Top ? TextImageRelation.TextAboveImage :
                captionAlignment == BarItemCaptionAlignment.Bottom ? TextImageRelation.ImageAboveText :
                captionAlignment == BarItemCaptionAlignment.Left ? TextImageRelation.TextBeforeImage : TextImageRelation.ImageBeforeText;
        }
    }

    /// <summary>A check item drawn as a switch.</summary>
    public class BarToggleSwitchItem : BarCheckItem { }

    public class ListItemClickEventArgs : EventArgs
    {
        public ListItemClickEventArgs(int index) { Index = index; }
        public int Index { get; }
    }
    public delegate void ListItemClickEventHandler(object sender, ListItemClickEventArgs e);

    /// <summary>A drop-down of strings; clicking one makes it the ItemIndex and raises ListItemClick.</summary>
    public class BarListItem : BarItem
    {
        int itemIndex = -1;
        public List<object> Strings { get; } = new List<object>();
        public bool ShowChecks { get; set; }
        public bool ShowNumbers { get; set; }
        public int ItemIndex { get => itemIndex; set => itemIndex = value; }
        public event ListItemClickEventHandler ListItemClick;
        internal override ToolStripItem CreateToolItem(BarItemLink link)
        {
            var t = new ToolStripDropDownButton();
            t.DropDownItems.Add(new ToolStripSeparator());
            t.DropDownOpening += (s, e) =>
            {
                t.DropDownItems.Clear();
                for (int n = 0; n < Strings.Count; n++)
                {
                    int index = n;
                    var mi = new ToolStripMenuItem((ShowNumbers ? (n + 1) + " " : "") + Convert.ToString(Strings[n])) { Checked = ShowChecks && n == itemIndex };
                    mi.Click += (s2, e2) => { itemIndex = index; ListItemClick?.Invoke(this, new ListItemClickEventArgs(index)); };
                    t.DropDownItems.Add(mi);
                }
            };
            return t;
        }
    }

    /// <summary>A context menu of bar items, shown as a WinForms ContextMenuStrip.</summary>
    public class PopupMenu : Component, ISupportInitialize
    {
        readonly BarItemLinkCollection itemLinks;
        public PopupMenu() { itemLinks = new BarItemLinkCollection(() => { Items.Clear(); LinksPersistInfo.Clear(); }); }
        public PopupMenu(IContainer container) : this() { container?.Add(this); }
        public PopupMenu(BarManager manager) : this() { Manager = manager; }
        public BarManager Manager { get; set; }
        public string Name { get; set; } = "";
        /// <summary>The least width of the opened menu, in pixels.</summary>
        public int MinWidth { get; set; }
        public void BeginInit() { }
        public void EndInit() { }
        public List<BarItem> Items { get; } = new List<BarItem>();
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        /// <summary>The links of the menu: the items added in code and by the designer, in that order.</summary>
        public BarItemLinkCollection ItemLinks { get { itemLinks.Sync(Items.Concat(LinksPersistInfo.Select(p => p.Item)), LinksPersistInfo); return itemLinks; } }
        public event CancelEventHandler BeforePopup;
        /// <summary>Raised when the menu opens, before its entries are built.</summary>
        public event EventHandler Popup;
        public event EventHandler CloseUp;
        public void AddItem(BarItem item) => Items.Add(item);
        public void AddItems(BarItem[] items) => Items.AddRange(items);
        /// <summary>Raises BeforePopup and Popup as the menu opens from a drop-down button; the links it shows (none if cancelled).</summary>
        internal IEnumerable<BarItemLink> OpenLinks()
        {
            var c = new CancelEventArgs(); BeforePopup?.Invoke(this, c);
            if (c.Cancel) return Enumerable.Empty<BarItemLink>();
            Popup?.Invoke(this, EventArgs.Empty);
            return ItemLinks;
        }
        internal void RaiseCloseUp() => CloseUp?.Invoke(this, EventArgs.Empty);
        public void ShowPopup(Point screenPoint)
        {
            var c = new CancelEventArgs(); BeforePopup?.Invoke(this, c);
            if (c.Cancel) return;
            Popup?.Invoke(this, EventArgs.Empty);
            var menu = new ContextMenuStrip { MinimumSize = new Size(MinWidth, 0) };
            MenuBuilder.Fill(menu.Items, ItemLinks);
            menu.Closed += (s, e) => CloseUp?.Invoke(this, EventArgs.Empty);
            openMenu = menu; Shown.Add(this);
            menu.Closed += (s, e) => { Shown.Remove(this); if (openMenu == menu) openMenu = null; };
            menu.Show(screenPoint);
        }
        ContextMenuStrip openMenu;
        /// <summary>The popup menus open now (BarManager.CloseMenus closes its own).</summary>
        internal static readonly List<PopupMenu> Shown = new List<PopupMenu>();
        public void HidePopup() { openMenu?.Close(); }
    }
}

namespace DevExpress.XtraBars.ViewInfo
{
    /// <summary>The manager's highlighted and pressed links; Clear drops them and closes its open menus.</summary>
    public class BarSelectionInfo
    {
        readonly BarManager manager;
        internal BarSelectionInfo(BarManager manager) { this.manager = manager; }
        public BarItemLink PressedLink => manager.PressedLink;
        public void Clear() { manager.PressedLink = null; manager.CloseMenus(); }
    }
}
