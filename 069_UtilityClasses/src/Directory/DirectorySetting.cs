using System;
using System.Collections;
using System.Data;
using CaliberData;
using AlmeVo;

namespace UtilityClasses.Directory
{
    /// <summary>
    /// Levels for the settings.
    /// If we're storing directory settings for a specific client, it is Level 2
    /// </summary>
    public enum DirectorySettingsLevel
    {
        /// <summary>
        /// Master has value 0, which is also what the row constructor falls back to when
        /// SettingsLevel is null, so a null level loads as a general setting.
        /// </summary>
        Master = 0,
        /// <summary>
        /// Value 1 marks settings stored for one client, identified by ClientID.
        /// </summary>
        ClientMaster = 1,
        // Names the 005 (Caliber) forms pass: the client's own settings, and the signed-in user's.
        Client = ClientMaster,
        LoginLevel = 2
    }

    /// <summary>
    /// Stores display settings for the directory
    /// </summary>
    public class DirectorySetting
    {
        //int vars
        private int mUserID;
        /// <summary>
        /// Stays 0 until a save returns a new ID; Save passes 0 for a record that has not been
        /// stored yet.
        /// </summary>
        private int mSettingsID;
        private DirectorySettingsLevel mSettingsLevel;
        private AlmeVo.Enums.ObjectTypes mSettingsType;
        private int mRefID;
        private int mClientID;

        //bool vars
        private bool mNameEnabled = true;
        /// <summary>
        /// Every display flag starts as true, so an object built with the save constructor shows
        /// every detail unless a flag is turned off.
        /// </summary>
        private bool mMailingAddressEnabled = true;
        private bool mUnitAddressEnabled = true;
        private bool mEmailEnabled = true;
        private bool mPhoneNumberEnabled = true;
        private bool mPhotoEnabled = true;
        /// <summary>
        /// Deletion is not read from the row, so an object loaded from the database always starts
        /// as not deleted and saves back that way unless IsDeleted is set.
        /// </summary>
        private bool mIsDeleted = false;

        private CaliberDataProperties mCDP;

        //Table props
        /// <summary>
        /// SettingsID for entry
        /// </summary>
        public int SettingsID
        {
            get { return mSettingsID; }
            set { mSettingsID = value; }
        }
        /// <summary>
        /// What level is this setting for?
        /// </summary>
        public DirectorySettingsLevel SettingsLevel
        {
            get { return mSettingsLevel; }
            set { mSettingsLevel = value; }
        }
        /// <summary>
        /// What Enums.ObjectType does this setting refer to?
        /// </summary>
        public AlmeVo.Enums.ObjectTypes SettingsType
        {
            get { return mSettingsType; }
            set { mSettingsType = value; }
        }
        /// <summary>
        /// What is the RefID for this setting
        /// </summary>
        public int RefID
        {
            get { return mRefID; }
            set { mRefID = value; }
        }
        /// <summary>
        /// For client specific settings, what client are these settings for?
        /// Level 1 settings do not use this field, as they are general app settings
        /// </summary>
        public int ClientID
        {
            get { return mClientID; }
            set { mClientID = value; }
        }

        /// <summary>
        /// Should this client see the name of the directory member?
        /// </summary>
        public bool NameEnabled
        {
            get { return mNameEnabled; }
            set { mNameEnabled = value; }
        }
        /// <summary>
        /// Should this client see the Mailing Address of the directory member?
        /// </summary>
        public bool MailingAddressEnabled
        {
            get { return mMailingAddressEnabled; }
            set { mMailingAddressEnabled = value; }
        }
        /// <summary>
        /// Should this client see the Unit Address of the directory member?
        /// </summary>
        public bool UnitAddressEnabled
        {
            get { return mUnitAddressEnabled; }
            set { mUnitAddressEnabled = value; }
        }
        /// <summary>
        /// Should this client see the email of the directory member?
        /// </summary>
        public bool EmailEnabled
        {
            get { return mEmailEnabled; }
            set { mEmailEnabled = value; }
        }
        /// <summary>
        /// Should this client see the Phone Number of the directory member?
        /// </summary>
        public bool PhoneNumberEnabled
        {
            get { return mPhoneNumberEnabled; }
            set { mPhoneNumberEnabled = value; }
        }
        /// <summary>
        /// Should this client see the Photo of the directory member?
        /// </summary>
        public bool PhotoEnabled
        {
            get { return mPhotoEnabled; }
            set { mPhotoEnabled = value; }
        }
        /// <summary>
        /// Indicates whether this entry has been deleted
        /// </summary>
        public bool IsDeleted
        {
            get { return mIsDeleted; }
            set { mIsDeleted = value; }
        }

