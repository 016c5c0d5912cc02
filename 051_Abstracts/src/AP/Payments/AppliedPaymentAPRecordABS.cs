/*
 * Abstract record tying a payment to an invoice line item, with its payment GL account, cost
 * center and GL transaction ID. Amount starts at zero, and subclasses supply Clone.
 */
using System;
using AlmeVo;

namespace Abstracts.AP.Payments
{
    [Serializable]
    public abstract class AppliedPaymentAPRecordABS : ICloneable
    {
        public abstract object Clone();
        public int ID { get; set; }
        public int PaymentID { get; set; }
        public int InvoiceID { get; set; }
        public int LineItemID { get; set; }
        public General.AccountDisplayObjABS PaymentGLAccount { get; set; }
        public General.CostCenterDisplayObjABS CostCenter { get; set; }
        public int GLTransactionID { get; set; }
        public bool IsDeleted { get; set; }
        public decimal Amount { get; set; } = 0.00m;
    }

}
