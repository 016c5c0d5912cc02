/*
 * Collects a one-off payee's name and address in seven labelled text boxes. OK checks that a name
 * was entered, then passes the trimmed fields, the client ID and an error helper to the invoice
 * entry's AddOtherPayee. A failure leaves the dialog open with a message. On success the dialog
 * records the new ID and closes with OK.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using APApplicationLayer;
using DevExpress.XtraEditors;

namespace APForms.Forms
{
    /// <summary>
    /// Adds a one-off ("other") payee for the invoice's client: name and address. OK saves it through
    /// the invoice entry (AddOtherPayee) and keeps the new payee's ID in NewPayeeID; the name is required.
    /// </summary>
    public class frmAddPayee : XtraForm
    {
        readonly APInvoiceEntry _invoiceEntry;
        readonly int _clientID;
        readonly TextBox txtName = new TextBox(), txtAddr1 = new TextBox(), txtAddr2 = new TextBox(), txtCity = new TextBox(),
            txtState = new TextBox(), txtZip = new TextBox(), txtCountry = new TextBox();

        public int NewPayeeID { get; private set; }

        public frmAddPayee(APInvoiceEntry oInvoiceEntry, int iClientID)
        {
            _invoiceEntry = oInvoiceEntry;
            _clientID = iClientID;
            Text = "Add Payee";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterParent;
            MinimizeBox = MaximizeBox = false;
            ClientSize = new Size(360, 250);
            int y = 12;
            // Each caption and text box pair sits 28 pixels below the one before it. The final y
            // places the buttons under the last field.
            foreach (var f in new[] { Tuple.Create("Name", txtName), Tuple.Create("Address 1", txtAddr1), Tuple.Create("Address 2", txtAddr2),
                Tuple.Create("City", txtCity), Tuple.Create("State", txtState), Tuple.Create("Zip Code", txtZip), Tuple.Create("Country", txtCountry) })
            {
                Controls.Add(new Label { Text = f.Item1, Location = new Point(12, y + 3), AutoSize = true });
                f.Item2.Location = new Point(100, y); f.Item2.Width = 248;
                Controls.Add(f.Item2);
                y += 28;
            }
            var btnOK = new Button { Text = "OK", Location = new Point(192, y + 4) };
            var btnCancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(273, y + 4) };
            btnOK.Click += btnOK_Click;
            Controls.Add(btnOK); Controls.Add(btnCancel);
            // Enter runs the OK check and Escape closes with Cancel.
            AcceptButton = btnOK; CancelButton = btnCancel;
        }

        void btnOK_Click(object sender, EventArgs e)
        {
            // A name that is empty or only spaces is rejected before any save is tried.
            if (txtName.Text.Trim().Length == 0)
            {
                XtraMessageBox.Show("A payee name is required.", "Add Payee", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }
            var helper = new APEmptyClasses.Functions.CreateEmptyClass().GetEmptyErrorHelper();
            int id = _invoiceEntry.AddOtherPayee(txtName.Text.Trim(), txtAddr1.Text.Trim(), txtAddr2.Text.Trim(), txtCity.Text.Trim(),
                txtState.Text.Trim(), txtZip.Text.Trim(), txtCountry.Text.Trim(), _clientID, helper);
            // The save counts as failed when the helper reports a problem or the returned ID is 0.
            // The helper's message is shown when it has one, and otherwise a general one.
            if (helper.SomethingWrong || id == 0)
            {
                XtraMessageBox.Show(helper.SomethingWrong ? helper.Message : "The payee could not be saved.", "Add Payee", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return;
            }
            NewPayeeID = id;
            // NewPayeeID is set before the DialogResult that closes the modal dialog, so the
            // caller can read it once ShowDialog returns OK.
            DialogResult = DialogResult.OK;
        }
    }
}
