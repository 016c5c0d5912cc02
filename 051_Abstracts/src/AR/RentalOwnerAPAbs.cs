/*
 * Describes a rental unit row that links owner, tenant, address, unit, cost center and account
 * IDs, with DisplayText as its string form. Equality is by value over all thirteen properties. The
 * hash code combines the same thirteen in the same order, so it stays consistent with equality.
 * Subclasses supply cloning.
 */
using System;
using System.Collections.Generic;

namespace Abstracts.AR
{
    [Serializable]
    public abstract class RentalOwnerAPAbs : ICloneable
    {
        public abstract Object Clone();

        public string ROAccountNumber { get; set; }
        public string RODisplayName { get; set; }
        public string Address1 { get; set; }
        public string Address2 { get; set; }
        public string LotNumber { get; set; }
        public string UnitNumber { get; set; }
        public string TenantAccountNumber { get; set; }
        public string TenantDisplayName { get; set; }
        public string RentalIdentifier { get; set; }
        public int UnitID { get; set; }
        public int CostCenterID { get; set; }
        public int RelevantUnitAccountID { get; set; }
        public string DisplayText { get; set; }

        /// <summary>
        /// Returns DisplayText, which is null when unset because it has no default.
        /// </summary>
        public override string ToString()
        {
            return DisplayText;
        }

        /// <summary>
        /// Forwards any subclass instance to the typed Equals; anything else, such as a string with
        /// the same text, compares by reference and so is unequal.
        /// </summary>
        public override bool Equals(object obj)
        {

            if (obj != null && obj.GetType().IsSubclassOf(typeof(RentalOwnerAPAbs)))
            {
                return this.Equals((RentalOwnerAPAbs)obj);
            }
            return base.Equals(obj);
        }

        /// <summary>
        /// Returns false for null; otherwise compares each field with ==, so strings match only on
        /// exact, case-sensitive content, and two null strings count as equal.
        /// </summary>
        public bool Equals(RentalOwnerAPAbs oRentalOwner)
        {
            if (oRentalOwner == null)
            {
                return false;
            }

            // Example: two rows that are alike except for UnitNumber "12" versus "12A" are
            // unequal, even when their DisplayText is identical.
            return ROAccountNumber == oRentalOwner.ROAccountNumber &&
                    RODisplayName == oRentalOwner.RODisplayName &&
                    Address1 == oRentalOwner.Address1 &&
                    Address2 == oRentalOwner.Address2 &&
                    LotNumber == oRentalOwner.LotNumber &&
                    UnitNumber == oRentalOwner.UnitNumber &&
                    TenantAccountNumber == oRentalOwner.TenantAccountNumber &&
                    TenantDisplayName == oRentalOwner.TenantDisplayName &&
                    RentalIdentifier == oRentalOwner.RentalIdentifier &&
                    UnitID == oRentalOwner.UnitID &&
                    CostCenterID == oRentalOwner.CostCenterID &&
                    RelevantUnitAccountID == oRentalOwner.RelevantUnitAccountID &&
                    DisplayText == oRentalOwner.DisplayText;
        }

        /// <summary>
        /// Starts from a fixed seed, then for each field multiplies the running value by a fixed
        /// factor and adds that field's hash; a null string adds 0 through EqualityComparer. Any
        /// change to the fields in Equals needs the same change here.
        /// </summary>
        public override int GetHashCode()
        {
            int iHashCode = -1039967438;

            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.ROAccountNumber);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.RODisplayName);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.Address1);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.Address2);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.LotNumber);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.UnitNumber);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.TenantAccountNumber);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.TenantDisplayName);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.RentalIdentifier);
            iHashCode = iHashCode * -1521134295 + this.UnitID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.CostCenterID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.RelevantUnitAccountID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.DisplayText);
            return iHashCode;
        }
    }
}
