/*
 * Tests AP invoice rules in InvoiceFunctions and PaymentAmountFunctions: whether a payment type is
 * allowed by a bitmask, which paid status follows from an invoice's amount and amount paid, that
 * the hold and rejected flags show as statuses, and which payment amounts create an application.
 */
using System.Linq;
using APFunctions;
using APEmptyClasses.Functions;
using APStatic.Enums;
using Xunit;
using PaymentTypes = AlmeVo.Enums.PaymentTypes;

namespace APFunctions.Tests
{
    public class InvoiceRulesTests
    {
        // 522 = 512 + 8 + 2: central disbursing, credit card and check are allowed, cash is not.
        [Theory]
        [InlineData(PaymentTypes.Check, 522, true)]
        [InlineData(PaymentTypes.CentralDisbursing, 522, true)]
        [InlineData(PaymentTypes.Cash, 522, false)]
        [InlineData(PaymentTypes.ACH, 4095 - 128, false)]
        [InlineData(PaymentTypes.Online, 4095, false)]
        public void PaymentTypeMustBeInTheAllowedMask(PaymentTypes type, int mask, bool allowed)
        {
            // The last two rows: a mask with the 128 bit cleared refuses ACH, and even 4095, with
            // all twelve low bits set, refuses Online.
            Assert.Equal(allowed, new InvoiceFunctions().AllowThisAPPaymentType(type, mask));
        }

        [Theory]
        [InlineData(100, 0, APEnums.APStatus.UnPaid)]
        [InlineData(100, 40, APEnums.APStatus.PartiallyPaid)]
        [InlineData(100, 100, APEnums.APStatus.FullyPaid)]
        [InlineData(100, 120, APEnums.APStatus.Overpaid)]
        public void PaidStatusFollowsAmountPaid(decimal amount, decimal paid, APEnums.APStatus expected)
        {
            // Starting from an empty invoice means only Amount and AmountPaid vary between cases.
            var invoice = new CreateEmptyClass().GetEmptyInvoice();
            invoice.InvoiceDetails.Amount = amount;
            invoice.InvoiceDetails.AmountPaid = paid;

            // Only these four statuses are compared. The join of those that are true must equal
            // exactly one name, so for 100 and 40 only PartiallyPaid may be true, and a second
            // true status would add ",Name" and fail.
            var paidStatuses = new[] { APEnums.APStatus.UnPaid, APEnums.APStatus.PartiallyPaid, APEnums.APStatus.FullyPaid, APEnums.APStatus.Overpaid };
            var trueOnes = new InvoiceFunctions().InvoiceStatuses(invoice)
                .Where(s => s.StatusIsTrue && paidStatuses.Contains(s.StatusType)).Select(s => s.StatusType.ToString());

            Assert.Equal(expected.ToString(), string.Join(",", trueOnes));
        }

        [Fact]
        public void HeldAndRejectedInvoicesShowThoseStatuses()
        {
            // Both flags are set together, so each status must be reported on its own without
            // hiding the other.
            var invoice = new CreateEmptyClass().GetEmptyInvoice();
            invoice.InvoiceDetails.Status.OnHold = true;
            invoice.InvoiceDetails.Status.Rejected = true;

            var statuses = new InvoiceFunctions().InvoiceStatuses(invoice);

            Assert.True(statuses.Single(s => s.StatusType == APEnums.APStatus.OnHold).StatusIsTrue);
            Assert.True(statuses.Single(s => s.StatusType == APEnums.APStatus.Rejected).StatusIsTrue);
        }

        [Theory]
        [InlineData(0, false)]
        [InlineData(-5, true)]
        [InlineData(12.5, true)]
        public void OnlyNonZeroPaymentsCreateAnApplication(decimal amount, bool creates)
        {
            // Zero creates no application, while negative and positive amounts both do.
            Assert.Equal(creates, PaymentAmountFunctions.ShouldCreateApplication(amount));
        }
    }
}
