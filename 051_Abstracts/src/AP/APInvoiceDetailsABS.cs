/*
 * Holds the header of an AP invoice: who is paid and how, the payment cost center and GL account,
 * and the invoice amount, amount paid and remaining balance. Equality compares every property,
 * nested objects through their own Equals, and GetHashCode hashes the same set so that equal
 * headers hash alike.
 */
using System;
using static AlmeVo.Enums;
using Abstracts.General;

namespace Abstracts.AP
{
    [Serializable()]
    public abstract class APInvoiceDetailsAbs : System.IEquatable<APInvoiceDetailsAbs>
    {
        #region Properties

        public int InvoiceID { get; set; } = 0;
        public string InvoiceNumber { get; set; } = "";
        public string RefNum { get; set; } = "";
        public ObjectTypes PayeeType { get; set; }
        public int PayeeID { get; set; } = 0;
        /// <summary>
        /// Payee holds the payee object and PayeeID holds an id. Both are stored and compared
        /// separately, and nothing here keeps them in step.
        /// </summary>
        public APPayeeAbs Payee { get; set; } = null;
        public string PONumber { get; set; } = "";
        public AlmeVo.Enums.PaymentTypes PaymentType { get; set; }
        public int AcctTermID { get; set; } = 0;
        /// <summary>
        /// ManualPaymentDate has no initializer, so it starts as DateTime.MinValue until set.
        /// </summary>
        public System.DateTime  ManualPaymentDate { get; set; }
        public int ManualCheckNumber { get; set; } = 0;
        /// <summary>
        /// PaymentCCID and the PaymentCostCenter object are likewise separate properties, and each
        /// is compared on its own.
        /// </summary>
        public int PaymentCCID { get; set; } = 0;
        public CostCenterDisplayObjABS PaymentCostCenter { get; set; } = null;
        public AccountDisplayObjABS PaymentGLAccount { get; set; } = null;
        public bool CombineWithOtherPayments { get; set; } = true;
        public decimal Amount { get; set; } = 0.0M;
        public decimal AmountPaid { get; set; } = 0.0M;
        /// <summary>
        /// RemainingBalance is stored, not computed. Nothing here derives it from Amount minus
        /// AmountPaid, so callers must keep the three consistent.
        /// </summary>
        public decimal RemainingBalance { get; set; } = 0.0M;
        public APInvoiceStatusAbs Status { get; set; } = null;

        #endregion

        #region Overrides

        /// <summary>
        /// Types derived from this class go to the typed overload. Anything else, null included,
        /// falls back to object.Equals, which is reference equality and so gives false.
        /// </summary>
        public override bool Equals(object obj)
        {
            // based off the default equals for objects we check to see if both objects being checked are references to the same object
            // since we are inheriting these objects, they need to be one for one
            if (obj != null && obj.GetType().IsSubclassOf(typeof(APInvoiceDetailsAbs)))
                return this.Equals((APInvoiceDetailsAbs)obj);
            else
                return base.Equals(obj);
        }
        public bool Equals(APInvoiceDetailsAbs oDetails)
        {
            // remove the objects to which we dont have polmorphism
            if (oDetails == null)
                return false;
            // Each nested object is compared through its own Equals when this side has one; when
            // this side is null, the other side must be null too. For example, a null Payee here
            // against a set Payee there gives false, while both null passes on to the field
            // checks.
            if (this.PaymentCostCenter != null)
            {
                if (!this.PaymentCostCenter.Equals(oDetails.PaymentCostCenter))
                    return false;
            }
            else
            {
                if (this.PaymentCostCenter == null && oDetails.PaymentCostCenter != null)
                    return false;
            }
            if (this.PaymentGLAccount != null)
            {
                if (!this.PaymentGLAccount.Equals(oDetails.PaymentGLAccount))
                    return false;
            }
            else
            {
                if (this.PaymentGLAccount == null && oDetails.PaymentGLAccount != null)
                    return false;
            }
            if (this.Payee != null)
            {
                if (!this.Payee.Equals(oDetails.Payee))
                    return false;
            }
            else
            {
                if (this.Payee == null && oDetails.Payee != null)
                    return false;
            }
            if (this.Status != null)
            {
                if (!this.Status.Equals(oDetails.Status))
                    return false;
            }
            else
            {
                if (this.Status == null && oDetails.Status != null)
                    return false;
            }

            // Scalar fields compare with ==: strings ordinally with case mattering, decimals by
            // value, and ManualPaymentDate by ticks, so it must match exactly.
            return this.InvoiceID == oDetails.InvoiceID
            && this.InvoiceNumber == oDetails.InvoiceNumber
            && this.RefNum == oDetails.RefNum
            && this.PayeeType == oDetails.PayeeType
            && this.PayeeID == oDetails.PayeeID
            && this.PONumber == oDetails.PONumber
            && this.PaymentType == oDetails.PaymentType
            && this.AcctTermID == oDetails.AcctTermID
            && this.ManualPaymentDate == oDetails.ManualPaymentDate
            && this.ManualCheckNumber == oDetails.ManualCheckNumber
            && this.PaymentCCID == oDetails.PaymentCCID
            && this.CombineWithOtherPayments == oDetails.CombineWithOtherPayments
            && this.Amount == oDetails.Amount
            && this.AmountPaid == oDetails.AmountPaid
            && this.RemainingBalance == oDetails.RemainingBalance;
        }
        public override int GetHashCode()
        {
            // Hashes every compared property in declaration order. Nested objects go through
            // EqualityComparer<T>.Default, which gives 0 for null and otherwise calls the object's
            // own GetHashCode. The unchecked wrapper lets the constant seed times the multiplier
            // compile despite overflowing int.
            return (((((((((((((((((unchecked(-722415591 * -1521134295 + InvoiceID.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(InvoiceNumber)) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(RefNum)) * -1521134295 + PayeeType.GetHashCode()) * -1521134295 + PayeeID.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<APPayeeAbs>.Default.GetHashCode(Payee)) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(PONumber)) * -1521134295 + PaymentType.GetHashCode()) * -1521134295 + AcctTermID.GetHashCode()) * -1521134295 + ManualPaymentDate.GetHashCode()) * -1521134295 + ManualCheckNumber.GetHashCode()) * -1521134295 + PaymentCCID.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<CostCenterDisplayObjABS>.Default.GetHashCode(PaymentCostCenter)) * -1521134295 + System.Collections.Generic.EqualityComparer<AccountDisplayObjABS>.Default.GetHashCode(PaymentGLAccount)) * -1521134295 + CombineWithOtherPayments.GetHashCode()) * -1521134295 + Amount.GetHashCode()) * -1521134295 + AmountPaid.GetHashCode()) * -1521134295 + RemainingBalance.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<APInvoiceStatusAbs>.Default.GetHashCode(Status);
        }
        #endregion
    }
}
