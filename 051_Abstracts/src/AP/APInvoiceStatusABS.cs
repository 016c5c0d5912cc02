/*
 * Holds the on-hold, rejected, voided and AP-posted state of an invoice: each flag has its date,
 * and rejection and void carry extra detail. Equality compares every property, and GetHashCode
 * hashes the same set.
 */
using System;
using APStatic;

namespace Abstracts.AP
{
    [Serializable()]
    public abstract class APInvoiceStatusAbs : ICloneable
    {
        #region Properties

        public bool OnHold { get; set; } = false;
        /// <summary>
        /// The date properties have no initializer and start as DateTime.MinValue; nothing here
        /// sets or clears them when the matching flag changes.
        /// </summary>
        public System.DateTime OnHoldDate { get; set; }
        public bool Rejected { get; set; } = false;
        public System.DateTime RejectedDate { get; set; }
        public int RejectedByID { get; set; } = 0;
        /// <summary>
        /// RejectedBy, RejectedByID and RejectedByType are stored separately, and all three take
        /// part in Equals.
        /// </summary>
        public string RejectedBy { get; set; }
        public string RejectedReason { get; set; }
        public APStatic.Enums.APEnums.RejectedBy RejectedByType { get; set; }
        public bool Voided { get; set; } = false;
        public System.DateTime VoidDate { get; set; }
        public int VoidGLTransactionID { get; set; } = 0;
        public bool APPosted { get; set; } = false;
        public System.DateTime APPostingDate { get; set; }

        #endregion

        #region Overrides

        /// <summary>
        /// Derived types go to the typed overload. Any other object, null included, falls back to
        /// object reference equality.
        /// </summary>
        public override bool Equals(object obj)
        {
            // based off the default equals for objects we check to see if both objects being checked are references to the same object
            // since we are inheriting these objects, they need to be one for one
            if (obj != null && obj.GetType().IsSubclassOf(typeof(APInvoiceStatusAbs)))
                return this.Equals((APInvoiceStatusAbs)obj);
            else
                return base.Equals(obj);
        }
        public bool Equals(APInvoiceStatusAbs oStatus)
        {
            // remove the objects to which we dont have polmorphism
            if (oStatus == null)
                return false;

            // Strings compare ordinally and dates by ticks, so a null RejectedReason and an empty
            // one are unequal.
            return this.OnHold == oStatus.OnHold
            && this.OnHoldDate == oStatus.OnHoldDate
            && this.Rejected == oStatus.Rejected
            && this.RejectedDate == oStatus.RejectedDate
            && this.RejectedByID == oStatus.RejectedByID
            && this.RejectedBy == oStatus.RejectedBy
            && this.RejectedReason == oStatus.RejectedReason
            && this.RejectedByType == oStatus.RejectedByType
            && this.Voided == oStatus.Voided
            && this.VoidDate == oStatus.VoidDate
            && this.VoidGLTransactionID == oStatus.VoidGLTransactionID
            && this.APPosted == oStatus.APPosted
            && this.APPostingDate == oStatus.APPostingDate;
        }
        public override int GetHashCode()
        {
            // Mixes the same thirteen properties in declaration order. Strings hash through
            // EqualityComparer<string>.Default, which gives 0 for null, and unchecked lets the
            // overflowing constant seed product compile.
            return (((((((((((unchecked(-1272397803 * -1521134295 + OnHold.GetHashCode()) * -1521134295 + OnHoldDate.GetHashCode()) * -1521134295 + Rejected.GetHashCode()) * -1521134295 + RejectedDate.GetHashCode()) * -1521134295 + RejectedByID.GetHashCode()) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(RejectedBy)) * -1521134295 + System.Collections.Generic.EqualityComparer<string>.Default.GetHashCode(RejectedReason)) * -1521134295 + RejectedByType.GetHashCode()) * -1521134295 + Voided.GetHashCode()) * -1521134295 + VoidDate.GetHashCode()) * -1521134295 + VoidGLTransactionID.GetHashCode()) * -1521134295 + APPosted.GetHashCode()) * -1521134295 + APPostingDate.GetHashCode();
        }
        #endregion

        #region Abstract Methods

        /// <summary>
        /// Each subclass returns its own copy of the status.
        /// </summary>
        public abstract object Clone();

        #endregion
    }
}
