/*
 * Builds payee objects from database rows and lets them be deep-copied and ordered by name. The
 * single-argument constructor reads the core payee columns strictly. The two-argument constructor
 * reads identity and address columns with null checks. Clone copies the whole object graph through
 * binary serialization, and CompareTo orders payees by DisplayName.
 */
using Abstracts.AP;
using Caliber.Models;
using static AlmeVo.Enums;
using System;
using System.Data;
using System.IO;

namespace APBusiness.Models
{
    [Serializable]
    public class APPayee : Abstracts.AP.APPayeeAbs, IComparable
    {
        #region --constructors--
        public APPayee()
            : base()
        {
        }

        /// <summary>
        /// The first seven columns are unguarded casts, so a DBNull or a wrongly typed value in any
        /// of them throws InvalidCastException.
        /// </summary>
        public APPayee(DataRow dr)
        {
            this.PayeeID = (int)dr["PayeeID"];
            this.PayeeType = (ObjectTypes)(int)dr["PayeeType"];
            this.DisplayName = (string)dr["PayeeName"];
            this.PayeeCode = (string)dr["PayeeCode"];
            this.ClientID = (int)dr["ClientID"];
            this.AllowedPaymentTypes = (int)dr["PaymentTypesAccepted"];
            // Requires1099 is stored as an int. Convert.ToBoolean maps 0 to false and any other
            // value, e.g. 1 or 2, to true.
            this.Requires1099 = Convert.ToBoolean((int)dr["Requires1099"]);
            // InsuranceStatus falls back to 0 for DBNull, and through the catch also for a missing
            // column or a non-int value.
            try
            {
                if (dr["InsuranceStatus"] != DBNull.Value)
                {
                    InsuranceStatus = (int)dr["InsuranceStatus"];
                }
                else
                {
                    InsuranceStatus = 0;
                }
            }
            catch
            {
                InsuranceStatus = 0;
            }
        }

        public APPayee(DataRow dr, bool bloadaddress)
        {
            if (dr["PayeeID"] != DBNull.Value) { PayeeID = (int)dr["PayeeID"]; }
            if (dr["PayeeType"] != DBNull.Value) { PayeeType = (ObjectTypes)(int)dr["PayeeType"]; }
            if (dr["PayeeName"] != DBNull.Value) { DisplayName = (string)dr["PayeeName"]; }
            if (dr["PayeeCode"] != DBNull.Value) { PayeeCode = (string)dr["PayeeCode"]; }
            if (dr["ClientID"] != DBNull.Value) { ClientID = (int)dr["ClientID"]; }
            // Address is assigned before any of its fields are written. The address columns below
            // fill it only where they are not DBNull.
            Address = CreateEmptyClass.GetAddress();
            if (dr["Address1"] != DBNull.Value) { Address.Address1 = (string)dr["Address1"]; }
            if (dr["Address2"] != DBNull.Value) { Address.Address2 = (string)dr["Address2"]; }
            if (dr["City"] != DBNull.Value) { Address.City = (string)dr["City"]; }
            if (dr["State"] != DBNull.Value) { Address.State = (string)dr["State"]; }
            if (dr["Zip"] != DBNull.Value) { Address.Zip = (string)dr["Zip"]; }
            if (dr["Country"] != DBNull.Value) { Address.Country = (string)dr["Country"]; }
            if (dr["UnitNumber"] != DBNull.Value) { Address.UnitNumber = (string)dr["UnitNumber"]; }
        }
        #endregion
        
        /// <summary>
        /// A serialize-then-deserialize round trip produces an independent deep copy. Position is
        /// reset to 0 because Serialize leaves the stream at its end. A runtime type not marked
        /// serializable gets null.
        /// </summary>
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

        /// <summary>
        /// Uses the culture-sensitive string.CompareTo. obj must be an APPayeeAbs. A null obj or a
        /// null DisplayName throws NullReferenceException.
        /// </summary>
        public override int CompareTo(Object obj) => DisplayName.CompareTo(((APPayeeAbs)obj).DisplayName);


    }
}
