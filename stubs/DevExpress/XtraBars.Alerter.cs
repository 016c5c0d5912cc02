// Stand-in for the DevExpress WinForms suite: DevExpress.XtraBars.Alerter (AlertControl, the component that
// shows pop-up alert windows). Only the members the project's files call. Each alert is a small borderless
// WinForms window stacked above the screen's bottom-right corner, with its caption, text and buttons; it
// closes itself after AutoFormDelay milliseconds.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Alerter
{
    /// <summary>
    /// AlertControl.Show wraps the caption and text in an AlertInfo and builds an AlertFormCore
    /// from it. BeforeFormShow handlers see that window before it is added to a list of open
    /// windows, which is then restacked from the chosen corner of the primary screen's working
    /// area. Each window places its visible buttons right to left and closes on a timer that pauses
    /// while the mouse is over it. It reports clicks and closing back through the owning control's
    /// events, and once closed it leaves the list and the others are restacked.
    /// </summary>
    public enum AlertFormShowingEffect { FadeIn = 0, SlideHorizontal, SlideVertical, MoveHorizontal, MoveVertical, None, Default }
    public enum AlertFormLocation { TopLeft = 0, TopRight, BottomLeft, BottomRight }

    /// <summary>What an alert shows; Tag carries the caller's object back to the event handlers.</summary>
    public class AlertInfo
    {
        public AlertInfo(string caption, string text) { Caption = caption ?? ""; Text = text ?? ""; }
        public AlertInfo(string caption, string text, Image image) : this(caption, text) { Image = image; }
        public string Caption { get; set; }
        public string Text { get; set; }
        public Image Image { get; set; }
        public object Tag { get; set; }
    }

    /// <summary>A button every alert window shows at its top right; Bounds is its place in the window.</summary>
    public class AlertButton
    {
        public AlertButton() { }
        public AlertButton(Image image) { Image = image; }
        public Image Image { get; set; }
        public string Hint { get; set; } = "";
        public string Name { get; set; } = "";
        public bool Visible { get; set; } = true;
        public Rectangle Bounds { get; internal set; }
    }

    public class AlertButtonCollection : List<AlertButton> { }

    public class AlertFormEventArgs : EventArgs
    {
        public AlertFormEventArgs(AlertFormCore form) { AlertForm = form; }
        public AlertFormCore AlertForm { get; }
        public AlertInfo Info => AlertForm.Info;
    }
    public delegate void AlertFormEventHandler(object sender, AlertFormEventArgs e);

    public class AlertFormClosingEventArgs : AlertFormEventArgs
    {
        public AlertFormClosingEventArgs(AlertFormCore form, CloseReason reason) : base(form) { CloseReason = reason; }
        public CloseReason CloseReason { get; }
        public bool Cancel { get; set; }
    }
    public delegate void AlertFormClosingEventHandler(object sender, AlertFormClosingEventArgs e);

    public class AlertClickEventArgs : AlertFormEventArgs
    {
        public AlertClickEventArgs(AlertFormCore form) : base(form) { }
    }
    public delegate void AlertClickEventHandler(object sender, AlertClickEventArgs e);

    public class AlertButtonClickEventArgs : AlertFormEventArgs
    {
        public AlertButtonClickEventArgs(AlertFormCore form, AlertButton button) : base(form) { Button = button; }
        public AlertButton Button { get; }
        public string ButtonName => Button?.Name ?? "";
    }
    public delegate void AlertButtonClickEventHandler(object sender, AlertButtonClickEventArgs e);

    /// <summary>One alert window.</summary>
    public class AlertFormCore : Form
    {
        const int Pad = 8, ButtonSize = 18;
        readonly AlertControl owner;
        readonly Timer timer = new Timer();
        internal AlertFormCore(AlertControl owner, AlertInfo info)
        {
            this.owner = owner; Info = info;
            FormBorderStyle = FormBorderStyle.FixedToolWindow; ShowInTaskbar = false; TopMost = true;
            StartPosition = FormStartPosition.Manual; ControlBox = false; Text = "";
            BackColor = SystemColors.Info; ForeColor = SystemColors.InfoText;
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
            Buttons = owner.Buttons.Where(b => b.Visible).ToList();
            var width = 300;
            int textHeight = TextRenderer.MeasureText(info.Text, Font, new Size(width - 2 * Pad, 0), TextFormatFlags.WordBreak).Height;
            ClientSize = new Size(width, owner.AutoHeight ? Math.Max(80, textHeight + 3 * Pad + ButtonSize) : 100);
            int x = width - Pad - ButtonSize;
            var tip = new ToolTip();
            foreach (var b in Buttons) { b.Bounds = new Rectangle(x, Pad / 2, ButtonSize, ButtonSize); x -= ButtonSize + 2; }
            MouseMove += (s, e) => { var b = Buttons.FirstOrDefault(a => a.Bounds.Contains(e.Location)); tip.SetToolTip(this, b?.Hint ?? ""); };
            timer.Interval = Math.Max(1, owner.AutoFormDelay);
            timer.Tick += (s, e) => { timer.Stop(); Close(); };
        }
        public AlertInfo Info { get; }
        public List<AlertButton> Buttons { get; }

        protected override void OnShown(EventArgs e) { base.OnShown(e); timer.Start(); }
        protected override void OnMouseEnter(EventArgs e) { base.OnMouseEnter(e); timer.Stop(); }
        protected override void OnMouseLeave(EventArgs e) { base.OnMouseLeave(e); if (!IsDisposed) timer.Start(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            int left = Pad;
            if (Info.Image != null) { e.Graphics.DrawImage(Info.Image, Pad, Pad + ButtonSize, 32, 32); left += 40; }
            using (var bold = new Font(Font, FontStyle.Bold))
                TextRenderer.DrawText(e.Graphics, Info.Caption, bold, new Rectangle(Pad, Pad / 2, Width - 2 * Pad - Buttons.Count * (ButtonSize + 2), ButtonSize), ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
            TextRenderer.DrawText(e.Graphics, Info.Text, Font, new Rectangle(left, Pad + ButtonSize, ClientSize.Width - left - Pad, ClientSize.Height - 2 * Pad - ButtonSize), ForeColor, TextFormatFlags.WordBreak | TextFormatFlags.Left);
            foreach (var b in Buttons)
                if (b.Image != null) e.Graphics.DrawImage(b.Image, b.Bounds);
                else TextRenderer.DrawText(e.Graphics, "\u2026", Font, b.Bounds, ForeColor);
        }

        protected override void OnMouseClick(MouseEventArgs e)
        {
            var b = Buttons.FirstOrDefault(a => a.Bounds.Contains(e.Location));
            if (b != null) owner.RaiseButtonClick(new AlertButtonClickEventArgs(this, b));
            else if (owner.AllowHotTrack) owner.RaiseAlertClick(new AlertClickEventArgs(this));
            base.OnMouseClick(e);
        }

        protected override void OnFormClosing(FormClosingEventArgs e)
        {
            var a = new AlertFormClosingEventArgs(this, e.CloseReason);
            owner.RaiseFormClosing(a);
            e.Cancel = a.Cancel;
            base.OnFormClosing(e);
        }

        protected override void OnFormClosed(FormClosedEventArgs e) { timer.Dispose(); owner.Closed(this); base.OnFormClosed(e); }
    }

    public class AlertControl : Component
    {
        readonly List<AlertFormCore> open = new List<AlertFormCore>();
        public AlertControl() { }
        public AlertControl(IContainer container) : this() { container?.Add(this); }
        public AlertButtonCollection Buttons { get; } = new AlertButtonCollection();
        public bool AllowHotTrack { get; set; } = true;
        /// <summary>Milliseconds an alert stays before it closes itself.</summary>
        public int AutoFormDelay { get; set; } = 7000;
        public bool AutoHeight { get; set; }
        /// <summary>The most alerts shown at once (0: no limit); a new one closes the oldest.</summary>
        public int FormMaxCount { get; set; }
        /// <summary>
        /// Stored but never read, so in this stub alerts appear at once with no showing effect,
        /// unlike DevExpress, which animates them.
        /// </summary>
        public AlertFormShowingEffect FormShowingEffect { get; set; }
        public AlertFormLocation FormLocation { get; set; } = AlertFormLocation.BottomRight;
        public event AlertFormEventHandler BeforeFormShow;
        public event AlertFormClosingEventHandler FormClosing;
        public event AlertButtonClickEventHandler ButtonClick;
        public event AlertClickEventHandler AlertClick;
        internal void RaiseButtonClick(AlertButtonClickEventArgs e) => ButtonClick?.Invoke(this, e);
        internal void RaiseAlertClick(AlertClickEventArgs e) => AlertClick?.Invoke(this, e);
        internal void RaiseFormClosing(AlertFormClosingEventArgs e) => FormClosing?.Invoke(this, e);
        internal void Closed(AlertFormCore f) { open.Remove(f); Arrange(); }

        public void Show(Form owner, string caption, string text) => Show(owner, new AlertInfo(caption, text));
        public void Show(Form owner, string caption, string text, Image image) => Show(owner, new AlertInfo(caption, text, image));
        /// <summary>Opens an alert window for the info.</summary>
        public void Show(Form owner, AlertInfo info)
        {
            if (FormMaxCount > 0) while (open.Count >= FormMaxCount) { var oldest = open[0]; open.RemoveAt(0); oldest.Close(); }
            var f = new AlertFormCore(this, info);
            BeforeFormShow?.Invoke(this, new AlertFormEventArgs(f));
            open.Add(f);
            Arrange();
            // The owner argument is not passed on, so in this stub the alert is not owned by that
            // form, unlike DevExpress, which takes it as the alert window's owner.
            f.Show();
        }

        /// <summary>Stacks the open alerts from the chosen corner of the working area.</summary>
        void Arrange()
        {
            var area = Screen.PrimaryScreen?.WorkingArea ?? new Rectangle(0, 0, 1024, 768);
            bool top = FormLocation == AlertFormLocation.TopLeft || FormLocation == AlertFormLocation.TopRight;
            bool left = FormLocation == AlertFormLocation.TopLeft || FormLocation == AlertFormLocation.BottomLeft;
            int y = top ? area.Top : area.Bottom;
            foreach (var f in open)
            {
                if (!top) y -= f.Height;
                f.Location = new Point(left ? area.Left : area.Right - f.Width, y);
                if (top) y += f.Height;
            }
        }
    }
}
