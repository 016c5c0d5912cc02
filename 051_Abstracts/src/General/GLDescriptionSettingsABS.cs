/*
 * Seven independent boolean flags, all false by default, named for the parts that may go into a GL
 * description; this class only stores them.
 */
namespace Abstracts.General
{
    public class GLDescriptionSettingsABS
    {
        public bool IncludeVendor { get; set; }
        public bool IncludeCheckNumber { get; set; }
        public bool IncludeInvoiceNumber { get; set; }
        public bool IncludeLineItemDescription { get; set; }
        public bool IncludePaymentText { get; set; }
        public bool IncludeInvoiceAmount { get; set; }
        public bool AppendLongDescription { get; set; }
    }
}
