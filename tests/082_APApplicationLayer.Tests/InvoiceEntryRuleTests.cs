/*
 * Tests invoice-entry rules of APInvoiceEntry against the sample database from the LocalDatabase
 * fixture. These cover the warning for posting dates far from today, the allowed-payment-type
 * mask, the refusal of a negative payment, and the joined list of invoice numbers.
 */
using System;
using Abstracts.AP.Payments;
using APEmptyClasses.Functions;
using Caliber.Exceptions;
using Xunit;
using PaymentTypes = AlmeVo.Enums.PaymentTypes;

namespace APApplicationLayer.Tests
{
    public class InvoiceEntryRuleTests : IClassFixture<LocalDatabase>
    {
        private readonly APInvoiceEntry _entry;

        // The sample management company allows postings up to 180 days away from today.
        public InvoiceEntryRuleTests(LocalDatabase db)
        {
            // Requiring the fixture makes xUnit build it first, so the database variable and
            // logging are set up before this entry connects.
            _entry = new APInvoiceEntry(LocalDatabase.ConnectionString, "http:////wsCaliber.asmx", (int)AlmeVo.Enums.ConnectionTypes.DirectOnly, 7, "ann", "pw", "Ann");
        }

        [Theory]
        [InlineData(-100, "")]
        [InlineData(-200, "beyond the specified limit of 180 days from today")]
        [InlineData(200, "beyond the specified limit of 180 days after today")]
        public void PostingDatesFarFromTodayAreWarned(int days, string expected)
        {
            // Worked cases: 100 days back is within the 180-day limit and gives an empty message.
            // 200 days back or ahead exceeds it, and the wording says "from" or "after" today to
            // match the direction.
            string message = _entry.PostingDateLimitMessage(DateTime.Today, DateTime.Today.AddDays(days), false);
            if (expected == "") Assert.Equal("", message);
            else Assert.Contains(expected, message);
        }

        // Each payment type has its own bit in the allowed-types mask (the AP values of AlmeVo's PaymentTypes).
        [Theory]
        [InlineData(PaymentTypes.Veltalix, 512, true)]
        [InlineData(PaymentTypes.Cash, 2049, true)]
        [InlineData(PaymentTypes.Check, 2049, false)]
        [InlineData(PaymentTypes.Online, 4095, false)]
        public void PaymentTypeNeedsItsBitInTheMask(PaymentTypes type, int mask, bool allowed)
        {
            // Mask 2049 is 2048 + 1, which admits Cash but not Check. 4095 sets the low twelve
            // bits yet refuses Online, so Online's bit lies above them.
            Assert.Equal(allowed, _entry.AllowThisAPPaymentType(type, mask));
        }

        [Fact]
        public void NegativePaymentIsRefused()
        {
            PaymentABS payment = new CreateEmptyClass().GetEmptyPayment();
            payment.Amount = -5m;

            // Only errors of Critical severity are asked for.
            var errors = _entry.ValidationErrors(payment, ValidationErrorSeverity.Critical);

            Assert.Contains(errors, e => e.Message.StartsWith("Payment applications cannot produce a negative check amount"));
        }

        [Fact]
        public void InvoiceNumbersAreListedWithoutBlanks()
        {
            // Empty and null numbers are skipped, the rest are joined with ", ", and the list ends
            // with ";".
            Assert.Equal("A1, B2;", _entry.InvoiceNumberDescription(new[] { "A1", "", null, "B2" }));
        }
    }
}
