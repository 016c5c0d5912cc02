/*
 * Holds the user's extraction options (client, an optional date range, which note and document
 * categories to include, and how output folders are named) and stores them in a file named
 * NADESettings.bin through DataContractSerializer. Passing true to the constructor reads that file
 * at once through the private Load, which deserializes a separate instance and copies its values
 * into this one. Save writes the current instance back to the same path. Load swallows failures so
 * the defaults stay in place, while Save reports failures through its ref string.
 */
using System;
using System.IO;
using System.Runtime.Serialization;

namespace NotesAndDocsExtractor.Classes
{
    [Serializable]
    public class NADESettings
    {
        #region [ private variables ]

        /// <summary>
        /// Only mSettingsPath gets an initializer here; mFolderPath starts as null until it is set
        /// or loaded.
        /// </summary>
        private string mFolderPath, mSettingsPath = "";
        private int mClientID;
        private bool mUseDates;
        /// <summary>
        /// Both dates default to the day the object is created, so an unconfigured range covers
        /// just today.
        /// </summary>
        private DateTime mStartDate = DateTime.Today;
        private DateTime mEndDate = DateTime.Today;
        private bool mUnitNotes;
        private bool mUnitAccountNotes;
        private bool mCurrentUnitAccounts;
        private bool mPriorUnitAccounts;
        private bool mClientDocuments;
        private bool mGroupDocuments;
        private bool mUnitDocuments;
        private bool mUnitAccountDocuments;
        private bool mViolations;
        private bool mWorkOrders;
        private bool mDelinquency;
        private bool mArchitecturalLetters;
        private bool mArchitecturalDocs;
        private bool mVendorInvoices;
        private bool mAPChecks;
        /// <summary>
        /// Client-folder output is on by default, unlike every other option flag, which starts
        /// false.
        /// </summary>
        private bool mUseClientFolder = true;
        private FolderOptions mFolderOption;

        #endregion


        #region [ constructor ]
        /// <summary>
        /// settingsPath must already end with a directory separator, because the file name is
        /// appended by plain concatenation.
        /// </summary>
        public NADESettings(bool bLoadSettings, string settingsPath)
        {
            // For example, "C:\Data\" gives "C:\Data\NADESettings.bin", but "C:\Data" gives
            // "C:\DataNADESettings.bin".
            mSettingsPath = settingsPath + "NADESettings.bin";

            if (bLoadSettings)
            {
                // A missing or unreadable file leaves every field at its initializer default, and
                // the caller is not told.
                Load();
            }
        }

        #endregion


        #region [ properties ]

        public string FolderPath
        {
            get { return mFolderPath; }
            set { mFolderPath = value; }
        }
        public int ClientID
        {
            get { return mClientID; }
            set { mClientID = value; }
        }

        public bool UseDates
        {
            get { return mUseDates; }
            set { mUseDates = value; }
        }
        public DateTime StartDate
        {
            get { return mStartDate; }
            set { mStartDate = value; }
        }
        public DateTime EndDate
        {
            get { return mEndDate; }
            set { mEndDate = value; }
        }
        public bool UnitNotes
        {
            get { return mUnitNotes; }
            set { mUnitNotes = value; }
        }
        public bool UnitAccountNotes
        {
            get { return mUnitAccountNotes; }
            set { mUnitAccountNotes = value; }
        }
        public bool CurrentUnitAccounts
        {
            get { return mCurrentUnitAccounts; }
            set { mCurrentUnitAccounts = value; }
        }
        public bool PriorUnitAccounts
        {
            get { return mPriorUnitAccounts; }
            set { mPriorUnitAccounts = value; }
        }
        public bool ClientDocuments
        {
            get { return mClientDocuments; }
            set { mClientDocuments = value; }
        }
        public bool GroupDocuments
        {
            get { return mGroupDocuments; }
            set { mGroupDocuments = value; }
        }
        public bool UnitDocuments
        {
            get { return mUnitDocuments; }
            set { mUnitDocuments = value; }
        }
        public bool UnitAccountDocuments
        {
            get { return mUnitAccountDocuments; }
            set { mUnitAccountDocuments = value; }
        }
        public bool Violations
        {
            get { return mViolations; }
            set { mViolations = value; }
        }
        public bool WorkOrders
        {
            get { return mWorkOrders; }
            set { mWorkOrders = value; }
        }
        public bool Delinquency
        {
            get { return mDelinquency; }
            set { mDelinquency = value; }
        }
        public bool ArchitecturalLetters
        {
            get { return mArchitecturalLetters; }
            set { mArchitecturalLetters = value; }
        }
        public bool ArchitecturalDocs
        {
            get { return mArchitecturalDocs; }
            set { mArchitecturalDocs = value; }
        }
        public bool VendorInvoices { get => mVendorInvoices; set => mVendorInvoices = value; }
        public bool APChecks { get => mAPChecks; set => mAPChecks = value; }
        public bool UseClientFolder
        {
            get { return mUseClientFolder; }
            set { mUseClientFolder = value; }
        }
        public FolderOptions FolderOption
        {
            get { return mFolderOption; }
            set { mFolderOption = value; }
        }

