/*
 * Groups the GL lines of one transaction, keyed by TCID and InvoiceID. Validate requires debits
 * and credits to balance before it runs each line's own Validate. GetGLSource reads the source
 * from the first line. Equals compares the two keys plus the line sets, relying on GLRecordABS
 * value equality through List.Contains.
 */
using System.Collections.Generic;
using System.Linq;
using System;

namespace Abstracts.GL
{
    [Serializable]
    public abstract class GLTransactionABS : ICloneable, IEquatable<GLTransactionABS>
    {
        public abstract Object Clone();

        public int TCID { get; set; }
        public List<GLRecordABS> GLRecords { get; set; }
        public int InvoiceID { get; set; }


        /// <summary>
        /// Example: debits of 100.00 against credits of 60.00 and 40.00 balance, so each line is
        /// then checked; an empty list sums 0 = 0 and passes.
        /// </summary>
        public virtual bool Validate()
        {
            if (GLRecords.Where(gl => gl.Debit == true).Sum(d => d.Amount) == GLRecords.Where(gl => gl.Debit == false).Sum(d => d.Amount))
            {
                return GLRecords.TrueForAll(gl => gl.Validate());
            }
            return false;
        }

        /// <summary>
        /// Takes only the first line's Source; returns General for a null or empty list.
        /// </summary>
        public APStatic.Enums.APEnums.GLSources GetGLSource()
        {
            if (GLRecords != null && GLRecords.Count > 0)
            {
                return GLRecords.FirstOrDefault().Source;
            }
            return APStatic.Enums.APEnums.GLSources.General;
        }

        public override bool Equals(object obj)
        {
            if (obj != null && obj.GetType().IsSubclassOf(typeof(GLTransactionABS)))
            {
                return this.Equals((GLTransactionABS)obj);
            }

            return base.Equals(obj);
        }

        /// <summary>
        /// Each line of the other transaction must appear in this one, and each line of this one must
        /// appear in the other. The check is skipped if either list is null.
        /// </summary>
        public bool Equals(GLTransactionABS oTran)
        {
            if (oTran == null)
            {
                return false;
            }

            #region Additional checks
            // Because the check is containment only, it ignores order and repeats, so lines [A, A]
            // and [A] count as equal.
            if (GLRecords != null && oTran.GLRecords != null)
            {
                foreach (var oGLObj in oTran.GLRecords)
                {
                    if (!GLRecords.Contains(oGLObj))
                    {
                        return false;
                    }
                }
                foreach (var oGLObj in GLRecords)
                {
                    if (!oTran.GLRecords.Contains(oGLObj))
                    {
                        return false;
                    }
                }
            }
            #endregion

            return TCID == oTran.TCID && InvoiceID == oTran.InvoiceID;
        }

        /// <summary>
        /// Uses only the two keys; equal transactions always share them, so this stays consistent
        /// with Equals.
        /// </summary>
        public override int GetHashCode()
        {
            int iHashCode = 1824297826;

            iHashCode = iHashCode * -1521134295 + this.TCID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.InvoiceID.GetHashCode();
            return iHashCode;
        }
    }
}
