/*
 * Maps a vendor-code setting row onto an object, including the expense GL account and cost center
 * it refers to. Scalar columns are copied only when they are not DBNull. The account and cost
 * center are always rebuilt as new display objects, each holding just a name and an ID from the
 * row. Clone gives an independent copy through binary serialization.
 */
using Abstracts.AP;
using Caliber.Models.General;
using System;
using System.Data;
using System.IO;

namespace APBusiness.Models
{
    [Serializable]
    public class APVendorCodeClientSetting : APVendorCodeClientSettingAbs, ICloneable
    {
        public APVendorCodeClientSetting()
            : base()
        {
        }
        public APVendorCodeClientSetting(DataRow dr)
        {
            if (dr["VendorCodeID"] != DBNull.Value) { VendorCodeID = (int)dr["VendorCodeID"]; }
            if (dr["VendorID"] != DBNull.Value) { VendorID = (int)dr["VendorID"]; }
            if (dr["ClientID"] != DBNull.Value) { ClientID = (int)dr["ClientID"]; }
            if (dr["VendorCode"] != DBNull.Value) { VendorCode = (string)dr["VendorCode"]; }
            if (dr["LinkID"] != DBNull.Value) { LinkID = (int)dr["LinkID"]; }
            if (dr["Description"] != DBNull.Value) { Description = (string)dr["Description"]; }

            // Created even when both account columns are DBNull, so ExpenseGLAccount is never null
            // after this constructor. Only the parts present in the row are filled.
            ExpenseGLAccount = new APAccountDisplayObj();
            if (dr["ExpenseGLAccount"] != DBNull.Value)
            {
                ExpenseGLAccount.AccountName = ((string)dr["ExpenseGLAccount"]);
            }
            if (dr["ExpenseGLAccountID"] != DBNull.Value)
            {
                ExpenseGLAccount.AccountID = ((int)dr["ExpenseGLAccountID"]);
            }

            // The cost center follows the same pattern: the object always exists, with Name and
            // CostCenterID set only where the row has values.
            CostCenter = new CostCenterDisplayObj();
            if (dr["CostCenter"] != DBNull.Value)
            {
                CostCenter.Name = ((string)dr["CostCenter"]);
            }
            if (dr["CostCenterID"] != DBNull.Value)
            {
                CostCenter.CostCenterID = ((int)dr["CostCenterID"]);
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
