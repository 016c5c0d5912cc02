using System;
using System.Data;
using AP_PaymentLibrary;
using Caliber.Exceptions;
using Xunit;
using static AlmeVo.Enums;

namespace APData.Tests
{
    /// <summary>Saving a payment (APInvoiceEntry.PostPayment's save): the payment goes to the data host with the
    /// line items it pays as a table input, is refused when an item fails a check, and is loaded back by its ID.</summary>
    public class PaymentSaveJobTests : IClassFixture<LocalDatabase>
    {
        private readonly SaveFunctionsData _save;
        private readonly LoadFunctionsData _load;

        public PaymentSaveJobTests(LocalDatabase db)
        {
            _save = new SaveFunctionsData(db.Connection);
            _load = new LoadFunctionsData(db.Connection);
        }

        // Sample invoice GL-1001: its one line (ID 1) owes Greenway Landscaping (vendor 1) 450; account 1 is Willow Creek's operating cash.
        private int SaveCheck(decimal amount)
        {
            int id = 0;
            _save.SavePayment(ref id, 1, 1, 0, "Greenway Landscaping", ObjectTypes.Vendor, 1, PaymentTypes.Check, 1001, amount, new DateTime(2026, 2, 2),
                "GL-1001", "77 Meadow Rd", false, 0, AccountingBasis.Accrual, false, 0, false, 0, 0,
                new[] { new PaymentEntryItem { LineItemID = 1, PaymentAmount = amount } }, false);
            return id;
        }

        [Fact]
        public void SavedPayment_IsLoadedBackByItsID()
        {
            int id = SaveCheck(450m);

            DataRow row = _load.LoadPayment(id).Tables["payments"].Rows[0];
            Assert.Equal(450m, row["Amount"]);
            Assert.Equal(1, row["PayeeID"]);
            Assert.Equal(1001L, row["CheckNumber"]);
            Assert.Equal(new DateTime(2026, 2, 2), row["PaymentDate"]);
        }

        // More than the line still owes: the save is refused and the check that failed comes back (PAY104).
        [Fact]
        public void PaymentAboveTheLinesBalance_IsRefusedWithTheFailedCheck()
        {
            var ex = Assert.Throws<PaymentValidationException>(() => SaveCheck(500m));
            Assert.Contains(ex.ErrorCodes, c => c.Equals(ValidationErrorCode.PAY104));
        }
    }
}
