/*
 * Holds one fine charged on a violation, loaded from a row or filled by hand, and turns its fields
 * into a list of SQL parameters for a save call. The list adds the acting user's id and an output
 * parameter that receives a new id.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using xNull;
using System.Collections;

namespace ComplianceMaintenance
{
    public class ViolationFine
    {

        private int mFineID;
        private int mViolationID;
        private decimal mAmount;
        private DateTime mFineDate;
        /// <summary>
        /// Starts null with the parameterless constructor, unlike the empty-string defaults used in
        /// the other classes.
        /// </summary>
        private string mAuthor;
        private int mARTransID;

        public ViolationFine()
        {
        }

        public ViolationFine(DataRow dr)
        {
            mFineID = dr["FineID"].iNull();
            mViolationID = dr["ViolationID"].iNull();
            // The amount is read as a decimal through decNull.
            mAmount = dr["Amount"].decNull();
            mFineDate = (DateTime)dr["FineDate"].dNull();
            mAuthor = dr["Author"].sNull();
            mARTransID = dr["ARTransID"].iNull();
        }

        public int FineID
        {
            get { return mFineID; }
            set { mFineID = value; }
        }

        public int ViolationID
        {
            get { return mViolationID; }
            set { mViolationID = value; }
        }

        public decimal Amount
        {
            get { return mAmount; }
            set { mAmount = value; }
        }
        public DateTime FineDate
        {
            get { return mFineDate; }
            set { mFineDate = value; }
        }
        public string Author
        {
            get { return mAuthor; }
            set { mAuthor = value; }
        }
        public int ARTransID
        {
            get { return mARTransID; }
            set { mARTransID = value; }
        }

        /// <summary>
        /// Returns an ArrayList of SqlParameter objects, so callers must cast each element back;
        /// the names listed here must match what the command expects.
        /// </summary>
        public ArrayList LoadDBParams(int userid)
        {
            UtilityFunctions oUtil = new UtilityFunctions();
            ArrayList alParams = new ArrayList();

            // FineID is always sent as input, and a fine built with the parameterless constructor
            // sends 0.
            alParams.Add(oUtil.BuildParam(SqlDbType.Int, mFineID, "@FineID"));
            alParams.Add(oUtil.BuildParam(SqlDbType.Int, mViolationID, "@ViolationID"));
            alParams.Add(oUtil.BuildParam(SqlDbType.Decimal, mAmount, "@Amount"));
            // SqlDbType.Date carries only the date part, so any time of day in FineDate is
            // dropped.
            alParams.Add(oUtil.BuildParam(SqlDbType.Date, mFineDate, "@FineDate"));
            // Size becomes the length of the author text, e.g. 5 for "Smith", not 100; a null
            // author is sent as empty text.
            alParams.Add(oUtil.BuildParam(SqlDbType.VarChar, mAuthor ?? string.Empty, "@Author", ParameterDirection.Input, 100));
            alParams.Add(oUtil.BuildParam(SqlDbType.Int, mARTransID, "@ARTransID"));
            alParams.Add(oUtil.BuildParam(SqlDbType.Int, userid, "@UserID"));
            // Output parameter starting at 0 with Size 0; its Value can be read after the command
            // runs.
            alParams.Add(oUtil.BuildParam(SqlDbType.Int, 0, "@NewID", ParameterDirection.Output));

            oUtil = null;
            return alParams;
        }
    }
}
