/*
 * Holds a cost center's ID and name, built empty or from a DataRow with CostCenterId and
 * CostCenter columns. ToString returns the name, which is null when unset.
 */
#region Imports

using System.Data;

#endregion

namespace MCBClasses
{
    public class MCBCostCenter
    {
        #region Public Properties

        public int CostCenterId { get; set; }
        public string CostCenter { get; set; }

        #endregion

        #region Constructors
        public MCBCostCenter() { }

        public MCBCostCenter(DataRow dr)
        {
            CostCenterId = dr.FieldOrDefault<int>("CostCenterId");
            CostCenter = dr.FieldOrDefault<string>("CostCenter");
        }
        #endregion

        #region Overridden Methods

        public override string ToString()
        {
            return CostCenter;
        }

        #endregion
    }
}
