/*
 * Invoice details model whose constructors only make sure PaymentGLAccount is non-null, using
 * APAccountDisplayObj in the parameterless one and CreateEmptyClasses.GetAccountObj in the others.
 */
using Abstracts.AP;
using APStatic;
using GLEmtpyClasses;
using System;
using System.Data;

namespace APBusiness.Models
{
    [Serializable()]
    public class APInvoiceDetails : APInvoiceDetailsAbs
    {
        public APInvoiceDetails()
        {
            this.PaymentGLAccount = new APAccountDisplayObj();
        }

        public APInvoiceDetails(int iInvoiceID)
        {
            var oEmptyClass = new CreateEmptyClasses();

            this.PaymentGLAccount = oEmptyClass.GetAccountObj();
        }

        public APInvoiceDetails(DataRow dr)
        {
            var oEmptyClass = new CreateEmptyClasses();
            this.PaymentGLAccount = oEmptyClass.GetAccountObj();
        }
    }
}
