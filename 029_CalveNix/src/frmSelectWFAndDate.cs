using System;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace CalveNix
{
    /// <summary>
    /// Asks how far the billing run's invoices go through the AP workflow, their posting date and
    /// how they are paid; the payment type starts at the vendor's (PaymentTypesTerms "type:term").
    /// </summary>
    public class frmSelectWFAndDate : XtraForm
    {
        /// <summary>The workflow levels the billing run knows, in order.</summary>
        public static readonly string[] Levels = { "Received", "Validated", "On Hold", "Post to GL", "AP Approved", "Manager Approved", "Board Approved", "Ready to Pay" };

        private readonly ComboBox cboLevel = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 200 };
        private readonly DateTimePicker dtPost = new DateTimePicker { Format = DateTimePickerFormat.Short, Width = 200, Value = DateTime.Today };
        private readonly ComboBox cboPayment = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, Width = 200 };

        public frmSelectWFAndDate(string paymentTypesTerms)
        {
            Text = "Workflow Level and Posting Date";
            ClientSize = new Size(330, 160);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            StartPosition = FormStartPosition.CenterParent;
            cboLevel.Items.AddRange(Levels);
            cboLevel.SelectedIndex = 0;
            foreach (AlmeVo.Enums.PaymentTypes t in Enum.GetValues(typeof(AlmeVo.Enums.PaymentTypes))) if (!cboPayment.Items.Contains(t)) cboPayment.Items.Add(t);
            cboPayment.SelectedItem = VendorPaymentType(paymentTypesTerms);
            var table = new TableLayoutPanel { Dock = DockStyle.Fill, ColumnCount = 2, Padding = new Padding(8) };
            table.Controls.Add(new Label { Text = "Workflow level", AutoSize = true }, 0, 0); table.Controls.Add(cboLevel, 1, 0);
            table.Controls.Add(new Label { Text = "Posting date", AutoSize = true }, 0, 1); table.Controls.Add(dtPost, 1, 1);
            table.Controls.Add(new Label { Text = "Payment type", AutoSize = true }, 0, 2); table.Controls.Add(cboPayment, 1, 2);
            var buttons = new Panel { Dock = DockStyle.Bottom, Height = 32, Padding = new Padding(4) };
            var cancel = new SimpleButton { Text = "Cancel", Dock = DockStyle.Right, Width = 80, DialogResult = DialogResult.Cancel };
            var ok = new SimpleButton { Text = "OK", Dock = DockStyle.Right, Width = 80, DialogResult = DialogResult.OK };
            buttons.Controls.Add(ok); buttons.Controls.Add(cancel);
            Controls.Add(table); Controls.Add(buttons);
            AcceptButton = ok; CancelButton = cancel;
        }

        /// <summary>The vendor's payment type: the number before the colon of "type:term" (Check when none).</summary>
        public static AlmeVo.Enums.PaymentTypes VendorPaymentType(string paymentTypesTerms)
        {
            var first = (paymentTypesTerms ?? "").Split(':')[0];
            return int.TryParse(first, out var id) && Enum.IsDefined(typeof(AlmeVo.Enums.PaymentTypes), id) ? (AlmeVo.Enums.PaymentTypes)id : AlmeVo.Enums.PaymentTypes.Check;
        }

        public string WorkFlowLevel => (string)cboLevel.SelectedItem;
        public DateTime PostingDate => dtPost.Value.Date;
        public AlmeVo.Enums.PaymentTypes PaymentType => (AlmeVo.Enums.PaymentTypes)cboPayment.SelectedItem;
    }
}
