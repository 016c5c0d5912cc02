// Stand-in for the DevExpress WinForms suite: DevExpress.XtraSplashScreen.SplashScreenManager (the wait form).
// Only the members the project's files call. The default wait form is a small borderless WinForms form with a
// caption, a description and a marquee progress bar, shown without blocking the caller until it is closed.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraSplashScreen
{
    public class SplashScreenManager : Component
    {
        static Form waitForm;
        public SplashScreenManager() { }
        public SplashScreenManager(Form parentForm, Type splashFormType, bool useFadeIn, bool useFadeOut) { ParentForm = parentForm; }
        public Form ParentForm { get; set; }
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
