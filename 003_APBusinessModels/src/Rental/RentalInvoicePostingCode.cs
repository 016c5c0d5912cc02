/*
 * Maps a rental invoice posting code row onto an ID and a code string, and can deep-copy itself.
 */
using Abstracts.AR;
using System;
using System.Data;
using System.IO;

namespace APBusiness.Models.Rental
{
    [Serializable]
    public class RentalInvoicePostingCode : RentalInvoicePostingCodeAbs
    {
        public RentalInvoicePostingCode()
            : base()
        {
        }

        /// <summary>
        /// Both columns are optional: DBNull leaves the property at the base type's value. The
        /// PostingCode column feeds PostingCodeString.
        /// </summary>
        public RentalInvoicePostingCode(DataRow dr)
        {
            if (dr["PostingCodeID"] != DBNull.Value)
            {
                PostingCodeID = (int)dr["PostingCodeID"];
            }
            if (dr["PostingCode"] != DBNull.Value)
            {
                PostingCodeString = ((string)dr["PostingCode"]);
            }
        }

        /// <summary>
        /// Binary serialization round trip. Position is reset to 0 because Serialize leaves the
        /// stream at its end, and a non-serializable runtime type yields null.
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
    }
}
