// Stand-in for the DevExpress WinForms suite: DevExpress.XtraWaitForm (the wait form and its progress panel).
// Only the members the project's files call, built on WinForms: the panel shows a caption, a description and a marquee bar.
using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraWaitForm
{
    public enum ShowFormOnTopMode { Default, ObsoleteAboveParent, AboveParent, AboveAll }

    /// <summary>A form shown while work runs; the splash screen manager sends it captions and commands.</summary>
    public class WaitForm : XtraEditors.XtraForm
    {
        public WaitForm()
        {
            FormBorderStyle = FormBorderStyle.FixedSingle; ControlBox = false; ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterScreen;
        }
        /// <summary>AboveAll keeps the form above every other window.</summary>
        public ShowFormOnTopMode ShowOnTopMode { get => TopMost ? ShowFormOnTopMode.AboveAll : ShowFormOnTopMode.Default; set => TopMost = value == ShowFormOnTopMode.AboveAll; }
        public virtual void ProcessCommand(Enum cmd, object arg) { }
        public virtual void SetCaption(string caption) { Text = caption; }
        public virtual void SetDescription(string description) { }
    }

    public class ProgressPanel : Control
    {
        readonly Label caption = new Label { Dock = DockStyle.Top, Height = 22, TextAlign = ContentAlignment.MiddleCenter, Font = new Font(SystemFonts.DefaultFont, FontStyle.Bold) };
        readonly Label description = new Label { Dock = DockStyle.Top, Height = 20, TextAlign = ContentAlignment.MiddleCenter };
        readonly ProgressBar bar = new ProgressBar { Dock = DockStyle.Bottom, Height = 12, Style = ProgressBarStyle.Marquee };
        public ProgressPanel() { Controls.Add(bar); Controls.Add(description); Controls.Add(caption); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public bool AutoWidth { get; set; }
        public int BarAnimationElementThickness { get; set; }
        public string Caption { get => caption.Text; set => caption.Text = value ?? ""; }
        public string Description { get => description.Text; set => description.Text = value ?? ""; }
        public bool ShowDescription { get => description.Visible; set => description.Visible = value; }
        /// <summary>Where the caption and description stand in the panel.</summary>
        public ContentAlignment ContentAlignment { get => caption.TextAlign; set { caption.TextAlign = value; description.TextAlign = value; } }
        /// <summary>Milliseconds between steps of the progress animation.</summary>
        public int FrameInterval { get => bar.MarqueeAnimationSpeed; set => bar.MarqueeAnimationSpeed = Math.Max(1, value); }
        public int FrameCount { get; set; }
        public new DevExpress.XtraEditors.Controls.BorderStyles BorderStyle
        {
            get => borderStyle;
            set { borderStyle = value; Invalidate(); }
        }
        DevExpress.XtraEditors.Controls.BorderStyles borderStyle;
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (borderStyle != DevExpress.XtraEditors.Controls.BorderStyles.NoBorder && borderStyle != DevExpress.XtraEditors.Controls.BorderStyles.Default)
                e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1);
        }
    }
}
