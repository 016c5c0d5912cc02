// Stand-in for the DevExpress WinForms suite: DevExpress.XtraSplashScreen.SplashScreenManager (the wait form).
// Only the members the project's files call. The default wait form is a small borderless WinForms form with a
// caption, a description and a marquee progress bar, shown without blocking the caller until it is closed.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraSplashScreen
{
    public partial class SplashScreenManager : Component
    {
        static Form waitForm;
        public SplashScreenManager() { }
        /// <summary>
        /// Only the parent form is kept. The splash form type and the fade flags are dropped,
        /// whereas DevExpress ties the manager to that form type.
        /// </summary>
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut) { ParentForm = parentForm; }
        public Form ParentForm { get; set; }
        /// <summary>Milliseconds the form stays after CloseForm is called.</summary>
        public int ClosingDelay { get; set; }
        Form splashForm;
        /// <summary>The manager of the splash form ShowForm opened (null when none is open).</summary>
        public static SplashScreenManager Default { get; private set; }
        public bool IsSplashFormVisible => splashForm != null && !splashForm.IsDisposed && splashForm.Visible;

        /// <summary>Opens a form of the given type (a wait form, or any form) above the parent, without blocking.</summary>
        public static void ShowForm(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut, bool throwExceptionIfAlreadyOpened)
        {
            if (Default != null && Default.IsSplashFormVisible)
            {
                if (throwExceptionIfAlreadyOpened) throw new InvalidOperationException("Splash form has already been opened.");
                return;
            }
            var m = new SplashScreenManager { ParentForm = parentForm };
            m.splashForm = (Form)Activator.CreateInstance(splashFormType);
            m.splashForm.StartPosition = parentForm != null ? FormStartPosition.CenterParent : FormStartPosition.CenterScreen;
            if (parentForm != null && m.splashForm.StartPosition == FormStartPosition.CenterParent)
            {
                m.splashForm.StartPosition = FormStartPosition.Manual;
                var r = parentForm.Bounds;
                m.splashForm.Location = new Point(r.X + (r.Width - m.splashForm.Width) / 2, r.Y + (r.Height - m.splashForm.Height) / 2);
            }
            Default = m;
            // The form is shown on the calling thread, not on a separate thread as DevExpress does
            // for splash forms. While the caller keeps that thread busy, the form repaints only
            // through the Refresh calls here and in the setters. useFadeIn and useFadeOut are
            // never read, so the form appears and closes without fading.
            m.splashForm.Show(parentForm);
            m.splashForm.Refresh();
        }
        public static void ShowForm(Type splashFormType) => ShowForm(null, splashFormType, true, true, false);

        /// <summary>Closes the form ShowForm opened.</summary>
        public static void CloseForm(bool throwExceptionIfAlreadyClosed)
        {
            var m = Default;
            if (m == null || !m.IsSplashFormVisible)
            {
                if (throwExceptionIfAlreadyClosed) throw new InvalidOperationException("Splash form is not opened.");
                Default = null;
                return;
            }
            Default = null;
            if (m.ClosingDelay > 0) System.Threading.Thread.Sleep(m.ClosingDelay);
            m.splashForm.Close();
            m.splashForm = null;
        }
        public static void CloseForm() => CloseForm(true);

        public void SetWaitFormCaption(string caption) { if (splashForm is XtraWaitForm.WaitForm w) w.SetCaption(caption); else if (splashForm != null) splashForm.Text = caption; splashForm?.Refresh(); }
        /// <summary>Passes a command to the wait form's ProcessCommand.</summary>
        public void SendCommand(Enum cmd, object arg) { if (splashForm is XtraWaitForm.WaitForm w) w.ProcessCommand(cmd, arg); splashForm?.Refresh(); }
        public static bool IsWaitFormShown => waitForm != null && !waitForm.IsDisposed && waitForm.Visible;

        /// <summary>Shows the wait form with a caption and a description; a second call updates its texts.</summary>
        public static void ShowDefaultWaitForm(string caption, string description)
        {
            if (IsWaitFormShown) { SetTexts(caption, description); return; }
            waitForm = new Form
            {
                FormBorderStyle = FormBorderStyle.FixedSingle, ControlBox = false, ShowInTaskbar = false, TopMost = true,
                StartPosition = FormStartPosition.CenterScreen, Size = new Size(260, 90), Text = ""
            };
            waitForm.Controls.Add(new ProgressBar { Name = "progress", Style = ProgressBarStyle.Marquee, Dock = DockStyle.Bottom, Height = 14 });
            waitForm.Controls.Add(new Label { Name = "description", Dock = DockStyle.Top, Height = 22, TextAlign = ContentAlignment.MiddleCenter });
            waitForm.Controls.Add(new Label { Name = "caption", Dock = DockStyle.Top, Height = 26, TextAlign = ContentAlignment.MiddleCenter, Font = new Font(SystemFonts.DefaultFont, FontStyle.Bold) });
            SetTexts(caption, description);
            waitForm.Show();
            waitForm.Refresh();
        }
        public static void ShowDefaultWaitForm() => ShowDefaultWaitForm("Please wait", "Loading...");

        static void SetTexts(string caption, string description)
        {
            waitForm.Controls["caption"].Text = caption ?? "";
            waitForm.Controls["description"].Text = description ?? "";
            waitForm.Refresh();
        }

        public static void CloseDefaultWaitForm()
        {
            if (waitForm == null) return;
            if (!waitForm.IsDisposed) waitForm.Close();
            waitForm = null;
        }
    }
}

