/*
 * Models one selectable column for a custom file, built from a database row and paired with its
 * settings for a given file. The row constructor loads those settings at once, so each such column
 * carries a CustomFileColumnSetting: either the stored one or a blank one tied to its ID. Load
 * errors are flagged in LoadingError and LoadingErrorMsg rather than thrown. Save writes the
 * column through SaveCustomFileColumn and then saves its settings.
 */
using System;
using System.Collections;
using System.Data;
using System.Data.OleDb;
using AlmeVo;


namespace UtilityClasses
{
    public class CustomFileColumn
    {
        private bool mLoadingError;
        /// <summary>
        /// Data-access object built once in the constructor from the connection details and reused
        /// by loading and saving.
        /// </summary>
        private CaliberData.Data mData;
        private int mUserID;
        private CaliberDataProperties mCDP;

        public int CustomColumnID { get; set; }
        public string ColumnName { get; set; }
        public string Description { get; set; }
        public string DataColumnName { get; set; }
        public CustomFileColumnSetting ColumnSettings { get; set; }
        public int CustomFileID { get; set; }
        public bool LoadingError
        {
            get { return mLoadingError; }
            set { mLoadingError = value; }
        }
        public string LoadingErrorMsg { get; set; }
        public bool IsDeleted { get; set; }
        public bool IsDefault { get; set; }

        /// <summary>
        /// Builds an empty column: no settings are loaded, so ColumnSettings stays null and the
        /// user ID stays 0 until they are set.
        /// </summary>
        public CustomFileColumn(CaliberDataProperties cdp)
        {
            mData = new global::CaliberData.Data(cdp.ConnString, cdp.wsURL, cdp.ConnType);
            mCDP = cdp;
        }

        /// <summary>
        /// Copies the column fields from the row, records which file the column belongs to, then
        /// loads the settings for that column and file. CustomFileID must be assigned before
        /// loadColumnSettings runs because the query uses it.
        /// </summary>
        public CustomFileColumn(CaliberDataProperties cdp, DataRow dr, int customFileID, int userID)
        {
            mData = new global::CaliberData.Data(cdp.ConnString, cdp.wsURL, cdp.ConnType);
            mCDP = cdp;
            this.CustomColumnID = (int)(xNullFunctions.iNull(dr["CustomColumnID"]));
            this.ColumnName = xNullFunctions.sNull(dr["ColumnName"]);
            this.Description = xNullFunctions.sNull(dr["Description"]);
            this.DataColumnName = xNullFunctions.sNull(dr["DataColumnName"]);
            this.IsDefault = (bool)(xNullFunctions.bNull(dr["IsDefault"]));
            this.CustomFileID = customFileID;
            mUserID = userID;
            loadColumnSettings();
        }

        /// <summary>
        /// Queries LoadCustomFileColumnSettings by column and file ID. With several rows each
        /// replaces the last, so the final row's settings win. With none, a blank settings object
        /// carrying this column's ID is made.
        /// </summary>
        private void loadColumnSettings()
        {
            try
            {
                DataSet ds = new DataSet();
                ArrayList paramAL = new ArrayList();
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, CustomColumnID, "@ColumnID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, CustomFileID, "@FileID", ParameterDirection.Input));
                string erMsg = "";
                OleDbParameter[] oParams = (OleDbParameter[])paramAL.ToArray(typeof(OleDbParameter));
                // A failed call leaves ColumnSettings as it was, which for a freshly built column
                // is null.
                if (!mData.ExecuteSPFill("[LoadCustomFileColumnSettings]", ref oParams, "Settings", ref ds, ref erMsg))
                {
                    this.LoadingErrorMsg = erMsg;
                    this.mLoadingError = true;
                    return;

                }

                if (ds.Tables["Settings"].Rows.Count > 0)
                {
                    foreach (DataRow dr in ds.Tables["Settings"].Rows)
                    {
                        CustomFileColumnSetting eColumnSetting = new CustomFileColumnSetting(this.mCDP, dr, this.mUserID);
                        this.ColumnSettings = eColumnSetting;
         
                    }
                }
                else
                {
                    this.ColumnSettings = new CustomFileColumnSetting(this.mCDP, this.mUserID);
                    this.ColumnSettings.CustomColumnID = this.CustomColumnID;
                }
            }
            catch (Exception ex)
            {
                this.LoadingErrorMsg = ex.ToString();
                this.mLoadingError = true;
                return;
            }
        }


        /// <summary>
        /// Saves the column, then its settings. ColumnSettings must be non-null, and ColumnName,
        /// Description and DataColumnName must be non-null because their lengths are read. Returns
        /// false at the first failure, with erMsg set by the data layer or from the exception.
        /// </summary>
        bool Save(ref string erMsg)
        {
            try
            {
                DataSet dData = new DataSet();
                ArrayList paramAL = new ArrayList();
                int outID = 0;
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, this.CustomColumnID, "@CustomColumnID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, this.ColumnName, "@ColumnName", ParameterDirection.Input, ColumnName.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, this.Description, "@Description", ParameterDirection.Input, Description.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, this.DataColumnName, "@DataColumnName", ParameterDirection.Input, DataColumnName.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, this.mUserID, "@UserID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean,IsDeleted,"@IsDeleted",ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, outID, "@NewID", ParameterDirection.InputOutput));
                OleDbParameter[] oParams = (OleDbParameter[])paramAL.ToArray(typeof(OleDbParameter));

                if (!mData.ExecuteSPScalarInteger("[SaveCustomFileColumn]", oParams, ref outID, ref erMsg))
                {
                    return false;
                }
                
                // The column ID is filled in before its settings are saved; a new settings record
                // is given that ID here.
                if (this.CustomColumnID == 0)
                {
                    this.CustomColumnID = outID;
                    this.ColumnSettings.CustomColumnID = outID;
                }
                if (!this.ColumnSettings.Save(ref erMsg))
                {
                    return false;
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
