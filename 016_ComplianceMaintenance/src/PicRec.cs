/*
 * Holds a picture record; the row constructor reads only the id and the binary column, turning the
 * bytes into Base64 text, or into empty text when the column is database null.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using xNull;

namespace ComplianceMaintenance
{
    public class PicRec
    {

        private int mPicRecID;
        private PicRecTypes mType;
        /// <summary>
        /// Starts as Unit; Type starts at its enum's zero value, and the row constructor reads
        /// neither of them.
        /// </summary>
        private PicRecRefTypes mRefType = PicRecRefTypes.Unit;
        private string mBLOB = "";

        public PicRec()
        {
        }

        public PicRec(DataRow dr)
        {
            mPicRecID = dr["PicRecID"].iNull();
            // Testing the runtime type against DBNull avoids casting a null column to byte[],
            // which would throw.
            if(dr["BlobBinary"].GetType() != typeof(System.DBNull))
            {
                byte[] buffer = (byte[])dr["BlobBinary"];
                // Example: the three bytes 1, 2, 3 become "AQID".
                mBLOB = Convert.ToBase64String(buffer);
                buffer = null;
            }
            else
            {
                mBLOB = "";
            }
        }

        public int PicRecID
        {
            get { return mPicRecID; }
            set { mPicRecID = value; }
        }

        public PicRecTypes Type
        {
            get { return mType; }
            set { mType = value; }
        }

        public PicRecRefTypes RefType
        {
            get { return mRefType; }
            set { mRefType = value; }
        }

        public string BLOB
        {
            get { return mBLOB; }
            set { mBLOB = value; }
        }
    }
}
