/*
 * Display form of an invoice line item. One constructor copies eight fields from an
 * APInvoiceLineItemAbs, and Clone makes a deep copy through binary serialization.
 */
using Abstracts.AP;
using System;
using System.IO;

namespace APBusiness.Models
{
    [Serializable]
    public class APTestLineItemDisplayObj : APTestLineItemDisplayObjABS, ICloneable
    {
        public APTestLineItemDisplayObj()
            : base()
        {
        }

        /// <summary>
        /// A null oLi throws NullReferenceException on the first read.
        /// </summary>
        public APTestLineItemDisplayObj(APInvoiceLineItemAbs oLi)
        {
            InvoiceID = oLi.InvoiceID;
            ShortDesc = oLi.ShortDesc;
            ExpenseGLAccount = oLi.ExpenseGLAccount;
            Amount = oLi.Amount;
            CostCenter = oLi.CostCenter;
            Is1099Item = oLi.Is1099Item;
            VendorCredit = oLi.VendorCredit;
            PostingDate = oLi.PostingDate;
        }


        /// <summary>
        /// Unlike the other Clone methods here, any exception during the round trip is swallowed
        /// and null is returned. Callers must therefore treat null as both a failed copy and a
        /// non-serializable subtype.
        /// </summary>
        public override Object Clone()
        {
            try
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
            catch
            {
                return null;
            }
        }

    }
}
