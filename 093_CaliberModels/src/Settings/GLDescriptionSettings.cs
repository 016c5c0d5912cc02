/*
 * Settings for which parts go into a GL description; a new instance includes vendor, check number,
 * invoice number, line item description and payment text, but not the invoice amount or the long
 * description.
 */
using Abstracts.General;

namespace Caliber.Models.Settings
{
    public class GLDescriptionSettings : GLDescriptionSettingsABS
    {
        public GLDescriptionSettings()
        {
            IncludeVendor = true;
            IncludeCheckNumber = true;
            IncludeInvoiceNumber = true;
            IncludeLineItemDescription = true;
            IncludePaymentText = true;
            IncludeInvoiceAmount = false;
            AppendLongDescription = false;
        }
    }
}
