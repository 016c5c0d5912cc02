/*
 * Concrete invoice recurrence, constructed only through the InvoiceRecurrenceABS base.
 */
using Abstracts.AP.Recurrence;

namespace APBusiness.Models.Recurrence
{
    public class InvoiceRecurrence : InvoiceRecurrenceABS
    {
        public InvoiceRecurrence()
            : base()
        {

        }
    }
}
