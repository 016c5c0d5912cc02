// Stand-in for the DevExpress WinForms suite: DevExpress.XtraLayout (layout control, groups, items) and the
// style-controller link editors keep to it. Only the members the project's files call. The layout control
// places each item's control where the Designer put the item (inside the groups' indents, below or beside the
// item's caption), draws the captions and the bordered groups' frames; a group's Enabled/Visible reach its controls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.Utils
{
    public enum Locations { Default = 0, Top, Bottom, Left, Right }
}

namespace DevExpress.XtraEditors
{
    /// <summary>What an editor's StyleController names (a layout control or a style controller).</summary>
    public interface IStyleController { }
}

namespace DevExpress.XtraLayout.Utils
{
    /// <summary>Space inside a layout item around its control: left, top, right, bottom.</summary>
    public struct Padding
    {
        public Padding(int all) : this(all, all, all, all) { }
        public Padding(int left, int right, int top, int bottom) { Left = left; Right = right; Top = top; Bottom = bottom; }
        public int Left { get; set; }
        public int Right { get; set; }
        public int Top { get; set; }
        public int Bottom { get; set; }
    }
}

namespace DevExpress.XtraLayout
{
    public enum SizeConstraintsType { Default = 0, SupportHorzAlignment, Custom }

    public enum TextAlignModeItem { UseParentOptions = 0, AutoSize, CustomSize, AlignInGroups, AlignInGroupsRecursive, AlignInLayoutControl }
    public enum TextAlignModeGroup { UseParentOptions = 0, AutoSize, CustomSize, AlignLocal, AlignWithChildren }

    public class OptionsItemText
    {
        public int TextToControlDistance { get; set; } = 5;
        public TextAlignModeGroup TextAlignMode { get; set; }
    }

    public class OptionsFocus
    {
        public bool EnableAutoTabOrder { get; set; } = true;
        /// <summary>Whether Tab stops on a tabbed group's headers (the headers here are labels, which take no focus).</summary>
        public bool AllowFocusTabbedGroups { get; set; } = true;
    }

    public class LayoutOptionsView
    {
        public bool UseDefaultDragAndDropRendering { get; set; } = true;
    }

    public class OptionsCustomizationForm
    {
        public Rectangle DesignTimeCustomizationFormPositionAndSize { get; set; }
    }

    /// <summary>An item of a layout: where it stands in its group, its caption and how that is shown.</summary>
    public class BaseLayoutItem : Component, ISupportInitialize
    {
        bool enabled = true, visible = true;
        internal LayoutControlGroup Parent;
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() => Owner?.UpdateLayout();
        public string Name { get; set; } = "";
        public string Text { get; set; } = "";
        public bool TextVisible { get; set; } = true;
        public Size TextSize { get; set; }
        public Locations TextLocation { get; set; }
        public Point Location { get; set; }
        public Size Size { get; set; }
        public Size MinSize { get; set; }
        public Size MaxSize { get; set; }
        public SizeConstraintsType SizeConstraintsType { get; set; }
        public bool AllowHotTrack { get; set; } = true;
        public string CustomizationFormText { get; set; } = "";
        public DevExpress.XtraLayout.Utils.Padding Padding { get; set; } = new DevExpress.XtraLayout.Utils.Padding(2);
        public object Tag { get; set; }
        public bool Enabled { get => enabled && (Parent == null || Parent.Enabled); set { enabled = value; Owner?.UpdateLayout(); } }
        public bool Visible { get => visible && (Parent == null || Parent.Visible); set { visible = value; Owner?.UpdateLayout(); } }
        /// <summary>Whether the item is shown (Always) or hidden (Never); OnlyInCustomization counts as hidden.</summary>
        public DevExpress.XtraLayout.Utils.LayoutVisibility Visibility
        {
            get => visible ? DevExpress.XtraLayout.Utils.LayoutVisibility.Always : DevExpress.XtraLayout.Utils.LayoutVisibility.Never;
            set => Visible = value == DevExpress.XtraLayout.Utils.LayoutVisibility.Always || value == DevExpress.XtraLayout.Utils.LayoutVisibility.OnlyInRuntime;
        }
        public AppearanceObject AppearanceItemCaption { get; } = new AppearanceObject();
        internal virtual LayoutControl Owner => Parent?.Owner;
        /// <summary>How the caption's width is found: CustomSize takes TextSize, AutoSize measures the text.</summary>
        public TextAlignModeItem TextAlignMode { get; set; }
        /// <summary>Pixels between the caption and the control (-1: the group's setting).</summary>
        public int TextToControlDistance { get; set; } = -1;
    }

