/*
 * Plain data holder pairing an invoice id with a payment amount.
 */
namespace AP_PaymentLibrary
{
    public class InvoiceEntryItem
    {
        public long InvoiceID { get; set; }
        public decimal PaymentAmount { get; set; }
    }
}
