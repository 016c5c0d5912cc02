/*
 * Holds one column's output formatting for a custom file (position, field length, fill character
 * and type, quoting, transform, and parsing and formatting text) and saves it through
 * SaveCustomFileColumnSettings. An instance is built either blank or from a row returned by the
 * settings queries, and each keeps its own CaliberData.Data and user ID. CustomFile.Save sets
 * FileID on each instance before calling Save; a new record, one with ID 0, adopts the ID the save
 * returns.
 */
using System;
using System.Collections;
using AlmeVo;
using System.Data;
using System.Data.OleDb;


namespace UtilityClasses
{
    public class CustomFileColumnSetting
    {
        private int mUserID;
        /// <summary>
        /// Data-access object created in the constructor and reused by Save.
        /// </summary>
        private CaliberData.Data mData;

        public int CustomColumnSettingsID { get; set; }
        public int CustomColumnID { get; set; }
        public int Position { get; set; }
        public FieldLengthTypes FieldLengthType { get; set; }
        public int FieldLength { get; set; }
        public string FillChar { get; set; }
        public FillTypes FillType { get; set; }
        public bool DblQuote { get; set; }
        public TransFormTypes TransformType { get; set; }
        public string ParsingExpression { get; set; }
        public string FormattedOutput { get; set; }
        public bool AllowSpecialChars { get; set; }
        public bool InsertDecimal { get; set; }
        /// <summary>
        /// ColumnName, Description and DataColumnName only carry what the row held; Save sends none
        /// of them.
        /// </summary>
        public string ColumnName { get; set; }
        public string Description { get; set; }
        public string DataColumnName { get; set; }
        /// <summary>
        /// FileID is not read from the row; it holds 0 until a caller such as CustomFile.Save
        /// assigns it.
        /// </summary>
        public int FileID { get; set; }
        public bool IsDeleted { get; set; }
 

        /// <summary>
        /// Creates a blank setting: every ID is 0 and the strings are null, so Save treats it as
        /// new and turns the null strings it sends into empty ones.
        /// </summary>
        public CustomFileColumnSetting(CaliberDataProperties cdp, int userID)
        {
            mUserID = userID;
            mData = new CaliberData.Data(cdp.ConnString, cdp.wsURL, cdp.ConnType);
        }
       

        public CustomFileColumnSetting(CaliberDataProperties cdp, DataRow dr, int userID)
        {

            mUserID = userID;
            mData = new global::CaliberData.Data(cdp.ConnString, cdp.wsURL, cdp.ConnType);
            this.DataColumnName = xNullFunctions.sNull(dr["DataColumnName"]);
            this.ColumnName = xNullFunctions.sNull(dr["ColumnName"]);
            // The setting's own ID comes from the CustomFileColumnID column, while CustomColumnID
            // names the column it formats.
            this.CustomColumnSettingsID = (int)(xNullFunctions.iNull(dr["CustomFileColumnID"]));
            this.CustomColumnID = (int)(xNullFunctions.iNull(dr["CustomColumnID"]));
            this.Position = (int)(xNullFunctions.iNull(dr["ColumnPositionID"]));
            this.FieldLengthType = (FieldLengthTypes)(xNullFunctions.iNull(dr["FieldLengthType"]));
            this.FieldLength = (int)(xNullFunctions.iNull(dr["FieldLength"]));
            this.FillChar = xNullFunctions.sNull(dr["FillChar"]);
            this.FillType = (FillTypes)(xNullFunctions.iNull(dr["FillType"]));
            this.DblQuote = (bool)(xNullFunctions.bNull(dr["DblQuote"]));
            this.TransformType = (TransFormTypes)(xNullFunctions.iNull(dr["TransformType"]));
            this.ParsingExpression = xNullFunctions.sNull(dr["ParsingExpression"]);
            this.FormattedOutput = xNullFunctions.sNull(dr["FormattedOutput"]);
            this.AllowSpecialChars = (bool)(xNullFunctions.bNull(dr["AllowSpecialChars"]));
            this.InsertDecimal = (bool)(xNullFunctions.bNull(dr["InsertDecimal"]));
            // An empty fill character becomes a single space, so a row-loaded setting never keeps
            // an empty fill.
            if (FillChar.ToString() == "")
            {
                FillChar = " ";
            }
        }

        /// <summary>
        /// Sends every formatting field and the user ID to SaveCustomFileColumnSettings. Returns
        /// false with a prefixed message on a failed call, or with the exception text if one is
        /// thrown.
        /// </summary>
        public bool Save(ref string erMsg)
        {
            try
            {
                ArrayList paramAL = new ArrayList();
                // Nulls become empty strings so the Length reads below don't throw. A blank-built
                // setting therefore saves an empty fill character, whereas a row-loaded one with
                // no fill saves a space.
                if (FillChar == null)
                {
                    this.FillChar = "";
                }
                if (ParsingExpression == null)
                {
                    this.ParsingExpression = "";
                }
                if (FormattedOutput == null)
                {
                    this.FormattedOutput = "";
                }


                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, CustomColumnSettingsID, "@ColumnSettingsID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, CustomColumnID, "@CustomColumnID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, FileID, "@FileID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, FieldLengthType, "@FieldLengthType", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, FieldLength, "@FieldLength", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, FillChar, "@FillChar", ParameterDirection.Input, FillChar.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, FillType, "@FillType", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, DblQuote, "@DblQuote", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, Position, "@ColumnPositionID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, TransformType, "@TransformType", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, ParsingExpression, "@ParsingExpression", ParameterDirection.Input, ParsingExpression.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, FormattedOutput, "@FormattedOutput", ParameterDirection.Input, FormattedOutput.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, AllowSpecialChars, "@AllowSpecialChars", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, InsertDecimal, "@InsertDecimal", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, IsDeleted, "@IsDeleted", ParameterDirection.Input));

                int outID = 0;
                // Input-output parameter starting at 0; the ID used below comes back through the
                // outID reference of ExecuteSPScalarInteger.
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, outID, "@NewID", ParameterDirection.InputOutput));


                OleDbParameter[] oParams = (OleDbParameter[])paramAL.ToArray(typeof(OleDbParameter));

                if (!mData.ExecuteSPScalarInteger("[SaveCustomFileColumnSettings]", oParams, ref outID, ref erMsg))
                {
                    erMsg = "Error saving Custom File Column Settings" + Environment.NewLine + "Detailed Error: " + erMsg;
                    return false;
                }
                // Only a new record takes the returned ID; an existing one keeps its own even if
                // outID differs.
                if (this.CustomColumnSettingsID == 0)
                {
                    CustomColumnSettingsID = outID;
                }

            }
            catch (Exception ex)
            {
                erMsg = ex.ToString();
                return false;
            }
            return true;
        }
    }
}