    /// <summary>An item that holds a control.</summary>
    public class LayoutControlItem : LayoutItem
    {
        Control control;
        /// <summary>The control the item places; a control set in code joins the layout control.</summary>
        public Control Control { get => control; set { control = value; Owner?.UpdateLayout(); } }
        public ContentAlignment ControlAlignment { get; set; } = ContentAlignment.MiddleLeft;
        public bool TrimClientAreaToControl { get; set; } = true;
        public bool FillControlToClientArea { get; set; } = true;
        /// <summary>Puts this item where the other item stands and the other one next to it (after it
        /// for Before, before it for After), in the row or column the two share.</summary>
        public void Move(BaseLayoutItem target, DevExpress.XtraLayout.Utils.InsertType insertType)
        {
            if (target == null || target == this) return;
            bool horizontal = target.Location.Y == Location.Y;
            var first = insertType == DevExpress.XtraLayout.Utils.InsertType.Before ? (BaseLayoutItem)this : target;
            var second = first == this ? target : (BaseLayoutItem)this;
            var start = new Point(Math.Min(Location.X, target.Location.X), Math.Min(Location.Y, target.Location.Y));
            first.Location = start;
            second.Location = horizontal ? new Point(start.X + first.Size.Width, start.Y) : new Point(start.X, start.Y + first.Size.Height);
            Owner?.UpdateLayout();
        }
    }

    /// <summary>An item that holds nothing: space between others.</summary>
    public class EmptySpaceItem : BaseLayoutItem
    {
        public EmptySpaceItem() { TextVisible = false; }
    }

    public class LayoutGroupItemCollection : IEnumerable<BaseLayoutItem>, IEnumerable
    {
        readonly LayoutControlGroup owner;
        readonly List<BaseLayoutItem> list = new List<BaseLayoutItem>();
        internal LayoutGroupItemCollection(LayoutControlGroup owner) { this.owner = owner; }
        public int Count => list.Count;
        public BaseLayoutItem this[int index] => list[index];
        public void Add(BaseLayoutItem item) { item.Parent = owner; list.Add(item); owner.Owner?.UpdateLayout(); }
        public void AddRange(BaseLayoutItem[] items) { foreach (var i in items) Add(i); }
        public void Remove(BaseLayoutItem item) { if (list.Remove(item)) { item.Parent = null; owner.Owner?.UpdateLayout(); } }
        public IEnumerator<BaseLayoutItem> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    /// <summary>A group of items; with its borders shown it has a framed caption, else only indents (when enabled).</summary>
    public class LayoutControlGroup : BaseLayoutItem
    {
        internal LayoutControl Root;
        public LayoutControlGroup() { Items = new LayoutGroupItemCollection(this); }
        public LayoutGroupItemCollection Items { get; }
        public bool GroupBordersVisible { get; set; } = true;
        public DevExpress.XtraLayout.Utils.Padding Spacing { get; set; }
        public DefaultBoolean EnableIndentsWithoutBorders { get; set; }
        public OptionsItemText OptionsItemText { get; } = new OptionsItemText();
        /// <summary>Adds a new control item under the group's lowest item, as wide as the group's widest item.</summary>
        public LayoutControlItem AddItem()
        {
            int bottom = 0, width = Size.Width > 0 ? Size.Width - Indents.Horizontal : 0;
            foreach (var i in Items) { bottom = Math.Max(bottom, i.Location.Y + i.Size.Height); width = Math.Max(width, i.Location.X + i.Size.Width); }
            var item = new LayoutControlItem { Location = new Point(0, bottom), Size = new Size(Math.Max(width, 50), 24) };
            Items.Add(item);
            return item;
        }
        internal TabbedControlGroup Tabbed;
        internal override LayoutControl Owner => Root ?? Parent?.Owner ?? Tabbed?.Owner;
        /// <summary>The indents around the group's items: left, top, right, bottom.</summary>
        internal System.Windows.Forms.Padding Indents => GroupBordersVisible ? new System.Windows.Forms.Padding(12, 30, 12, 12)
            : EnableIndentsWithoutBorders == DefaultBoolean.True ? new System.Windows.Forms.Padding(10) : System.Windows.Forms.Padding.Empty;
    }