namespace DevExpress.XtraSplashScreen
{
    /// <summary>The handle ShowOverlayForm returns; CloseOverlayForm takes it back.</summary>
    public interface IOverlaySplashScreenHandle
    {
        void Close();
    }

    /// <summary>How an overlay looks: its colours, opacity and an optional image in its middle.</summary>
    public class OverlayWindowOptions
    {
        /// <summary>
        /// Only the colours, opacity, image and image size are kept. Every other argument, such as
        /// the custom painter, skin name, wait indicator or disableInput, is dropped here, while
        /// DevExpress applies them to the overlay.
        /// </summary>
        public OverlayWindowOptions(bool? fadeIn = null, bool? fadeOut = null, Color? backColor = null, Color? foreColor = null,
            double? opacity = null, Image image = null, object customPainter = null, object skinName = null, object imageTransparency = null,
            int? animationSpeed = null, Size? imageSize = null, object useDirectX = null, object startupDelay = null, object disableInput = null,
            object animationType = null, object waitIndicator = null)
        {
            FadeIn = fadeIn ?? true; FadeOut = fadeOut ?? true;
            BackColor = backColor ?? Color.White; ForeColor = foreColor ?? Color.Black;
            Opacity = opacity ?? 0.5; Image = image; ImageSize = imageSize ?? new Size(32, 32);
        }
        public bool FadeIn { get; }
        public bool FadeOut { get; }
        public Color BackColor { get; }
        public Color ForeColor { get; }
        public double Opacity { get; }
        public Image Image { get; }
        public Size ImageSize { get; }
    }

    /// <summary>A half-transparent window that covers a control (following it as it moves or resizes) while it loads.</summary>
    class OverlayForm : Form, IOverlaySplashScreenHandle
    {
        readonly Control owner; readonly OverlayWindowOptions options;
        readonly Timer spin = new Timer { Interval = 100 };
        int step;
        internal OverlayForm(Control owner, OverlayWindowOptions options)
        {
            this.owner = owner; this.options = options;
            FormBorderStyle = FormBorderStyle.None; ShowInTaskbar = false; StartPosition = FormStartPosition.Manual;
            BackColor = options.BackColor; Opacity = options.Opacity;
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw, true);
            owner.Move += Follow; owner.Resize += Follow; owner.VisibleChanged += Follow;
            spin.Tick += (s, e) => { step = (step + 1) % 12; Invalidate(); };
            Follow(null, EventArgs.Empty);
            var top = owner.FindForm();
            if (top != null) { top.Move += Follow; Owner = top; }
            Show();
            spin.Start();
        }
        void Follow(object sender, EventArgs e)
        {
            if (IsDisposed || owner.IsDisposed) return;
            Bounds = owner.RectangleToScreen(owner.ClientRectangle);
            Visible = owner.Visible;
        }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var s = options.ImageSize;
            var r = new Rectangle((ClientSize.Width - s.Width) / 2, (ClientSize.Height - s.Height) / 2, s.Width, s.Height);
            if (options.Image != null) { e.Graphics.DrawImage(options.Image, r); return; }
            // Without an image the stub draws a plain spinning arc instead of DevExpress's skinned
            // wait indicator. FadeIn and FadeOut are stored but never read, so the overlay does
            // not fade in or out.
            using (var pen = new Pen(options.ForeColor, 3)) e.Graphics.DrawArc(pen, r, step * 30, 270);
        }
        public new void Close()
        {
            spin.Stop(); spin.Dispose();
            owner.Move -= Follow; owner.Resize -= Follow; owner.VisibleChanged -= Follow;
            var top = owner.FindForm(); if (top != null) top.Move -= Follow;
            base.Close();
        }
    }

    public partial class SplashScreenManager
    {
        /// <summary>Covers the control with an overlay until CloseOverlayForm is called with the handle.</summary>
        public static IOverlaySplashScreenHandle ShowOverlayForm(Control owner, OverlayWindowOptions options = null) => new OverlayForm(owner, options ?? new OverlayWindowOptions());
        public static void CloseOverlayForm(IOverlaySplashScreenHandle handle) => handle?.Close();
    }
}