        #endregion


        #region [ public methods ]

        // load user's settings
        private void Load()
        {
            try
            {
                FileStream tFileStream;
                DataContractSerializer tSerializer;
                // The temporary instance is built with bLoadSettings false, so creating it cannot
                // start another Load.
                NADESettings tEmployeeSettings = new NADESettings(false, "");

                if (File.Exists(mSettingsPath))
                {
                    // FileMode.Open plus the finally block below ensures the stream is closed even
                    // when ReadObject throws.
                    tFileStream = new FileStream(mSettingsPath, FileMode.Open);
                    tSerializer = new DataContractSerializer(typeof(NADESettings));
                    try
                    {
                        tEmployeeSettings = (NADESettings)tSerializer.ReadObject(tFileStream);
                    }
                    finally
                    {
                        tFileStream.Close();
                    }

                    // Values are copied field by field rather than replacing this object. The
                    // loaded instance's own settings path is never copied, so this object keeps
                    // the path given to its constructor.
                    mFolderPath = tEmployeeSettings.FolderPath;
                    mClientID = tEmployeeSettings.ClientID;
                    mUseDates = tEmployeeSettings.UseDates;
                    mStartDate = tEmployeeSettings.StartDate;
                    mEndDate = tEmployeeSettings.EndDate;
                    mUnitNotes = tEmployeeSettings.UnitNotes;
                    mUnitAccountNotes = tEmployeeSettings.UnitAccountNotes;
                    mCurrentUnitAccounts = tEmployeeSettings.CurrentUnitAccounts;
                    mPriorUnitAccounts = tEmployeeSettings.PriorUnitAccounts;
                    mClientDocuments = tEmployeeSettings.ClientDocuments;
                    mGroupDocuments = tEmployeeSettings.GroupDocuments;
                    mUnitDocuments = tEmployeeSettings.UnitDocuments;
                    mUnitAccountDocuments = tEmployeeSettings.UnitAccountDocuments;
                    mViolations = tEmployeeSettings.Violations;
                    mWorkOrders = tEmployeeSettings.WorkOrders;
                    mDelinquency = tEmployeeSettings.Delinquency;
                    mArchitecturalLetters = tEmployeeSettings.ArchitecturalLetters;
                    mArchitecturalDocs = tEmployeeSettings.ArchitecturalDocs;
                    mFolderOption = tEmployeeSettings.FolderOption;
                    mFolderPath= tEmployeeSettings.FolderPath;
                    mVendorInvoices = tEmployeeSettings.VendorInvoices;
                    mAPChecks = tEmployeeSettings.APChecks;
                    // If reading UseClientFolder throws, the value falls back to its default of
                    // true instead of abandoning the rest of the load.
                    try { mUseClientFolder = tEmployeeSettings.UseClientFolder; } catch { mUseClientFolder = true; }
                }
            }
            catch (Exception e)
            {
                // The exception text is captured into a local and then dropped, so a failed load
                // leaves no trace for the caller.
                string s = e.ToString();
            }
        }

        // save user's settings
        public bool Save(ref string erMsg)
        {
            try
            {
                FileStream tFileStream;
                DataContractSerializer tSerializer;

                // FileMode.Create overwrites an existing settings file or creates a new one, so
                // each save fully replaces the previous contents.
                tFileStream = new FileStream(mSettingsPath, FileMode.Create);
                tSerializer = new DataContractSerializer(typeof(NADESettings));
                try
                {
                    // The whole instance is serialized, including the settings path field itself.
                    tSerializer.WriteObject(tFileStream, this);
                }
                finally
                {
                    tFileStream.Close();
                }
            }
            catch (Exception err)
            {
                // On failure erMsg receives the full exception text, including the stack trace,
                // and the method returns false. On success erMsg is left untouched.
                erMsg = err.ToString();
                return false;
            }

            return true;
        }

        #endregion


        #region [ public enums ]

        /// <summary>
        /// Explicit values pin each option's underlying number, so reordering the members does not
        /// change them.
        /// </summary>
        public enum FolderOptions
        {
            LotNumber = 0,
            UnitNumber = 1,
            Address1 = 2,
            Address1UnitNumber = 3
        }

        #endregion
    }
}
