/*
 * Holds one expense line of an AP invoice: GL account, cost center, quantity and price, vendor
 * codes, rental links and an ObjectState edit marker. Equality compares every property except
 * tempindex, with Amount taken by absolute value so that a line and its negated reversal match,
 * and GetHashCode follows the same rule. ToString shows ShortDesc, and subclasses supply Clone.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AlmeVo;
using Abstracts.General;
using Abstracts.AR;

namespace Abstracts.AP
{
    [Serializable()]
    public abstract class APInvoiceLineItemAbs : ICloneable
    {
        /// <summary>
        /// Returns ShortDesc as set. It defaults to empty, so an unnamed line displays as a blank
        /// entry.
        /// </summary>
        public override string ToString()
        {
            return this.ShortDesc;
        }

        #region Properties

        public int LineItemID { get; set; } = 0;
        public int InvoiceID { get; set; } = 0;
        public string ShortDesc { get; set; } = "";
        public string LongDesc { get; set; } = "";
        public AccountDisplayObjABS ExpenseGLAccount { get; set; } = null;
        public bool IsBudgetedItem { get; set; } = false;
        /// <summary>
        /// Amount has no initializer and starts at 0; Equals and GetHashCode ignore its sign.
        /// </summary>
        public decimal Amount { get; set; }
        /// <summary>
        /// CostCenterID and the CostCenter object are stored and compared separately, and nothing
        /// here keeps them in step.
        /// </summary>
        public int CostCenterID { get; set; } = 0;
        public CostCenterDisplayObjABS CostCenter { get; set; } = null;
        public decimal Quantity { get; set; } = 0;
        public string UnitOfMeasure { get; set; } = "";
        /// <summary>
        /// Is1099Item defaults to true, so a new line counts as a 1099 item unless it is cleared.
        /// </summary>
        public bool Is1099Item { get; set; } = true;
        public decimal Adjustment { get; set; }
        public string WorkOrderNumber { get; set; } = "";
        public bool VendorCredit { get; set; } = false;
        /// <summary>
        /// PostingDate has no initializer and starts as DateTime.MinValue; Equals compares it to
        /// the tick.
        /// </summary>
        public System.DateTime PostingDate { get; set; }
        public int VendorCodeID { get; set; } = 0;
        public string VendorLICode { get; set; } = "";
        public decimal UnitPrice { get; set; }
        public int GLTransactionID { get; set; } = 0;
        /// <summary>
        /// ObjectState starts at NoChange and takes part in Equals, so two otherwise identical
        /// lines in different edit states are unequal.
        /// </summary>
        public AlmeVo.Enums.ObjectStates ObjectState { get; set; } = AlmeVo.Enums.ObjectStates.NoChange;
        public decimal RecNextAmount { get; set; }
        public RentalInvoicePostingCodeAbs RentalPostingCode { get; set; } = null;
        public RentalOwnerAPAbs RentalOwner { get; set; } = null;
        public bool IsDeleted { get; set; } = false;
        /// <summary>
        /// tempindex takes no part in Equals or GetHashCode.
        /// </summary>
        public int tempindex { get; set; }//done to set the account number from the Converter into the ExpenseGLAccount

        #endregion

        #region Overrides

        /// <summary>
        /// Types derived from this class go to the typed overload. Null or any other object falls
        /// back to object reference equality, which gives false.
        /// </summary>
        public override bool Equals(object obj)
        {
            // based off the default equals for objects we check to see if both objects being checked are references to the same object
            // since we are inheriting these objects, they need to be one for one
            if (obj != null && obj.GetType().IsSubclassOf(typeof(APInvoiceLineItemAbs)))
                return this.Equals((APInvoiceLineItemAbs)obj);
            else
                return base.Equals(obj);
        }
        public bool Equals(APInvoiceLineItemAbs oItem)
        {
            // remove the objects to which we dont have polmorphism
            if (oItem == null)
                return false;
            // ExpenseGLAccount, CostCenter, RentalPostingCode and RentalOwner each use their own
            // Equals when this side is set, and when this side is null the other side must also be
            // null.
            if (this.ExpenseGLAccount != null)
            {
                if (!this.ExpenseGLAccount.Equals(oItem.ExpenseGLAccount))
                    return false;
            }
            else
            {
                if (this.ExpenseGLAccount == null && oItem.ExpenseGLAccount != null)
                    return false;
            }
            if (this.CostCenter != null)
            {
                if (!this.CostCenter.Equals(oItem.CostCenter))
                    return false;
            }
            else
            {
                if (this.CostCenter == null && oItem.CostCenter != null)
                    return false;
            }
            if (this.RentalPostingCode != null)
            {
                if (!this.RentalPostingCode.Equals(oItem.RentalPostingCode))
                    return false;
            }
            else
            {
                if (this.RentalPostingCode == null && oItem.RentalPostingCode != null)
                    return false;
            }
            if (this.RentalOwner != null)
            {
                if (!this.RentalOwner.Equals(oItem.RentalOwner))
                    return false;
            }
            else
            {
                if (this.RentalOwner == null && oItem.RentalOwner != null)
                    return false;
            }

            // Amount compares by absolute value, so 125.00 and -125.00 are equal. Adjustment,
            // UnitPrice, Quantity and RecNextAmount keep their signs and must match exactly.
            return this.LineItemID == oItem.LineItemID
            && this.InvoiceID == oItem.InvoiceID
            && this.ShortDesc == oItem.ShortDesc
            && this.LongDesc == oItem.LongDesc
            && this.IsBudgetedItem == oItem.IsBudgetedItem
            && System.Math.Abs(this.Amount) == System.Math.Abs(oItem.Amount) // Amounts will always be negative in the Reversal
            && this.CostCenterID == oItem.CostCenterID
            && this.Quantity == oItem.Quantity
            && this.UnitOfMeasure == oItem.UnitOfMeasure
            && this.Is1099Item == oItem.Is1099Item
            && this.Adjustment == oItem.Adjustment
            && this.WorkOrderNumber == oItem.WorkOrderNumber
            && this.VendorCredit == oItem.VendorCredit
            && this.PostingDate == oItem.PostingDate
            && this.VendorCodeID == oItem.VendorCodeID
            && this.VendorLICode == oItem.VendorLICode
            && this.UnitPrice == oItem.UnitPrice
            && this.GLTransactionID == oItem.GLTransactionID
            && this.ObjectState == oItem.ObjectState
            && this.RecNextAmount == oItem.RecNextAmount
            && this.IsDeleted == oItem.IsDeleted;
        }
        /// <summary>
        /// Hashes the fields that Equals compares, Amount by its absolute value as Equals does, so
        /// an item and its negated reversal hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            // The unchecked wrapper is required because the seed times the multiplier is a
            // constant that overflows int and would not compile otherwise. Nested objects hash
            // through EqualityComparer<T>.Default, which gives 0 for null and otherwise calls
            // their own GetHashCode.
            return (((((((((((((((((((((((unchecked(475507597 * -1521134295 + LineItemID.GetHashCode()) * -1521134295 + InvoiceID.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(ShortDesc)) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(LongDesc)) * -1521134295 + System.Collections.Generic.EqualityComparer<AccountDisplayObjABS>.Default.GetHashCode(ExpenseGLAccount)) * -1521134295 + IsBudgetedItem.GetHashCode()) * -1521134295 + System.Math.Abs(Amount).GetHashCode()) * -1521134295 + CostCenterID.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<CostCenterDisplayObjABS>.Default.GetHashCode(CostCenter)) * -1521134295 + Quantity.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(UnitOfMeasure)) * -1521134295 + Is1099Item.GetHashCode()) * -1521134295 + Adjustment.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(WorkOrderNumber)) * -1521134295 + VendorCredit.GetHashCode()) * -1521134295 + PostingDate.GetHashCode()) * -1521134295 + VendorCodeID.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(VendorLICode)) * -1521134295 + UnitPrice.GetHashCode()) * -1521134295 + GLTransactionID.GetHashCode()) * -1521134295 + ObjectState.GetHashCode()) * -1521134295 + RecNextAmount.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<RentalInvoicePostingCodeAbs>.Default.GetHashCode(RentalPostingCode)) * -1521134295 + System.Collections.Generic.EqualityComparer<RentalOwnerAPAbs>.Default.GetHashCode(RentalOwner)) * -1521134295 + IsDeleted.GetHashCode();
        }
        #endregion

        #region Abstract Methods

        /// <summary>
        /// Each subclass returns its own copy of the line.
        /// </summary>
        public abstract object Clone();

        #endregion
    }
}
