/*
 * Represents one custom output file definition and its column settings, reading and writing them
 * through stored procedures with a CaliberData.Data built from the held CaliberDataProperties. The
 * ID-based constructors load the file row first and then its column settings, because loadColumns
 * queries by the CustomFileID that the row sets. Load failures don't throw; the message lands in
 * mErmsg. Save writes the file record, takes the new ID when the file was unsaved, then stamps
 * that ID on every column setting and saves each in turn. ExtensionFilter and DefaultExt turn the
 * extension type into dialog-filter text and a default extension.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using AlmeVo;
using static AlmeVo.Enums;


namespace UtilityClasses
{
    public class CustomFile
    {
        /// <summary>
        /// Backing list for Columns; it stays null until the first read or assignment.
        /// </summary>
        private List<CustomFileColumnSetting> cols;

        /// <summary>
        /// Never returns null: a null assigned through the setter is replaced by a new empty list
        /// on the next read. loadColumns fills this same list in place.
        /// </summary>
        public List<CustomFileColumnSetting> Columns
        {
            get
            {
                if (cols == null)
                {
                    cols = new List<CustomFileColumnSetting>();
                }
                return  cols;
            }
            set { cols = value; }
        }
        private FileOutputType mFileType;
        private ExtensionType mExtType;
        private int mUserID;

        /// <summary>
        /// Connection details shared by every load and save, and handed on to each column setting
        /// this file creates.
        /// </summary>
        private CaliberDataProperties mCDP;

        public int CustomFileID { get; set; }
        public string FileName { get; set; }
        public string Delimiter { get; set; }
        public bool UseDefaultHeaders { get; set; }
        public bool HeadersEnabled { get; set; }
        public string HeaderString { get; set; }
        public bool FootersEnabled { get; set; }
        public string FooterString { get; set; }
        public bool LineReturnsEnabled { get; set; }
        public string customExtension { get; set; }
        public bool includeBothOwners { get; set; }
        public bool IsDeleted { get; set; }
        public string OutputName { get; set; }
        public AccountNumberTypes AccountNumberType { get; set; }
        public int ChildFileID { get; set; }
        public bool VisibleToCustomer { get; set; }
        public bool IncludePriorOwners { get; set; }
        /// <summary>
        /// Holds the last error text from construction or loading. The loaders write here instead
        /// of throwing, so callers must check it after using an ID-based constructor. A later
        /// failure overwrites an earlier one.
        /// </summary>
        public string mErmsg { get; set; }

        public FileOutputType FileType
        {
            get { return (mFileType); }
            set { mFileType = value; }
        }

        public ExtensionType ExtType
        {
            get
            {
                return mExtType;
            }
            set
            {
                mExtType = value;
            }
        }

        /// <summary>
        /// Builds file-dialog filter text in the form description|pattern. For the custom type a
        /// dot is prefixed only when the stored extension has none anywhere: "dat" gives "Custom
        /// File (*.dat)|*.dat", while "my.dat" is kept as is. An unlisted type yields an empty
        /// string.
        /// </summary>
        public string ExtensionFilter
        {
            get
            {
                string retVal = "";
                switch (mExtType)
                {
                    case ExtensionType.csv:
                        retVal = "CSV File (*.csv)|*.csv";
                        break;
                    case ExtensionType.txt:
                        retVal = "Text File (*.txt)|*.txt";
                        break;
                    case ExtensionType.pan:
                        retVal = "PAN File (*.pan)|*.pan";
                        break;
                    // The xls type maps to the XML filter, matching the .xml that DefaultExt gives
                    // for it.
                    case ExtensionType.xls:
                        retVal = "XML Document (*.xml)|*.xml";
                        break;
                    // This branch reads customExtension, which must be set, since Contains is
                    // called on it.
                    case ExtensionType.custom:
                        string sExt = "";
                        if (!customExtension.Contains("."))
                        {
                            sExt = "." + customExtension;
                        }
                        else
                        {
                            sExt = customExtension;
                        }
                        retVal = "Custom File (*" + sExt + ")|*" + sExt;
                        break;
                    default:
                        break;
                }
                return retVal;
            }
        }

        /// <summary>
        /// Uses the same mapping as ExtensionFilter but returns only the extension, with its dot.
        /// An unlisted type falls back to .txt.
        /// </summary>
        public string DefaultExt
        {
            get
            {
                string retVal = ".txt";
                switch (mExtType)
                {
                    case ExtensionType.csv:
                        retVal = ".csv";
                        break;
                    case ExtensionType.txt:
                        retVal = ".txt";
                        break;
                    case ExtensionType.pan:
                        retVal = ".pan";
                        break;
                    case ExtensionType.xls:
                        retVal = ".xml";
                        break;
                    case ExtensionType.custom:
                        string sExt = "";
                        if (!customExtension.Contains("."))
                        {
                            sExt = "." + customExtension;
                        }
                        else
                        {
                            sExt = customExtension;
                        }
                        retVal = sExt;
                        break;
                    default:
                        break;
                }
                return retVal;
            }
        }

        /// <summary>
        /// Starts an unsaved file: nothing is loaded and CustomFileID stays 0, so Save inserts it
        /// and adopts the returned ID.
        /// </summary>
        public CustomFile(int userID, CaliberDataProperties cdp)
        {
            mUserID = userID;
            mCDP = cdp;
        }

        /// <summary>
        /// Loads the file row and then its columns. The order matters because loadColumns queries
        /// by the CustomFileID that loadWithID assigns. If no row is found, the ID stays 0 and the
        /// column query runs with 0.
        /// </summary>
        public CustomFile(int fileID, int userID, CaliberDataProperties cdp)
        {
            mCDP = cdp;
            mUserID = userID;
            loadWithID(fileID);
            // A column-loading failure replaces any message that loadWithID left in mErmsg.
            string erMsg = ""; if (!loadColumns(ref erMsg)) { this.mErmsg = erMsg; }
        }



        /// <summary>
        /// Same as the constructor above, but builds its own CaliberDataProperties from the
        /// separate connection values.
        /// </summary>
        public CustomFile(int fileID, int userID, string connString, string wsURL, ConnectionTypes connType)
        {
            mCDP = new CaliberDataProperties(connString, wsURL, connType);
            mUserID = userID;
            loadWithID(fileID);
            string erMsg = ""; if (!loadColumns(ref erMsg)) { this.mErmsg = erMsg; }
        }

        /// <summary>
        /// Fills the fields from an already-fetched row without querying. Columns stays empty until
        /// loadColumns is called.
        /// </summary>
        public CustomFile(DataRow dr, int userID, CaliberDataProperties cdp)
        {
            this.AssignData(dr);
            mUserID = userID;
            mCDP = cdp;
        }

        /// <summary>
        /// Fetches the file row for fileID through LoadCustomOutputWithID and copies the first
        /// returned row into the fields; any further rows are ignored.
        /// </summary>
        private void loadWithID(int fileID)
        {
            try
            {
                // A negative ID skips the lookup and leaves all fields at their defaults; zero
                // still goes to the database.
                if (fileID < 0)
                {
                    return;
                }
                ArrayList paramAL = new ArrayList();
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, fileID, "@CustomFileID", ParameterDirection.Input, 0));

                OleDbParameter[] oParams = null;
                oParams = (OleDbParameter[])paramAL.ToArray(typeof(OleDbParameter));

                DataSet ds = new DataSet();
                CaliberData.Data dAccess = new CaliberData.Data(this.mCDP.ConnString, this.mCDP.wsURL, this.mCDP.ConnType);
                string erMsg = "";

                // On a failed call the error goes to mErmsg and the fields keep their current
                // values.
                if (!dAccess.ExecuteSPFill("[LoadCustomOutputWithID]", ref oParams, "Outputs", ref ds, ref erMsg))
                {
                    this.mErmsg = erMsg;
                    return;
                }
                foreach (DataRow dr in ds.Tables["Outputs"].Rows)
                {
                    this.AssignData(dr);
                    break;
                }
            }
            catch (Exception ex)
            {
                this.mErmsg = ex.ToString();
            }
        }

        /// <summary>
        /// Copies every file column from the row, each read through the xNullFunctions helpers and
        /// cast to the property's type. The integer-coded columns become FileOutputType,
        /// ExtensionType and AccountNumberTypes values. If any read throws, fields assigned before
        /// it keep their new values, later ones stay unchanged, and the exception text goes to
        /// mErmsg.
        /// </summary>
        private void AssignData(DataRow dr)
        {
            try
            {
                this.CustomFileID = (int)(xNullFunctions.iNull(dr["CustomFileID"]));
                this.OutputName = xNullFunctions.sNull(dr["OutputName"]);
                this.FileName = xNullFunctions.sNull(dr["CustomFileName"]);
                this.AccountNumberType = (AccountNumberTypes)(xNullFunctions.iNull(dr["AccountNumberType"]));
                this.Delimiter = xNullFunctions.sNull(dr["Delimiter"]);
                this.UseDefaultHeaders = (bool)(xNullFunctions.bNull(dr["UseDefaultHeaders"]));
                this.HeadersEnabled = (bool)(xNullFunctions.bNull(dr["HeadersEnabled"]));
                this.HeaderString = xNullFunctions.sNull(dr["HeaderString"]);
                this.FootersEnabled = (bool)(xNullFunctions.bNull(dr["FootersEnabled"]));
                this.FooterString = xNullFunctions.sNull(dr["FooterString"]);
                this.LineReturnsEnabled = (bool)(xNullFunctions.bNull(dr["LineReturnsEnabled"]));
                this.mFileType = (FileOutputType)(xNullFunctions.iNull(dr["CustomFileType"]));
                this.mExtType = (ExtensionType)(xNullFunctions.iNull(dr["ExtensionType"]));
                this.customExtension = xNullFunctions.sNull(dr["CustomExtension"]);
                this.includeBothOwners = (bool)(xNullFunctions.bNull(dr["IncludeBothOwners"]));
                this.IncludePriorOwners = (bool)(xNullFunctions.bNull(dr["IncludePriorOwners"]));
                this.ChildFileID = (int)(xNullFunctions.iNull(dr["ChildFileID"]));
                this.VisibleToCustomer = (bool)xNullFunctions.bNull(dr["VisibleToCustomer"]);
            }
            catch (Exception ex)
            {
                this.mErmsg = ex.ToString();
            }
        }

        /// <summary>
        /// Reloads the column settings for the current CustomFileID through
        /// LoadAllCustomFileColumnSettings, creating one CustomFileColumnSetting per row with this
        /// file's connection details and user ID. Returns false with erMsg set on a failed call or
        /// an exception.
        /// </summary>
        public bool loadColumns(ref string erMsg)
        {
            try
            {

                DataSet ds = new DataSet();
                CaliberData.Data dAccess = new CaliberData.Data(this.mCDP.ConnString, this.mCDP.wsURL, this.mCDP.ConnType);
                ArrayList paramAL = new ArrayList();
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, CustomFileID, "@FileID", ParameterDirection.Input));
                OleDbParameter[] oParams = (OleDbParameter[])paramAL.ToArray(typeof(OleDbParameter));
                if (!dAccess.ExecuteSPFill("[LoadAllCustomFileColumnSettings]", ref oParams, "settings", ref ds, ref erMsg))
                {
                    return false;
                }
                // The list is cleared only when rows come back. An empty result leaves any
                // settings already in Columns in place, so a file with three loaded settings keeps
                // all three.
                if (ds.Tables["settings"].Rows.Count > 0)
                {
                    this.Columns.Clear();
                    foreach (DataRow dr in ds.Tables["settings"].Rows)
                    {
                        CustomFileColumnSetting eColumnSetting = new CustomFileColumnSetting(this.mCDP, dr, this.mUserID);
                        this.Columns.Add(eColumnSetting);
                    }
                }
              
               
            }
            catch (Exception ex)
            {
                erMsg = ex.ToString();
                return false;
            }
            return true;
        }


        /// <summary>
        /// Writes the file record through SaveCustomFileOutput, then saves each column setting
        /// under the file's ID. All string properties must be non-null because their lengths are
        /// read while building the parameters; a null ends in the catch and a false return.
        /// </summary>
        public bool Save(ref string erMsg)
        {
            try
            {
                CaliberData.Data dAccess = new CaliberData.Data(this.mCDP.ConnString, this.mCDP.wsURL, this.mCDP.ConnType);
                ArrayList paramAL = new ArrayList();
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, CustomFileID, "@CustomFileID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, OutputName, "@OutputName", ParameterDirection.Input, OutputName.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, FileName, "@FileName", ParameterDirection.Input, FileName.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, AccountNumberType, "@AccountNumberType", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, Delimiter, "@Delimiter", ParameterDirection.Input, Delimiter.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, UseDefaultHeaders, "@UseDefaultHeaders", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, HeadersEnabled, "@HeadersEnabled", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, HeaderString, "@HeaderString", ParameterDirection.Input, HeaderString.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, FootersEnabled, "@FootersEnabled", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, FooterString, "@FooterString", ParameterDirection.Input, FooterString.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, LineReturnsEnabled, "@LineReturnsEnabled", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.LongVarChar, customExtension, "@CustomExtension", ParameterDirection.Input, customExtension.Length));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, FileType, "@FileType", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, ExtType, "@ExtType", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, includeBothOwners, "@IncludeBothOwners", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, IncludePriorOwners, "@IncludePriorOwners", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, ChildFileID, "@ChildFileID", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, VisibleToCustomer, "@VisibleToCustomer", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Boolean, IsDeleted, "@IsDeleted", ParameterDirection.Input));
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input));
                int outID = 0;
                // This must stay the last parameter, because the fallback below reads the new ID
                // from the final entry of oParams.
                paramAL.Add(BuildParam.BuildParam(OleDbType.Integer, outID, "@NewID", ParameterDirection.Output));

                OleDbParameter[] oParams = (OleDbParameter[])paramAL.ToArray(typeof(OleDbParameter));
                if (!dAccess.ExecuteSPScalarInteger("[SaveCustomFileOutput]", oParams, ref outID, ref erMsg))
                {
                    erMsg = "Error saving Custom File Settings" + Environment.NewLine + "Detailed Error: " + erMsg;
                    return false;
                }

                // Only an unsaved file (ID 0) adopts the returned ID; an existing file keeps its
                // own.
                if (this.CustomFileID == 0)
                {
                    CustomFileID = outID;
                }
                // If the scalar result gave no positive ID, the value written back into the @NewID
                // output parameter is used instead. Example: outID comes back 0, the output
                // parameter holds 42, and CustomFileID becomes 42.
                if (CustomFileID <= 0)
                {
                    CustomFileID = (int)(xNullFunctions.iNull(oParams[oParams.Length - 1].Value));
                }

                // Every setting is stamped with this file's ID before saving, so each is written
                // under this file whatever FileID it held. The loop stops at the first failing
                // setting; by then the file record and the settings before it have already been
                // written.
                foreach (CustomFileColumnSetting eSetting in this.Columns)
                {
                    eSetting.FileID = CustomFileID;
                    if (!eSetting.Save(ref erMsg))
                    {
                        return false;
                    }
                }
            }
            catch (Exception ex)
            {
                erMsg = ex.ToString();
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns the output name, so the object shows that name wherever it is turned into text.
        /// The result is null when OutputName was never set.
        /// </summary>
        public override string ToString()
        {
            return this.OutputName;
        }

    }
}
