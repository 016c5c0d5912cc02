// Stand-in for the DevExpress WinForms suite: DevExpress.Utils (appearance, formats, image collections).
// Only the members the project's files call, built on WinForms.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>When a grid cell's editor opens: on mouse down, mouse up, a click ...</summary>
    public enum EditorShowMode { Default = 0, MouseDown, MouseUp, Click, MouseDownFocused }
    /// <summary>The URI of one of the suite's named images (such as "Show"), set on a bar item's ImageUri.</summary>
    public class DxImageUri : DevExpress.XtraBars.ImageUri { public DxImageUri(string uri) : base(uri) { } }
    public enum DefaultBoolean { True = 0, False = 1, Default = 2 }
    public enum HorzAlignment { Default = 0, Near = 1, Center = 2, Far = 3 }
    public enum VertAlignment { Default = 0, Top = 1, Center = 2, Bottom = 3 }
    public enum WordWrap { Default = 0, Wrap = 1, NoWrap = 2 }
    public enum Trimming { Default = 0, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum FormatType { None = 0, Numeric = 1, DateTime = 2, Custom = 3 }
    /// <summary>Where a group's header buttons stand beside its caption.</summary>
    public enum GroupElementLocation { Default = 0, BeforeText, AfterText }

    /// <summary>Text layout options of an appearance.</summary>
    public class TextOptions
    {
        readonly AppearanceObject owner;
        HorzAlignment h; VertAlignment v; WordWrap w; Trimming t;
        public TextOptions() { }
        internal TextOptions(AppearanceObject owner) { this.owner = owner; }
        public HorzAlignment HAlignment { get => h; set { h = value; owner?.RaiseChanged(); } }
        public VertAlignment VAlignment { get => v; set { v = value; owner?.RaiseChanged(); } }
        public WordWrap WordWrap { get => w; set { w = value; owner?.RaiseChanged(); } }
        public Trimming Trimming { get => t; set { t = value; owner?.RaiseChanged(); } }

        /// <summary>The WinForms content alignment these options stand for.</summary>
        public ContentAlignment ToContentAlignment()
        {
            int col = h == HorzAlignment.Center ? 1 : h == HorzAlignment.Far ? 2 : 0;
            int row = v == VertAlignment.Top ? 0 : v == VertAlignment.Bottom ? 2 : 1;
            return (ContentAlignment)(1 << (row * 4 + col));
        }
        public HorizontalAlignment ToHorizontalAlignment() =>
            h == HorzAlignment.Center ? HorizontalAlignment.Center : h == HorzAlignment.Far ? HorizontalAlignment.Right : HorizontalAlignment.Left;
        public StringFormat GetStringFormat()
        {
            var sf = new StringFormat();
            sf.Alignment = h == HorzAlignment.Center ? StringAlignment.Center : h == HorzAlignment.Far ? StringAlignment.Far : StringAlignment.Near;
            sf.LineAlignment = v == VertAlignment.Top ? StringAlignment.Near : v == VertAlignment.Bottom ? StringAlignment.Far : StringAlignment.Center;
            // Trimming is not applied to the string format here, while the DevExpress TextOptions
            // also sets the format's trimming from it.
            if (w != WordWrap.Wrap) sf.FormatFlags |= StringFormatFlags.NoWrap;
            return sf;
        }
    }

    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseBackColor { get; set; }
        public bool UseBorderColor { get; set; }
        public bool UseTextOptions { get; set; }
        public bool UseImage { get; set; }
    }

    /// <summary>Colours, font and text options of a control or an element of it.</summary>
    public class AppearanceObject : IDisposable
    {
        Font font; Color fore = Color.Empty, back = Color.Empty, back2 = Color.Empty, border = Color.Empty;
        public AppearanceObject() { TextOptions = new TextOptions(this); Options = new AppearanceOptions(); }
        public event EventHandler Changed;
        internal void RaiseChanged() => Changed?.Invoke(this, EventArgs.Empty);
        public TextOptions TextOptions { get; }
        public AppearanceOptions Options { get; }
        public Font Font { get => font ?? Control.DefaultFont; set { font = value; Options.UseFont = value != null; RaiseChanged(); } }
        public Color ForeColor { get => fore; set { fore = value; Options.UseForeColor = !value.IsEmpty; RaiseChanged(); } }
        public Color BackColor { get => back; set { back = value; Options.UseBackColor = !value.IsEmpty; RaiseChanged(); } }
        public Color BackColor2 { get => back2; set { back2 = value; RaiseChanged(); } }
        public Color BorderColor { get => border; set { border = value; Options.UseBorderColor = !value.IsEmpty; RaiseChanged(); } }
        public System.Drawing.Drawing2D.LinearGradientMode GradientMode { get; set; }
        public Image Image { get; set; }
        /// <summary>Where the appearance's Image stands in the painted area.</summary>
        public ContentAlignment ImageAlign { get; set; } = ContentAlignment.MiddleCenter;
        public void Assign(AppearanceObject source)
        {
            if (source == null) return;
            // Options, Trimming, Image and GradientMode are not copied here, unlike DevExpress,
            // whose Assign copies the whole appearance, including its Use flags.
            font = source.font; fore = source.fore; back = source.back; back2 = source.back2; border = source.border;
            TextOptions.HAlignment = source.TextOptions.HAlignment; TextOptions.VAlignment = source.TextOptions.VAlignment;
            TextOptions.WordWrap = source.TextOptions.WordWrap;
            RaiseChanged();
        }
        /// <summary>
        /// Options and TextOptions keep their values here, while the DevExpress Reset returns every
        /// setting of the appearance to its default.
        /// </summary>
        public void Reset() { font = null; fore = back = back2 = border = Color.Empty; RaiseChanged(); }
        public Brush GetForeBrush(Drawing.GraphicsCache cache) => new SolidBrush(fore.IsEmpty ? SystemColors.ControlText : fore);
        public Brush GetBackBrush(Drawing.GraphicsCache cache) => new SolidBrush(back.IsEmpty ? SystemColors.Window : back);
        public void FillRectangle(Drawing.GraphicsCache cache, Rectangle bounds)
        {
            using (var b = GetBackBrush(cache)) cache.Graphics.FillRectangle(b, bounds);
        }
        public void DrawString(Drawing.GraphicsCache cache, string text, Rectangle bounds)
        {
            using (var b = GetForeBrush(cache)) using (var sf = TextOptions.GetStringFormat())
                cache.Graphics.DrawString(text, Font, b, bounds, sf);
        }
        public void Dispose() { }
    }

    public class SerializableAppearanceObject : AppearanceObject { }

    /// <summary>A format applied to a value for display.</summary>
    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public IFormatProvider Format { get; set; }
        public string GetDisplayText(object val)
        {
            if (val == null || val is DBNull) return "";
            if (!string.IsNullOrEmpty(FormatString) && val is IFormattable f)
            {
                if (FormatString.Contains("{")) return string.Format(Format ?? CultureInfo.CurrentCulture, FormatString, val);
                return f.ToString(FormatString, Format ?? CultureInfo.CurrentCulture);
            }
            return Convert.ToString(val, CultureInfo.CurrentCulture);
        }
    }

    /// <summary>Serialized images of an ImageCollection, as read from a .resx: a byte array of images, each
    /// written as a 4-byte length and its PNG bytes (empty: no images), or a serialized WinForms
    /// ImageListStreamer. Bytes that hold no image in either form give no images.</summary>
    [Serializable, TypeConverter(typeof(ImageCollectionStreamerConverter))]
    public class ImageCollectionStreamer
    {
        public List<Image> Images { get; } = new List<Image>();
        static readonly byte[] SerializedHeader = { 0, 1, 0, 0, 0, 0xFF, 0xFF, 0xFF, 0xFF };
        public static ImageCollectionStreamer FromBytes(byte[] data)
        {
            var s = new ImageCollectionStreamer();
            int pos = 0;
            try
            {
                if (data != null && data.Length > SerializedHeader.Length && StartsWithHeader(data))
                {
                    using (var ms = new System.IO.MemoryStream(data)) using (var list = new ImageList())
                        if (new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(ms) is ImageListStreamer streamer)
                        {
                            list.ImageStream = streamer;
                            foreach (Image img in list.Images) s.Images.Add(new Bitmap(img));
                        }
                    return s;
                }
                while (data != null && pos + 4 <= data.Length)
                {
                    int len = BitConverter.ToInt32(data, pos); pos += 4;
                    if (len <= 0 || pos + len > data.Length) break;
                    using (var ms = new System.IO.MemoryStream(data, pos, len)) using (var img = Image.FromStream(ms)) s.Images.Add(new Bitmap(img));
                    pos += len;
                }
            }
            catch (Exception e) when (e is ArgumentException || e is System.Runtime.Serialization.SerializationException) { }
            return s;
        }
        static bool StartsWithHeader(byte[] data) { for (int i = 0; i < SerializedHeader.Length; i++) if (data[i] != SerializedHeader[i]) return false; return true; }
    }

    public class ImageCollectionStreamerConverter : TypeConverter
    {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType) => sourceType == typeof(byte[]) || base.CanConvertFrom(context, sourceType);
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value) =>
            value is byte[] b ? ImageCollectionStreamer.FromBytes(b) : base.ConvertFrom(context, culture, value);
    }

    /// <summary>A list of images with optional keys.</summary>
    public class ImageCollection : Component, ISupportInitialize
    {
        public ImageCollection() { Images = new Images(); }
        public ImageCollection(IContainer container) : this() { container?.Add(this); }
        public Images Images { get; }
        public Size ImageSize { get; set; } = new Size(16, 16);
        /// <summary>
        /// Stored only. The images keep their pixels here, while DevExpress makes this colour
        /// transparent in the collection's images.
        /// </summary>
        public Color TransparentColor { get; set; }
        public ImageCollectionStreamer ImageStream
        {
            get { var s = new ImageCollectionStreamer(); s.Images.AddRange(Images.InnerList); return s; }
            set { Images.Clear(); if (value != null) foreach (var i in value.Images) Images.Add(i); }
        }
        public void AddImage(Image image) => Images.Add(image);
        public void AddImage(Image image, string name) => Images.Add(image, name);
        /// <summary>Puts an image of the suite's library at index under the given key.</summary>
        public void InsertGalleryImage(string key, string uri, Image image, int index) => Images.Insert(index, image, key);
        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>Serialized images of a DPIAwareImageCollection, in the same form as ImageCollectionStreamer.</summary>
    [Serializable, TypeConverter(typeof(DPIAwareImageCollectionStreamerConverter))]
    public class DPIAwareImageCollectionStreamer : ImageCollectionStreamer { }

    public class DPIAwareImageCollectionStreamerConverter : TypeConverter
    {
        public override bool CanConvertFrom(ITypeDescriptorContext context, Type sourceType) => sourceType == typeof(byte[]) || base.CanConvertFrom(context, sourceType);
        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            if (!(value is byte[] b)) return base.ConvertFrom(context, culture, value);
            var s = new DPIAwareImageCollectionStreamer();
            s.Images.AddRange(ImageCollectionStreamer.FromBytes(b).Images);
            return s;
        }
    }

    /// <summary>An image collection whose images are kept for each screen scale; here one list.</summary>
    public class DPIAwareImageCollection : Component, ISupportInitialize
    {
        public DPIAwareImageCollection() { }
        public DPIAwareImageCollection(IContainer container) : this() { container?.Add(this); }
        public Images Images { get; } = new Images();
        public DPIAwareImageCollectionStreamer Stream
        {
            get { var s = new DPIAwareImageCollectionStreamer(); s.Images.AddRange(Images.InnerList); return s; }
            set { Images.Clear(); if (value != null) foreach (var i in value.Images) Images.Add(i); }
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class Images : System.Collections.IEnumerable
    {
        internal readonly List<Image> InnerList = new List<Image>();
        readonly List<string> keys = new List<string>();
        public int Count => InnerList.Count;
        public Image this[int index] { get => index >= 0 && index < InnerList.Count ? InnerList[index] : null; }
        public Image this[string key] { get { int i = keys.IndexOf(key); return i >= 0 ? InnerList[i] : null; } }
        public int Add(Image image) { InnerList.Add(image); keys.Add(""); return InnerList.Count - 1; }
        public int Add(Image image, string key) { InnerList.Add(image); keys.Add(key ?? ""); return InnerList.Count - 1; }
        public void Insert(int index, Image image, string key)
        {
            index = Math.Max(0, Math.Min(index, InnerList.Count));
            InnerList.Insert(index, image); keys.Insert(index, key ?? "");
        }
        public void SetKeyName(int index, string name)
        {
            while (keys.Count <= index) { keys.Add(""); InnerList.Add(null); }
            keys[index] = name;
        }
        public string[] Keys => keys.ToArray();
        public void Clear() { InnerList.Clear(); keys.Clear(); }
        public System.Collections.IEnumerator GetEnumerator() => InnerList.GetEnumerator();
    }

    /// <summary>A keyboard shortcut.</summary>
    public class KeyShortcut
    {
        public static readonly KeyShortcut Empty = new KeyShortcut(Keys.None);
        public KeyShortcut(Keys key) { Key = key; }
        public Keys Key { get; }
        public bool IsExist => Key != Keys.None;
        public override string ToString() => IsExist ? new KeysConverter().ConvertToString(Key) : "";
    }

    public enum ToolTipAnchor { Default = 0, Object, Cursor }

    /// <summary>A tooltip made of title and text items; shown as plain text.</summary>
    public class SuperToolTip
    {
        public List<object> Items { get; } = new List<object>();
        public DefaultBoolean AllowHtmlText { get; set; }
        /// <summary>Fills the tooltip from the setup's title, contents and footer.</summary>
        public void Setup(SuperToolTipSetupArgs args)
        {
            Items.Clear();
            foreach (var part in new[] { args.Title.Text, args.Contents.Text, args.Footer.Text })
                if (!string.IsNullOrEmpty(part)) Items.Add(args.AllowHtmlText == DefaultBoolean.True ? SuperToolTipSetupArgs.StripTags(part) : part);
        }
        public override string ToString() => string.Join(Environment.NewLine, Items);
    }

    public class HyperlinkClickEventArgs : EventArgs
    {
        public string Link { get; set; }
        public string Text { get; set; }
        public MouseEventArgs MouseArgs { get; set; }
    }
    public delegate void HyperlinkClickEventHandler(object sender, HyperlinkClickEventArgs e);

    /// <summary>Tooltips shown for controls; built on the WinForms ToolTip.</summary>
    public enum ToolTipIconType { None = 0, Application, Asterisk, Error, Exclamation, Hand, Information, Question, Warning, WindLogo }

    public class ToolTipController : Component
    {
        readonly ToolTip tip = new ToolTip();
        public ToolTipController() { }
        public ToolTipController(IContainer container) : this() { container?.Add(this); }
        public int InitialDelay { get => tip.InitialDelay; set => tip.InitialDelay = value; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceTitle { get; } = new AppearanceObject();
        public bool KeepWhileHovered { get; set; }
        /// <summary>
        /// KeepWhileHovered, ToolTipType, Appearance and AppearanceTitle are only stored. The
        /// WinForms ToolTip here paints in its own style, while DevExpress applies these
        /// appearances and tooltip types.
        /// </summary>
        public ToolTipType ToolTipType { get; set; }
        /// <summary>Raised while the mouse moves over a control that uses this controller; the handler names what to show.</summary>
        public event ToolTipControllerGetActiveObjectInfoEventHandler GetActiveObjectInfo;
        Win.ToolTipControllerBaseWindow toolWindow;
        object shownFor;
        /// <summary>Asks GetActiveObjectInfo what to show for the mouse over the control, and shows it.</summary>
        internal void Attach(Control control, Control source = null)
        {
            var src = source ?? control;
            src.MouseMove += (s, e) =>
            {
                if (GetActiveObjectInfo == null) return;
                var a = new ToolTipControllerGetActiveObjectInfoEventArgs(control, control.PointToClient(src.PointToScreen(e.Location)));
                GetActiveObjectInfo(this, a);
                if (a.Info == null) { if (shownFor != null) { tip.Hide(src); shownFor = null; } return; }
                if (Equals(a.Info.Object, shownFor)) return;
                shownFor = a.Info.Object;
                var text = a.Info.SuperTip != null ? a.Info.SuperTip.ToString() : a.Info.Text;
                tip.Show(text, src, e.Location.X + 12, e.Location.Y + 12, AutoPopDelay);
                if (toolWindow == null || toolWindow.IsDisposed) toolWindow = new Win.ToolTipControllerBaseWindow();
                toolWindow.ShownText = text;
            };
            src.MouseLeave += (s, e) => { tip.Hide(src); shownFor = null; if (toolWindow != null) toolWindow.ShownText = null; };
        }
        public int AutoPopDelay { get => tip.AutoPopDelay; set => tip.AutoPopDelay = value; }
        public void SetToolTip(Control control, string text) => tip.SetToolTip(control, text);
        readonly Dictionary<Control, string> titles = new Dictionary<Control, string>();
        readonly Dictionary<Control, ToolTipIconType> icons = new Dictionary<Control, ToolTipIconType>();
        bool popupHooked;
        /// <summary>The bold title shown above the control's hint.</summary>
        public void SetTitle(Control control, string title) { titles[control] = title ?? ""; HookPopup(); }
        public void SetToolTipIconType(Control control, ToolTipIconType type) { icons[control] = type; HookPopup(); }
        /// <summary>
        /// Stored only. Tags in a hint's text show as written here, while DevExpress renders the
        /// HTML formatting when this is true.
        /// </summary>
        public bool AllowHtmlText { get; set; }
        void HookPopup()
        {
            if (popupHooked) return;
            popupHooked = true;
            tip.Popup += (s, e) =>
            {
                var c = e.AssociatedControl;
                tip.ToolTipTitle = c != null && titles.TryGetValue(c, out var t) ? t : "";
                var icon = c != null && icons.TryGetValue(c, out var i) ? i : ToolTipIconType.None;
                // The WinForms ToolTip has only error, warning and information icons, so Hand,
                // Question, Application and WindLogo show no icon here, while DevExpress shows
                // each of these types.
                tip.ToolTipIcon = icon == ToolTipIconType.Error ? ToolTipIcon.Error : icon == ToolTipIconType.Warning || icon == ToolTipIconType.Exclamation ? ToolTipIcon.Warning
                    : icon == ToolTipIconType.Information || icon == ToolTipIconType.Asterisk ? ToolTipIcon.Info : ToolTipIcon.None;
            };
        }
        public string GetToolTip(Control control) => tip.GetToolTip(control);
        /// <summary>
        /// Nothing is shown when the application has no active form. The DevExpress controller
        /// shows the hint at the screen point in its own window.
        /// </summary>
        public void ShowHint(string text, Point location) { var f = Form.ActiveForm; if (f != null) tip.Show(text, f, f.PointToClient(location)); }
        public void HideHint() { var f = Form.ActiveForm; if (f != null) tip.Hide(f); }
    }
}

namespace DevExpress.Utils.Drawing
{
    /// <summary>Wraps a Graphics for the painting code.</summary>
    public class GraphicsCache : IDisposable
    {
        public GraphicsCache(Graphics g) { Graphics = g; }
        public GraphicsCache(PaintEventArgs e) { Graphics = e.Graphics; }
        public Graphics Graphics { get; }
        /// <summary>
        /// Each call gives a new brush that this cache never disposes. The DevExpress GraphicsCache
        /// keeps the brushes and pens it hands out and frees them itself.
        /// </summary>
        public Brush GetSolidBrush(Color c) => new SolidBrush(c);
        public Pen GetPen(Color c) => new Pen(c);
        public Pen GetPen(Color c, int width) => new Pen(c, width);
        public void FillRectangle(Brush b, Rectangle r) => Graphics.FillRectangle(b, r);
        public void FillRectangle(Color c, Rectangle r) { using (var b = new SolidBrush(c)) Graphics.FillRectangle(b, r); }
        public void DrawRectangle(Pen p, Rectangle r) => Graphics.DrawRectangle(p, r);
        public void DrawString(string s, Font f, Brush b, Rectangle r, StringFormat sf) => Graphics.DrawString(s, f, b, r, sf);
        public void DrawImage(Image i, Rectangle r) => Graphics.DrawImage(i, r);
        /// <summary>Paints images of an image collection on this cache.</summary>
        public ObjectPainterHelper Paint { get; } = new ObjectPainterHelper();
        public void Dispose() { }
    }

    public class ObjectPainterHelper
    {
        /// <summary>Draws image number imageIndex of the collection into the bounds.</summary>
        public void DrawImage(GraphicsCache cache, ImageCollection images, int imageIndex, Rectangle bounds, bool enabled)
        {
            var img = images?.Images[imageIndex];
            if (img == null) return;
            if (enabled) cache.Graphics.DrawImage(img, bounds);
            else System.Windows.Forms.ControlPaint.DrawImageDisabled(cache.Graphics, img, bounds.X, bounds.Y, Color.Transparent);
        }
    }

    public enum ObjectState { Normal = 0, Hot = 1, Pressed = 2, Disabled = 4, Selected = 8 }

    /// <summary>Bounds and graphics handed to a painter.</summary>
    public class ObjectInfoArgs
    {
        public ObjectInfoArgs() { }
        public ObjectInfoArgs(GraphicsCache cache) { Cache = cache; }
        public GraphicsCache Cache { get; set; }
        public Graphics Graphics => Cache?.Graphics;
        public Rectangle Bounds { get; set; }
        public ObjectState State { get; set; }
    }

    /// <summary>Paints a framed object; converts between client and outer bounds by the border width.</summary>
    public class ObjectPainter
    {
        readonly int border;
        public ObjectPainter() : this(1) { }
        public ObjectPainter(int borderWidth) { border = borderWidth; }
        public Rectangle CalcBoundsByClientRectangle(ObjectInfoArgs e) => Rectangle.Inflate(e.Bounds, border, border);
    }
}

namespace DevExpress.Utils.Menu
{
    /// <summary>A menu item; shown through a WinForms ContextMenuStrip.</summary>
    public class DXMenuItem
    {
        public DXMenuItem() { }
        public DXMenuItem(string caption) { Caption = caption; }
        public DXMenuItem(string caption, EventHandler click) { Caption = caption; if (click != null) Click += click; }
        public DXMenuItem(string caption, EventHandler click, Image image) : this(caption, click) { Image = image; }
        public string Caption { get; set; }
        public Image Image { get; set; }
        public DXMenuItemImageOptions ImageOptions => imageOptions ?? (imageOptions = new DXMenuItemImageOptions(this));
        DXMenuItemImageOptions imageOptions;
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
        public bool BeginGroup { get; set; }
        public object Tag { get; set; }
        public KeyShortcut Shortcut { get; set; }
        public event EventHandler Click;
        public void PerformClick() => Click?.Invoke(this, EventArgs.Empty);
        internal virtual ToolStripItem ToToolStripItem()
        {
            // The Shortcut is not shown beside the caption here, while a DevExpress menu item
            // displays its shortcut text.
            var t = new ToolStripMenuItem(Caption, Image, (s, e) => PerformClick()) { Enabled = Enabled, Visible = Visible, Tag = this };
            return t;
        }
    }

    public class DXMenuItemImageOptions
    {
        readonly DXMenuItem item;
        internal DXMenuItemImageOptions(DXMenuItem item) { this.item = item; }
        public Image Image { get => item.Image; set => item.Image = value; }
    }

    public class DXMenuCheckItem : DXMenuItem
    {
        public DXMenuCheckItem() { }
        public DXMenuCheckItem(string caption) : base(caption) { }
        public DXMenuCheckItem(string caption, bool check) : base(caption) { Checked = check; }
        public bool Checked { get; set; }
        public event EventHandler CheckedChanged;
        internal override ToolStripItem ToToolStripItem()
        {
            // Visible is not carried over here, so a hidden check item still shows, unlike in
            // DevExpress.
            var t = new ToolStripMenuItem(Caption, Image) { Checked = Checked, Enabled = Enabled, Tag = this };
            t.Click += (s, e) => { Checked = !Checked; CheckedChanged?.Invoke(this, EventArgs.Empty); PerformClick(); };
            return t;
        }
    }

    public class DXMenuItemCollection : System.Collections.ObjectModel.Collection<DXMenuItem> { }

    public class DXSubMenuItem : DXMenuItem
    {
        public DXSubMenuItem() { }
        public DXSubMenuItem(string caption) : base(caption) { }
        public DXMenuItemCollection Items { get; } = new DXMenuItemCollection();
        internal override ToolStripItem ToToolStripItem()
        {
            var t = new ToolStripMenuItem(Caption, Image) { Enabled = Enabled, Tag = this };
            // BeginGroup adds no separator inside a submenu here, only in the top level of a
            // DXPopupMenu. In DevExpress, BeginGroup puts a separator before the item in any menu.
            foreach (var i in Items) t.DropDownItems.Add(i.ToToolStripItem());
            return t;
        }
    }

    public class DXPopupMenu : DXSubMenuItem
    {
        public DXPopupMenu() { }
        /// <summary>Shows the items as a context menu at a point of a control.</summary>
        public void ShowPopup(Control control, Point pos)
        {
            var menu = new ContextMenuStrip();
            foreach (var i in Items)
            {
                if (i.BeginGroup && menu.Items.Count > 0) menu.Items.Add(new ToolStripSeparator());
                menu.Items.Add(i.ToToolStripItem());
            }
            menu.Show(control, pos);
        }
    }
}
