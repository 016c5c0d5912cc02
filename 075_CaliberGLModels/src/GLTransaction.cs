using System;
using System.IO;
using System.Linq;
using System.Runtime.Serialization.Formatters.Binary;
using System.Collections.Generic;

using Abstracts.GL;

namespace Caliber.GLModels
{
    /// <summary>
    /// An encapsulation of one Transaction containing
    /// the records that compose the transaction
    /// </summary>
    [Serializable()]
    public class GLTransaction : GLTransactionABS
    {
        #region Public Variables
        #endregion

        #region "Constructors"


        /// <summary>
        /// This constructor creates a new GLTransaction object
        /// with an empty list of records.  This will
        /// be needed when processing new transactions.
        /// </summary>
        public GLTransaction()
        {
            // GLRecords is never left null, so Validate and AddRange can use it directly.
            this.GLRecords = new List<GLRecordABS>();
        }


        /// <summary>
        /// This constructor is used whenever a new transaction is
        /// created and will be processed through the server
        /// </summary>
        public GLTransaction(int iTransactionID)
        {
            // The transaction id is kept in TCID.
            this.TCID = iTransactionID;
            this.GLRecords = new List<GLRecordABS>();
        }

        /// <summary>
        /// This constructor is used whenever a transaction is transformed into
        /// a GLTransaction object.  It will contain the array of records that
        /// make up the transaction.
        /// </summary>
        /// <param name="iTransactionID"></param>
        /// <param name="oRecords"></param>
        public GLTransaction(int iTransactionID, GLRecordABS[] oRecords)
        {
            this.TCID = iTransactionID;
            this.GLRecords = new List<GLRecordABS>();
            // Records are copied into a new list, so later changes to the array do not change the
            // transaction; a null array throws ArgumentNullException.
            this.GLRecords.AddRange(oRecords);
        }

        /// <summary>
        /// This constructor is used whenever a new transaction is
        /// created and will be processed through the server. It takes
        /// a GLRecord and adds it as part of a new collection.
        /// </summary>
        public GLTransaction(int iTransactionID, GLRecordABS oRecord)
        {
            this.TCID = iTransactionID;
            // A null oRecord is still added, and Validate would then throw NullReferenceException
            // on it.
            this.GLRecords = new List<GLRecordABS> { oRecord };
        }

        #endregion

        #region Public Methods
        #region Other
        /// <summary>
        /// Validate every record in the GLTransaction object.
        /// </summary>
        /// <returns>True indicates success</returns>
        public override bool Validate()
        {
            // Debits must balance credits and every record must pass (GLTransactionABS.Validate).
            return base.Validate();
        }

        /// <summary>
        /// Get a deep copy of the GLTransaction
        /// </summary>
        /// <returns></returns>
        public override object Clone()
        {
            // Deep copies the transaction together with all its records; returns null if any
            // record cannot be serialized.
            try
            {
                using (MemoryStream m = new MemoryStream())
                {
                    if (this.GetType().IsSerializable)
                    {
                        BinaryFormatter formatter = new BinaryFormatter();
                        formatter.Serialize(m, this);
                        m.Position = 0;
                        return formatter.Deserialize(m);
                    }
                    else
                        return null;
                }
            }
            catch
            {
                return null;
            }
        }
        #endregion
    }
    #endregion


}
