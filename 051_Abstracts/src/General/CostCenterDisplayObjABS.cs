/*
 * Display and identity data for a cost center, with value equality and a matching hash code used
 * when GL lines compare their cost centers; subclasses supply cloning.
 */
using System;
using System.Collections.Generic;

namespace Abstracts.General
{
    [Serializable]
    public abstract class CostCenterDisplayObjABS : ICloneable
    {
        public abstract Object Clone();

        public int CostCenterID { get; set; }
        public int ClientID { get; set; }
        public string Name { get; set; } = "";
        public int CostCenterNumber { get; set; }
        public bool IsExpense { get; set; }

        /// <summary>
        /// Returns Name, which is empty by default.
        /// </summary>
        public override string ToString()
        {
            return Name;
        }

        public override bool Equals(object obj)
        {
            // Subclass instances go to the typed overload; other objects compare by reference.
            if (obj != null && obj.GetType().IsSubclassOf(typeof(CostCenterDisplayObjABS)))
            {
                return this.Equals((CostCenterDisplayObjABS)obj);
            }

            return base.Equals(obj);
        }

        /// <summary>
        /// Compares ID, client, number and expense flag; Name is not compared, so a renamed cost
        /// center still equals its old copy.
        /// </summary>
        public bool Equals(CostCenterDisplayObjABS oCostCenter)
        {
            if (oCostCenter == null)
            {
                return false;
            }
            return CostCenterID == oCostCenter.CostCenterID &&
                   ClientID == oCostCenter.ClientID &&
                   CostCenterNumber == oCostCenter.CostCenterNumber &&
                   IsExpense == oCostCenter.IsExpense;
        }


        /// <summary>
        /// Hashes exactly the four fields that Equals compares, leaving Name out as well.
        /// </summary>
        public override int GetHashCode()
        {
            int iHashCode = -497383672;

            iHashCode = iHashCode * -1521134295 + this.CostCenterID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.ClientID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.CostCenterNumber.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.IsExpense.GetHashCode();
            return iHashCode;
        }
    }
}
