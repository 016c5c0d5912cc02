/*
 * A recurrence schedule with its invoice fields and a private line-item list exposed read-only,
 * plus a helper that formats the next sequence number.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;

namespace Abstracts.AP.Recurrence
{
    public abstract class RecurrenceABS
    {
        public int RecurrenceID { get; set; }
        public string RecurrenceName { get; set; }
        public int CategoryID { get; set; }
        public string Category { get; set; }
        public int InvoiceID { get; set; }
        public int Frequency { get; set; }
        public bool UseAmounts { get; set; }
        public bool AutoPay { get; set; }
        public DateTime StartDate { get; set; } = new DateTime(2000,1,1);
        public DateTime EndDate { get; set; } = new DateTime(2000, 1, 1);
        public DateTime InvoiceDate { get; set; }
        public decimal InvoiceTotal { get; set; }
        public int Sequence { get; set; }
        private List<APInvoiceLineItemAbs> _lineItems = new List<APInvoiceLineItemAbs>();
        public ReadOnlyCollection<APInvoiceLineItemAbs> LineItems
        {
            get
            {
                // AsReadOnly wraps the live list, so items added later through AddLineItems also
                // show up in a wrapper already handed out.
                return _lineItems.AsReadOnly();
            }
        }
        public void AddLineItems(APInvoiceLineItemAbs[] iLineItems)
        {
            _lineItems.AddRange(iLineItems);
        }
        public string GetNextSequenceNumber()
        {
            // Formats Sequence + 1 zero-padded to four digits without changing Sequence; 41 gives
            // 0042. From 9999 upward the pad count goes negative and the string constructor
            // throws.
            int i = (this.Sequence + 1);
            return new string('0', 4 - i.ToString().Length) + i.ToString();
        }
    }
}
