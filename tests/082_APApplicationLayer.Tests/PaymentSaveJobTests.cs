using System;
using System.Linq;
using Abstracts.AP.Payments;
using Xunit;
using ObjectTypes = AlmeVo.Enums.ObjectTypes;
using WorkFlowActionTypes = APStatic.Enums.APEnums.WorkFlowActionTypes;

namespace APApplicationLayer.Tests
{
    /// <summary>Paying an invoice (frmInvoicePaymentsNewAP): the payment built for a ready-to-pay invoice is posted (its
    /// line items going to the save as a table input) and read back by its ID, with the invoice marked paid.</summary>
    public class PaymentSaveJobTests : IClassFixture<LocalDatabase>
    {
        private readonly LocalDatabase _db;
        private readonly APInvoiceEntry _entry;

        public PaymentSaveJobTests(LocalDatabase db)
        {
            _db = db;
            _entry = new APInvoiceEntry(LocalDatabase.ConnectionString, "http:////wsCaliber.asmx", (int)AlmeVo.Enums.ConnectionTypes.DirectOnly, 7, "ann", "pw", "Ann");
        }

        // Sample invoice GL-1002: Willow Creek HOA owes Greenway Landscaping (vendor 1) 300, to be paid by check from its operating cash (account 1).
        [Fact]
        public void PostedPayment_IsReadBackByItsID()
        {
            long invoiceID = 0; string msg = "";
            Assert.True(_db.Data.SelectScalarInteger("SELECT InvoiceID FROM Invoices WHERE InvoiceNumber = 'GL-1002'", ref invoiceID, ref msg));
            PaymentABS payment = _entry.GetPayment(1, 1, 1, 1, new DateTime(2026, 2, 10), new[] { (int)invoiceID }, ObjectTypes.Vendor);

            _entry.PostPayment(payment, false);

            PaymentABS saved = _entry.GetPayment(payment.PaymentID);
            Assert.Equal(300m, saved.Amount);
            Assert.Equal(1, saved.Payee.PayeeID);
            Assert.Equal(1001, saved.CheckNumber);
            Assert.Equal(new DateTime(2026, 2, 10), saved.PaymentDate.Date);
            Assert.Contains(saved.Invoices.Single().Actions, a => a.ActionType == WorkFlowActionTypes.FullPayment);
        }
    }
}
