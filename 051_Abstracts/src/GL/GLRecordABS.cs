/*
 * Represents one GL posting line: account, optional cost center, amount with a debit or credit
 * flag, source, dates, descriptions, reconcile state and audit fields. Validate is a basic
 * per-line check that GLTransactionABS runs over every line. Value equality compares every field
 * and defers to the account's and cost center's own Equals. GetHashCode folds in the same fields,
 * so lines loaded separately still match in List.Contains and in hashed collections. Subclasses
 * supply cloning.
 */
using System;
using System.Collections.Generic;
using APStatic.Enums;

namespace Abstracts.GL
{

    [Serializable]
    public abstract class GLRecordABS : ICloneable, IEquatable<GLRecordABS>
    {
        public abstract Object Clone();

        public int GLID { get; set; }
        public int ClientID { get; set; }
        public int TransactionID { get; set; }
        public Abstracts.General.AccountDisplayObjABS Account { get; set; }
        public DateTime PostingDate { get; set; }
        public APEnums.GLSources Source { get; set; }
        public bool Debit { get; set; }
        /// <summary>
        /// Validate rejects a negative amount; the side of the entry comes from Debit, not from the
        /// sign.
        /// </summary>
        public decimal Amount { get; set; } = 0.00M;
        public Abstracts.General.CostCenterDisplayObjABS CostCenterDisplay { get; set; }
        public string Description { get; set; } = "";
        public bool Reconciled { get; set; }
        public int ReconcileID { get; set; }
        public bool Deleted { get; set; }
        public DateTime CreatedDate { get; set; }
        public int CreatedBy { get; set; }
        public DateTime LastModifiedDate { get; set; }
        public int ModifiedBy { get; set; }
        public string LongDescription { get; set; } = "";

        
        /// <summary>
        /// Fails on a negative Amount, a missing Account or an Account with ID 0; a zero Amount
        /// passes. It is virtual so subclasses can add checks. Example: Amount 25.00 on account ID
        /// 7 passes, and Amount -25.00 fails.
        /// </summary>
        public virtual bool Validate()
        {
            if (this.Amount < 0.0M || this.Account == null || this.Account.AccountID == 0)
            {
                return false;
            }
            return true;
        }

        public override bool Equals(object obj)
        {
            // Any subclass instance goes to the typed overload; other objects compare by
            // reference.
            if (obj != null && obj.GetType().IsSubclassOf(typeof(GLRecordABS)))
            {
                return this.Equals((GLRecordABS)obj);
            }

            return base.Equals(obj);
        }

        public bool Equals(GLRecordABS oRecord)
        {
            if (oRecord == null)
            {
                return false;
            }

            #region Additional checks
            // A null Account on this line matches only a null Account on the other line.
            if (Account == null && oRecord.Account != null)
            {
                return false;
            }
            // AccountDisplayObjABS.Equals returns false when the other Account is null, so a set
            // Account never matches a missing one.
            if (Account != null && !Account.Equals(oRecord.Account))
            {
                return false;
            }
            // A null cost center matches only a null cost center on the other line.
            if (CostCenterDisplay == null && oRecord.CostCenterDisplay != null)
            {
                return false;
            }
            if (CostCenterDisplay != null && !CostCenterDisplay.Equals(oRecord.CostCenterDisplay))
            {
                return false;
            }
            #endregion

            // Dates compare to the tick, so two lines posted on the same day at different times
            // differ; decimal equality treats 10.0 and 10.00 as equal.
            return (GLID == oRecord.GLID &&
                    ClientID == oRecord.ClientID &&
                    TransactionID == oRecord.TransactionID &&
                    PostingDate == oRecord.PostingDate &&
                    Source == oRecord.Source &&
                    Debit == oRecord.Debit &&
                    Amount == oRecord.Amount &&
                    Description == oRecord.Description &&
                    Reconciled == oRecord.Reconciled &&
                    ReconcileID == oRecord.ReconcileID &&
                    Deleted == oRecord.Deleted &&
                    CreatedDate == oRecord.CreatedDate &&
                    CreatedBy == oRecord.CreatedBy &&
                    LastModifiedDate == oRecord.LastModifiedDate &&
                    ModifiedBy == oRecord.ModifiedBy &&
                    LongDescription == oRecord.LongDescription);
        }
        /// <summary>
        /// Combines every field that Equals checks, including Account and CostCenterDisplay through
        /// their own hash codes; a null one contributes 0. Keep this list in step with Equals.
        /// </summary>
        public override int GetHashCode()
        {
            int iHashCode = -1388921117;

            iHashCode = iHashCode * -1521134295 + this.GLID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.ClientID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.TransactionID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + EqualityComparer<General.AccountDisplayObjABS>.Default.GetHashCode(this.Account);
            iHashCode = iHashCode * -1521134295 + this.PostingDate.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.Source.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.Debit.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.Amount.GetHashCode();
            iHashCode = iHashCode * -1521134295 + EqualityComparer<General.CostCenterDisplayObjABS>.Default.GetHashCode(this.CostCenterDisplay);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.Description);
            iHashCode = iHashCode * -1521134295 + this.Reconciled.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.ReconcileID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.Deleted.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.CreatedDate.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.CreatedBy.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.LastModifiedDate.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.ModifiedBy.GetHashCode();
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.LongDescription);
            return iHashCode;
        }
    }
}
