/*
 * Links an invoice to a recurrence and formats invoice numbers from a client code, a posting date
 * and a sequence.
 */
using System;

namespace Abstracts.AP.Recurrence
{
    public abstract class InvoiceRecurrenceABS
    {
        public int InvoiceRecurrenceID { get; set; }
        public int RecurrenceID { get; set; }
        public int InvoiceID { get; set; }
        public bool AutoPaid { get; set; }
        public APInvoiceAbs ParentInvoice { get; set; }
        
        public string GetInvoiceNumber(string sClientCode, DateTime dtPostingDate, int iSequence)
        {
            // Throws InvalidOperationException when ParentInvoice is unset, before any formatting.
            if (this.ParentInvoice == null)
            {
                throw new InvalidOperationException("ParentInvoice is null.");
            }
            // Builds code-yyyyMMdd-sequence with the sequence zero-padded to four digits; client
            // code CC with sequence 7 ends in -0007. A sequence of five or more digits makes the
            // pad count negative, and the string constructor throws ArgumentOutOfRangeException.
            return (sClientCode + "-" + dtPostingDate.ToString("yyyyMMdd") + "-" + new string('0', 4 - iSequence.ToString().Length) + iSequence.ToString());
        }
    }
}
