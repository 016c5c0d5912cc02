/*
 * Serializable concrete status type that adds nothing to its abstract base.
 */
using Abstracts.AP;
using System;

namespace APBusiness.Models
{
    [Serializable()]
    public class APInvoiceGenericStatus : APInvoiceGenericStatusAbs
    {
        public APInvoiceGenericStatus() { }
    }
}
