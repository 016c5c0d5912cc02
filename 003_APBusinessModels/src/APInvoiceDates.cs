/*
 * Serializable concrete form of APInvoiceDatesAbs, built only through the base constructor.
 */
using Abstracts.AP;
using System;

namespace APBusiness.Models
{
    [Serializable]
    public class APInvoiceDates : APInvoiceDatesAbs
    {
        public APInvoiceDates()
            : base()
        {

        }
    }
}
