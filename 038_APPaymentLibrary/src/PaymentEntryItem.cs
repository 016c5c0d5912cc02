/*
 * Plain data holder pairing a line-item id with a payment amount.
 */
namespace AP_PaymentLibrary
{
    public class PaymentEntryItem
    {
        public long LineItemID { get; set; }
        public decimal PaymentAmount { get; set; }
    }
}
