/*
 * Loads a rental unit's owner and tenant details from a row and decides which of the two the
 * record represents. If both tenant fields are empty it is an owner record, otherwise a tenant
 * record. That choice sets both the unit account ID and the display text. Clone deep-copies the
 * object through binary serialization.
 */
using Abstracts.AR;
using System;
using System.Data;
using System.IO;

namespace APBusiness.Models.Rental
{
    [Serializable]
    public class RentalOwnerAP : RentalOwnerAPAbs
    {
        public RentalOwnerAP()
            : base()
        {
        }

        public RentalOwnerAP(DataRow dr)
        {
            if (dr["ROAccountNumber"] != DBNull.Value) { ROAccountNumber = ((string)dr["ROAccountNumber"]); }
            if (dr["RODisplayName"] != DBNull.Value) { RODisplayName = ((string)dr["RODisplayName"]); }
            if (dr["Address1"] != DBNull.Value) { Address1 = ((string)dr["Address1"]); }
            if (dr["Address2"] != DBNull.Value) { Address2 = ((string)dr["Address2"]); }
            if (dr["LotNumber"] != DBNull.Value) { LotNumber = ((string)dr["LotNumber"]); }
            if (dr["UnitNumber"] != DBNull.Value) { UnitNumber = ((string)dr["UnitNumber"]); }
            if (dr["TenantAccountNumber"] != DBNull.Value) { TenantAccountNumber = ((string)dr["TenantAccountNumber"]); }
            if (dr["TenantDisplayName"] != DBNull.Value) { TenantDisplayName = ((string)dr["TenantDisplayName"]); }
            if (dr["RentalIdentifier"] != DBNull.Value) { RentalIdentifier = ((string)dr["RentalIdentifier"]); }
            if (dr["CostCenterID"] != DBNull.Value) { CostCenterID = (int)dr["CostCenterID"]; }
            if (dr["UnitID"] != DBNull.Value) { UnitID = (int)dr["UnitID"]; }
            // Only exact empty strings count as absent. A DBNull tenant column leaves the property
            // at the base type's value, which takes this branch only if that value is also empty.
            // If just one tenant field is empty, the tenant branch is used.
            if (TenantAccountNumber == "" && TenantDisplayName == "")
            {
                if (dr["ROUnitAccountID"] != DBNull.Value) { RelevantUnitAccountID = ((int)dr["ROUnitAccountID"]); }
                // Example: Address1 "12 Oak St" and RODisplayName "Owner A" give "(O)-12 Oak St
                // Owner A". A null part concatenates as nothing.
                DisplayText = "(O)-" + Address1 + " " + RODisplayName;
            }
            else
            {
                if (dr["TenantUnitAccountID"] != DBNull.Value) { RelevantUnitAccountID = ((int)dr["TenantUnitAccountID"]); }
                DisplayText = "(T)-" + Address1 + " " + TenantDisplayName;
            }
        }

        public override Object Clone()
        {
            using (MemoryStream memStream = new MemoryStream())
            {
                if (GetType().IsSerializable)
                {
                    System.Runtime.Serialization.Formatters.Binary.BinaryFormatter binaryFormatter = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
                    binaryFormatter.Serialize(memStream, this);
                    memStream.Position = 0;
                    return binaryFormatter.Deserialize(memStream);
                }
                return null;
            }
        }
    }
}