    /// <summary>A control that lays out the controls it holds through the items of its Root group.</summary>
    public class LayoutControl : Control, ISupportInitialize, DevExpress.XtraEditors.IStyleController
    {
        LayoutControlGroup root;
        int initCount;
        readonly List<Label> captions = new List<Label>();
        readonly List<Tuple<Rectangle, string>> frames = new List<Tuple<Rectangle, string>>();
        public LayoutControl() { SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true); }
        public OptionsCustomizationForm OptionsCustomizationForm { get; } = new OptionsCustomizationForm();
        /// <summary>Whether the user may rearrange the items (this layout is fixed as designed).</summary>
        public bool AllowCustomization { get; set; } = true;
        public bool AllowCustomizationMenu { get; set; } = true;
        public OptionsFocus OptionsFocus { get; } = new OptionsFocus();
        /// <summary>Whether the layout scrolls (kept as set: the items are placed in the control's area).</summary>
        public bool AutoScroll { get; set; }
        public LayoutFocusHelper FocusHelper => new LayoutFocusHelper(this);
        public LayoutOptionsView OptionsView { get; } = new LayoutOptionsView();
        void ISupportInitialize.BeginInit() => initCount++;
        void ISupportInitialize.EndInit() { if (initCount > 0) initCount--; UpdateLayout(); }
        public LayoutControlGroup Root
        {
            get => root;
            set { if (root != null) root.Root = null; root = value; if (root != null) root.Root = this; UpdateLayout(); }
        }
        /// <summary>Places every item's control at its item's place and shows the items' captions.</summary>
        public void UpdateLayout()
        {
            if (initCount > 0 || root == null) return;
            foreach (var l in captions) { Controls.Remove(l); l.Dispose(); }
            captions.Clear(); frames.Clear();
            Place(root, Point.Empty);
            Invalidate();
        }
        void Place(LayoutControlGroup group, Point origin)
        {
            var ind = group.Indents;
            var inner = new Point(origin.X + group.Location.X + ind.Left, origin.Y + group.Location.Y + ind.Top);
            if (group.GroupBordersVisible && group != root)
                frames.Add(Tuple.Create(new Rectangle(new Point(origin.X + group.Location.X, origin.Y + group.Location.Y), group.Size), group.Text));
            foreach (var item in group.Items)
            {
                if (item is LayoutControlGroup g) { Place(g, inner); continue; }
                if (item is TabbedControlGroup tg) { PlaceTabs(tg, inner); continue; }
                var r = new Rectangle(new Point(inner.X + item.Location.X, inner.Y + item.Location.Y), item.Size);
                var pad = item.Padding;
                r = new Rectangle(r.X + pad.Left, r.Y + pad.Top, Math.Max(0, r.Width - pad.Left - pad.Right), Math.Max(0, r.Height - pad.Top - pad.Bottom));
                int gap = item.TextToControlDistance >= 0 ? item.TextToControlDistance : group.OptionsItemText.TextToControlDistance;
                if (item.TextVisible && item.Text.Length > 0)
                {
                    var mode = item.TextAlignMode == TextAlignModeItem.UseParentOptions ? group.OptionsItemText.TextAlignMode : (TextAlignModeGroup)item.TextAlignMode;
                    var t = item.TextSize.IsEmpty || mode == TextAlignModeGroup.AutoSize ? TextRenderer.MeasureText(item.Text, Font) : item.TextSize;
                    var cap = new Label { Text = item.Text, AutoSize = false, BackColor = Color.Transparent, Enabled = item.Enabled, Visible = item.Visible };
                    if (item.AppearanceItemCaption.Options.UseFont) cap.Font = item.AppearanceItemCaption.Font;
                    if (item.TextLocation == Locations.Top) { cap.Bounds = new Rectangle(r.X, r.Y, r.Width, t.Height); r.Y += t.Height + gap; r.Height -= t.Height + gap; }
                    else { cap.Bounds = new Rectangle(r.X, r.Y, t.Width, Math.Max(t.Height, r.Height)); r.X += t.Width + gap; r.Width -= t.Width + gap; }
                    if (item is SimpleLabelItem sli) cap.Click += (s, e) => sli.RaiseClick();
                    captions.Add(cap); Controls.Add(cap);
                }
                if (item is LayoutControlItem li && li.Control != null)
                {
                    if (li.Control.Parent != this) Controls.Add(li.Control);
                    if (!li.FillControlToClientArea) r = Align(r, li.Control.Size, li.ControlAlignment);
                    li.Control.Bounds = r;
                    li.Control.Enabled = item.Enabled;
                    li.Control.Visible = item.Visible;
                }
            }
        }
        /// <summary>A tabbed group: a header label per page (a click selects it), then the selected page's items; the
        /// other pages' controls are hidden.</summary>
        void PlaceTabs(TabbedControlGroup tg, Point inner)
        {
            var area = new Rectangle(new Point(inner.X + tg.Location.X, inner.Y + tg.Location.Y), tg.Size);
            int x = area.X, header = tg.ShowTabHeader == DefaultBoolean.False ? 0 : 26;
            foreach (var page in tg.TabPages)
            {
                if (!page.Visible) continue;
                if (header > 0)
                {
                    var look = page == tg.SelectedTabPage ? tg.AppearanceTabPage.HeaderActive : tg.AppearanceTabPage.Header;
                    var cap = new Label { Text = page.Text, AutoSize = true, Location = new Point(x, area.Y + 4), BorderStyle = page == tg.SelectedTabPage ? BorderStyle.FixedSingle : BorderStyle.None };
                    if (look.Options.UseFont) cap.Font = look.Font;
                    var p = page; cap.Click += (s, e) => tg.SelectedTabPage = p;
                    captions.Add(cap); Controls.Add(cap);
                    x += cap.PreferredWidth + 8;
                }
                if (page == tg.SelectedTabPage) Place(page, new Point(area.X - page.Location.X, area.Y + header - page.Location.Y));
                else HideControls(page);
            }
        }
        static void HideControls(LayoutControlGroup group)
        {
            foreach (var item in group.Items)
                if (item is LayoutControlGroup g) HideControls(g);
                else if (item is TabbedControlGroup tg) foreach (var p in tg.TabPages) HideControls(p);
                else if (item is LayoutControlItem li && li.Control != null) li.Control.Visible = false;
        }
        /// <summary>A control of its own size placed in the item's area by the item's ControlAlignment.</summary>
        static Rectangle Align(Rectangle area, Size size, ContentAlignment a)
        {
            int w = Math.Min(size.Width, area.Width), h = Math.Min(size.Height, area.Height);
            int x = a == ContentAlignment.TopCenter || a == ContentAlignment.MiddleCenter || a == ContentAlignment.BottomCenter ? area.X + (area.Width - w) / 2
                : a == ContentAlignment.TopRight || a == ContentAlignment.MiddleRight || a == ContentAlignment.BottomRight ? area.Right - w : area.X;
            int y = a == ContentAlignment.MiddleLeft || a == ContentAlignment.MiddleCenter || a == ContentAlignment.MiddleRight ? area.Y + (area.Height - h) / 2
                : a == ContentAlignment.BottomLeft || a == ContentAlignment.BottomCenter || a == ContentAlignment.BottomRight ? area.Bottom - h : area.Y;
            return new Rectangle(x, y, w, h);
        }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (var f in frames)
            {
                var r = f.Item1; r.Width -= 1; r.Height -= 1;
                e.Graphics.DrawRectangle(SystemPens.ControlDark, r);
                TextRenderer.DrawText(e.Graphics, f.Item2, Font, new Rectangle(r.X + 6, r.Y + 6, r.Width - 12, 18), ForeColor, TextFormatFlags.Left);
            }
        }
    }
}