        /// <summary>
        /// Object constructor for saving a new record
        /// </summary>
        /// <param name="UserID">UserID for auditing purposes</param>
        /// <param name="cdp">CaliberDataProperties object</param>
        public DirectorySetting(int UserID, CaliberDataProperties cdp)
        {
            mUserID = UserID;
            mCDP = cdp;
        }

        /// <summary>
        /// Object constructor for an object out of database
        /// </summary>
        /// <param name="dr">DataRow</param>
        /// <param name="UserID">UserID for auditing purposes</param>
        /// <param name="cdp">CaliberDataProperties object</param>
        public DirectorySetting(DataRow dr, int UserID, CaliberDataProperties cdp)
        {
            mUserID = UserID;
            mCDP = cdp;
            // Each null column is read as 0, so a row with a null SettingsID loads as if it had
            // never been saved, and the next Save stores it as a new record.
            mSettingsID = (int)xNullFunctions.iNull(dr["SettingsID"], 0, true);
            // The cast does not check the number, so a level stored outside 0 and 1 still loads as
            // an enum value with no name.
            mSettingsLevel = (DirectorySettingsLevel)xNullFunctions.iNull(dr["SettingsLevel"], 0, true);
            mSettingsType = (Enums.ObjectTypes)xNullFunctions.iNull(dr["Type"], 0, true);
            mRefID = (int)xNullFunctions.iNull(dr["RefID"], 0, true);
            mClientID = (int)xNullFunctions.iNull(dr["ClientID"], 0, true);
            // The same default of 0 applies to the flags, so a null flag column loads as hidden
            // even though new objects default to shown.
            mNameEnabled = (bool)xNullFunctions.bNull(dr["NameEnabled"], 0, true);
            mMailingAddressEnabled = (bool)xNullFunctions.bNull(dr["MailingAddressEnabled"], 0, true);
            mUnitAddressEnabled = (bool)xNullFunctions.bNull(dr["UnitAddressEnabled"], 0, true);
            mEmailEnabled = (bool)xNullFunctions.bNull(dr["EmailEnabled"], 0, true);
            mPhoneNumberEnabled = (bool)xNullFunctions.bNull(dr["PhoneNumberEnabled"], 0, true);
            mPhotoEnabled = (bool)xNullFunctions.bNull(dr["PhotoEnabled"], 0, true);
        }

        /// <summary>
        /// Saves the new or modified record to the database
        /// </summary>
        /// <param name="erMsg">Error Message</param>
        /// <returns>True - Save successful</returns>
        public bool Save(ref string erMsg)
        {
            ArrayList pList = null;
            int newIDVal = 0;

            try
            {
                // A new Data object is built on every save from the connection settings captured
                // in the constructor.
                Data dObj = new Data(mCDP.ConnString, mCDP.wsURL, mCDP.ConnType);
                // The names and order here must match the parameters of SaveDirectorySettings;
                // enum fields are sent as their integer values.
                pList = new ArrayList
                {
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mSettingsID, "@SettingsID", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mSettingsLevel, "@SettingsLevel", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mSettingsType, "@SettingsType", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, mNameEnabled, "@NameEnabled", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, mMailingAddressEnabled, "@MailingAddressEnabled", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, mUnitAddressEnabled, "@UnitAddressEnabled", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, mEmailEnabled, "@EmailEnabled", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, mPhoneNumberEnabled, "@PhoneNumberEnabled", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, mPhotoEnabled, "@PhotoEnabled", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input),
                    BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input)
                };

                // Added after the input list as InputOutput with a starting value of 0, so the
                // procedure can report the ID it assigned.
                pList.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, newIDVal, "@NewID", ParameterDirection.InputOutput));

                System.Data.OleDb.OleDbParameter[] parms = (System.Data.OleDb.OleDbParameter[])pList.ToArray(typeof(System.Data.OleDb.OleDbParameter));

                // newIDVal is passed by reference and receives the ID produced by the procedure;
                // on failure, erMsg holds the detailed error that is wrapped below.
                if (!dObj.ExecuteSPScalarInteger("[SaveDirectorySettings]", parms, ref newIDVal, ref erMsg))
                {
                    erMsg = "Error saving Directory Settings" + Environment.NewLine + "Detailed Error: " + erMsg;
                    return false;
                }
                // The returned ID is kept only for a record that had no ID yet, so saving an
                // existing record never changes its SettingsID.
                if(this.mSettingsID == 0)
                {
                    this.mSettingsID = newIDVal;
                }
            }
            catch (Exception e)
            {
                // Any exception is returned as text in erMsg, including the stack trace, and the
                // method returns false instead of throwing.
                erMsg = e.ToString();
                return false;
            }
            return true;
        }
    }//End class
}
