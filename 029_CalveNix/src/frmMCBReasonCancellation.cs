using System;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace CalveNix.MCBCharges
{
    /// <summary>Asks why the selected charges are cancelled; OK only with a reason given.</summary>
    public class frmMCBReasonCancellation : XtraForm
    {
        private readonly MemoEdit txtReason = new MemoEdit { Dock = DockStyle.Fill };
        private readonly SimpleButton btnOK = new SimpleButton { Text = "OK", Dock = DockStyle.Right, Width = 80 };
        private readonly SimpleButton btnCancel = new SimpleButton { Text = "Cancel", Dock = DockStyle.Right, Width = 80, DialogResult = DialogResult.Cancel };

        public frmMCBReasonCancellation()
        {
            Text = "Reason for Cancellation";
            ClientSize = new Size(380, 170);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            var buttons = new Panel { Dock = DockStyle.Bottom, Height = 30, Padding = new Padding(4) };
            buttons.Controls.Add(btnOK);
            buttons.Controls.Add(btnCancel);
            Controls.Add(txtReason);
            Controls.Add(buttons);
            Controls.Add(new LabelControl { Text = "Enter the reason for cancelling the selected charges:", Dock = DockStyle.Top, Height = 22 });
            CancelButton = btnCancel;
            btnOK.Click += btnOK_Click;
        }

        /// <summary>The reason typed, trimmed.</summary>
        public string CancellationReason => (txtReason.Text ?? "").Trim();

        private void btnOK_Click(object sender, EventArgs e)
        {
            if (CancellationReason.Length == 0)
            {
                MessageBox.Show("Please enter a reason for the cancellation.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            DialogResult = DialogResult.OK;
        }
    }
}
