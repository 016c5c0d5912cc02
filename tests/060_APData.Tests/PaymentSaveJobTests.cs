using System;
using AP_PaymentLibrary;
using Caliber.Exceptions;
using Xunit;
using static AlmeVo.Enums;

namespace APData.Tests
{
    /// <summary>Saving a payment (APInvoiceEntry.PostPayment's save, tested whole in 082): the payment goes to the data host
    /// with the line items it pays as a table input, and is refused when an item fails a check.</summary>
    public class PaymentSaveJobTests : IClassFixture<LocalDatabase>
    {
        private readonly SaveFunctionsData _save;

        public PaymentSaveJobTests(LocalDatabase db) { _save = new SaveFunctionsData(db.Connection); }

        // Sample invoice GL-1001's one line (ID 1) owes 450: paying 500 of it is refused, and the check that failed comes back (PAY104).
        [Fact]
        public void PaymentAboveTheLinesBalance_IsRefusedWithTheFailedCheck()
        {
            int id = 0;
            var ex = Assert.Throws<PaymentValidationException>(() => _save.SavePayment(ref id, 1, 1, 0, "Greenway Landscaping", ObjectTypes.Vendor, 1,
                PaymentTypes.Check, 1001, 500m, new DateTime(2026, 2, 2), "GL-1001", "77 Meadow Rd", false, 0, AccountingBasis.Accrual, false, 0, false, 0, 0,
                new[] { new PaymentEntryItem { LineItemID = 1, PaymentAmount = 500m } }, false));

            Assert.Contains(ex.ErrorCodes, c => c.Equals(ValidationErrorCode.PAY104));
            Assert.Equal(0, id);
        }
    }
}
