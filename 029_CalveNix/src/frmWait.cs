using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraWaitForm;

namespace CalveNix
{
    /// <summary>
    /// The loading dialog shown modally while a background load or post runs; the worker's
    /// completion disposes it, which ends the dialog.
    /// </summary>
    public class frmWait : WaitForm
    {
        private readonly ProgressPanel progressPanel = new ProgressPanel { Dock = DockStyle.Fill, Caption = "Please Wait", Description = "Loading ..." };

        public frmWait()
        {
            ClientSize = new Size(246, 73);
            Controls.Add(progressPanel);
        }

        public override void SetCaption(string caption)
        {
            base.SetCaption(caption);
            progressPanel.Caption = caption;
        }

        public override void SetDescription(string description)
        {
            base.SetDescription(description);
            progressPanel.Description = description;
        }
    }
}
