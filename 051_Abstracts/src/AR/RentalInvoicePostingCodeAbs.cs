/*
 * A posting code identified by ID and text, with value equality on both, so two separately loaded
 * instances compare equal; subclasses supply cloning.
 */
using System;
using System.Collections.Generic;

namespace Abstracts.AR
{
    [Serializable]
    public abstract class RentalInvoicePostingCodeAbs : ICloneable
    {
        public abstract Object Clone();

        public int PostingCodeID { get; set; }
        public string PostingCodeString { get; set; }

        public override string ToString()
        {
            return PostingCodeString;
        }

        /// <summary>
        /// Any subclass instance goes to the typed overload; other objects, strings included, fall
        /// back to reference equality.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj != null && obj.GetType().IsSubclassOf(typeof(RentalInvoicePostingCodeAbs)))
            {
                return this.Equals((RentalInvoicePostingCodeAbs)obj);
            }


            return base.Equals(obj);
        }

        public bool Equals(RentalInvoicePostingCodeAbs oPostingCode)
        {
            if (oPostingCode == null)
            {
                return false;
            }
            return PostingCodeID == oPostingCode.PostingCodeID &&
                    PostingCodeString == oPostingCode.PostingCodeString;
        }

        /// <summary>
        /// Hashes the same two fields that Equals compares, so equal codes land in the same hash
        /// bucket.
        /// </summary>
        public override int GetHashCode()
        {
            int iHashCode = 1341954382;

            iHashCode = iHashCode * -1521134295 + this.PostingCodeID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.PostingCodeString);
            return iHashCode;
        }
    }
}
