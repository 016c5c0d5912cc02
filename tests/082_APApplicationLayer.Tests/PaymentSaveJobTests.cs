using System;
using System.Linq;
using Abstracts.AP;
using Abstracts.AP.Payments;
using Abstracts.General;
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

        // Sample invoice BSE-2002: Harbor View Rentals (cash basis) owes Bright Spark Electric (vendor 2) 145 for repairs
        // (account 17, cost center 3), to be paid from its operating cash (account 10); the user pays it from reserve cash (11).
        [Fact]
        public void PaymentIsDrawnOnTheChosenAccount()
        {
            PaymentABS payment = _entry.GetPayment(2, 2, 11, 3, new DateTime(2026, 2, 10), new[] { BSE2002() }, ObjectTypes.Vendor);

            Assert.Equal(11, payment.PaymentGLAccount.AccountID);
        }

        // Cash basis: each line is debited to its own account, and a vendor credit line is credited back rather than
        // added to the debit of the line that shares its account and cost center.
        [Fact]
        public void PaymentDebitsEachLinesAccountAndCreditsVendorCredits()
        {
            PaymentABS payment = _entry.GetPayment(2, 2, 10, 3, new DateTime(2026, 2, 10), new[] { BSE2002() }, ObjectTypes.Vendor);
            var lines = payment.Invoices.Single().LineItems;
            lines.Add(Line(-1, new APBusiness.Models.APAccountDisplayObj("Rental Management Fees", 16), lines[0].CostCenter, 50m, false));
            lines.Add(Line(-2, lines[0].ExpenseGLAccount, lines[0].CostCenter, 30m, true));

            var records = _entry.GetTransaction(payment).GLRecords;

            Assert.Contains(records, r => r.Debit && r.Account.AccountID == 17 && r.Amount == 145m);
            Assert.Contains(records, r => r.Debit && r.Account.AccountID == 16 && r.Amount == 50m);
            Assert.Contains(records, r => !r.Debit && r.Account.AccountID == 17 && r.Amount == 30m);
        }

        private int BSE2002()
        {
            long invoiceID = 0; string msg = "";
            Assert.True(_db.Data.SelectScalarInteger("SELECT InvoiceID FROM Invoices WHERE InvoiceNumber = 'BSE-2002'", ref invoiceID, ref msg));
            return (int)invoiceID;
        }

        private static APInvoiceLineItemAbs Line(int id, AccountDisplayObjABS account, CostCenterDisplayObjABS costCenter, decimal amount, bool vendorCredit)
        {
            var li = APBusiness.APFactory.GetEmptyInvoiceLineItem();
            li.LineItemID = id;
            li.ExpenseGLAccount = account;
            li.CostCenter = costCenter;
            li.CostCenterID = costCenter.CostCenterID;
            li.Amount = amount;
            li.VendorCredit = vendorCredit;
            return li;
        }
    }
}
