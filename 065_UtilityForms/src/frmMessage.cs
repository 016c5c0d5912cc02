using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace UtilityForms
{
    /// <summary>
    /// Shows a read-only text (such as help on a field's format) with an OK button.
    /// </summary>
    public class frmMessage : XtraForm
    {
        private readonly MemoEdit txtMessage;
        private readonly SimpleButton btnOK;

        // 024's frmVendorCredits opens it with no text: the text it showed there is held by no file.
        public frmMessage() : this(string.Empty) { }

        public frmMessage(string message)
        {
            Text = "Message";
            StartPosition = FormStartPosition.CenterParent;
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MinimizeBox = false;
            MaximizeBox = false;
            ClientSize = new Size(360, 220);

            txtMessage = new MemoEdit { Location = new Point(12, 12), Size = new Size(336, 160), Text = message };
            txtMessage.Properties.ReadOnly = true;
            btnOK = new SimpleButton { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(273, 184), Size = new Size(75, 23) };

            Controls.Add(txtMessage);
            Controls.Add(btnOK);
            AcceptButton = btnOK;
            CancelButton = btnOK;
        }
    }
}
