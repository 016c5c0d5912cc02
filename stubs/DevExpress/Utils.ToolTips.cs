// Stand-in for the DevExpress WinForms suite: the parts of DevExpress.Utils that say what a tooltip
// controller shows (the active object's info, super tooltip setup) and DevExpress.Utils.Win. Only the members
// the project's files call.
using System;
using System.Drawing;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    /// <summary>Mouse arguments that a handler may mark as handled.</summary>
    public class DXMouseEventArgs : MouseEventArgs
    {
        public DXMouseEventArgs(MouseButtons buttons, int clicks, int x, int y, int delta) : base(buttons, clicks, x, y, delta) { }
        public bool Handled { get; set; }
        public static DXMouseEventArgs GetMouseArgs(EventArgs e) => e as DXMouseEventArgs ?? (e is MouseEventArgs m ? new DXMouseEventArgs(m.Button, m.Clicks, m.X, m.Y, m.Delta) : new DXMouseEventArgs(MouseButtons.None, 0, 0, 0, 0));
        public static DXMouseEventArgs GetMouseArgs(Control control, EventArgs e) => GetMouseArgs(e);
    }

    public enum ToolTipType { Default = 0, Standard, SuperTip, Flyout }

    /// <summary>What a tooltip shows for an object: a text or a super tooltip.</summary>
    public class ToolTipControlInfo
    {
        public ToolTipControlInfo() { }
        public ToolTipControlInfo(object obj, string text) { Object = obj; Text = text ?? ""; }
        public ToolTipControlInfo(object obj, string text, string title) : this(obj, text) { Title = title; }
        public object Object { get; set; }
        public string Text { get; set; } = "";
        public string Title { get; set; }
        public SuperToolTip SuperTip { get; set; }
        public ToolTipType ToolTipType { get; set; }
    }

    public class ToolTipControllerGetActiveObjectInfoEventArgs : EventArgs
    {
        public ToolTipControllerGetActiveObjectInfoEventArgs(Control control, Point position) { SelectedControl = control; ControlMousePosition = position; }
        public Control SelectedControl { get; }
        public Point ControlMousePosition { get; }
        public ToolTipControlInfo Info { get; set; }
    }
    public delegate void ToolTipControllerGetActiveObjectInfoEventHandler(object sender, ToolTipControllerGetActiveObjectInfoEventArgs e);

    public class ToolTipSetupItem
    {
        public string Text { get; set; } = "";
        public Image Image { get; set; }
    }

    /// <summary>Title, contents and footer that SuperToolTip.Setup turns into the tooltip's items.</summary>
    public class SuperToolTipSetupArgs
    {
        public SuperToolTipSetupArgs() { }
        public SuperToolTipSetupArgs(SuperToolTip tip) { }
        public ToolTipSetupItem Title { get; } = new ToolTipSetupItem();
        public ToolTipSetupItem Contents { get; } = new ToolTipSetupItem();
        public ToolTipSetupItem Footer { get; } = new ToolTipSetupItem();
        public DefaultBoolean AllowHtmlText { get; set; }
        public bool ShowFooterSeparator { get; set; }
        /// <summary>The text of HTML-formatted tooltip text: tags out, &lt;br&gt; as a line break, &amp;nbsp; as a space.</summary>
        internal static string StripTags(string html) =>
            Regex.Replace(Regex.Replace(html, "<br\\s*/?>", Environment.NewLine, RegexOptions.IgnoreCase), "<[^>]*>", "").Replace("&nbsp;", " ");
    }
}

namespace DevExpress.Utils.Win
{
    public enum PopupToolWindowAnchor { TopLeft = 0, TopRight, Left, Right, Top, Bottom, Center, Manual }
    public enum PopupToolWindowAnimation { Fade = 0, Slide }

    /// <summary>The window a tooltip controller shows its hint in; Visible while a hint is shown.</summary>
    public class ToolTipControllerBaseWindow
    {
        internal string ShownText { get; set; }
        public bool IsDisposed { get; private set; }
        public bool Visible => ShownText != null;
        public void Dispose() => IsDisposed = true;
    }
}
