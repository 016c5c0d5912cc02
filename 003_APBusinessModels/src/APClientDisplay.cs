/*
 * Builds a client display record from a client data row and deep copies it through
 * BinaryFormatter. ClientID is required; every other column is copied only when it is not DBNull,
 * leaving the base default otherwise. VendorIDs always starts as an empty list, and an AP account
 * object is created only for a non-zero account ID.
 */
using Abstracts.AP;
using GLEmtpyClasses;
using static AlmeVo.Enums;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;

namespace APBusiness.Models
{
    [Serializable()]
    public class APClientDisplay : APClientDisplayAbs
    {
        public APClientDisplay(DataRow dr)
        {
            // A direct cast, so a DBNull ClientID throws.
            ClientID = (int)dr["ClientID"];

            if (dr["ClientName"] != DBNull.Value) { DisplayName = (string)dr["ClientName"]; }

            if (dr["ClientCode"] != DBNull.Value) { ClientCode = (string)dr["ClientCode"]; }

            if (dr["EnableCentralDisbursing"] != DBNull.Value)
            {
                EnableCentralDisbursing = (bool)dr["EnableCentralDisbursing"];
            }

            if (dr["MainModule"] != DBNull.Value)
            {
                // Unboxes the stored value straight to the enum, so the column's type must match
                // the enum's underlying type.
                this.MainModule = (CaliberMainModules)dr["MainModule"];
            }

            if ((dr["ForceCostCenters"] != DBNull.Value))
            {
                // Convert.ToBoolean also accepts numeric values, unlike the direct bool casts
                // above.
                this.ForceCostCenters = Convert.ToBoolean(dr["ForceCostCenters"]);
            }

            if (dr["APBasis"] != DBNull.Value)
            {
                this.AccountingBasis = (AccountingBasis)dr["APBasis"];
            }

            VendorIDs = new List<int>();

            // An ID of 0 is treated like DBNull, so APAccount is left as the base sets it.
            if (dr["APGLAccountID"] != DBNull.Value && (int)dr["APGLAccountID"] != 0)
            {
                CreateEmptyClasses oEmptyClass = new CreateEmptyClasses();

                APAccount = oEmptyClass.GetAccountObj();

                APAccount.AccountID = (int)dr["APGLAccountID"];
            }

        }

        public override Object Clone()
        {
            using (var ms = new MemoryStream())
            {
                if (this.GetType().IsSerializable)
                {
                    var formatter = new BinaryFormatter();
                    formatter.Serialize(ms, this);
                    // Rewinds the stream so the copy is read from the start.
                    ms.Position = 0;
                    return formatter.Deserialize(ms);
                }
                else
                {
                    return null;
                }
            }
        }

    }
}
