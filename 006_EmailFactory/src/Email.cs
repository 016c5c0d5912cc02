/*
 * Holds mail server connection fields and a list of per-kind message settings, and stores the
 * whole object graph with BinaryFormatter, either in a per-user file (Save and Load) or in a
 * caller's MemoryStream (SaveGlobal and LoadGlobal). The loaders deserialize a second Email
 * through CustomFormatBinder and copy its server fields and settings into this instance, so the
 * instance is reused rather than replaced. A failure while loading leaves the setting list empty.
 * When no server name is known afterwards, the caller's fallback server is used. Each Setting
 * carries the sender, reply, subject and body for one EmailSettingTypes value.
 */
using System;
using System.Collections;
using System.IO;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;

namespace EmailFactory
{
    [Serializable()]
    public class Email
    {
        private string mSMTPServer;
        /// <summary>
        /// Save writes whatever this list holds, but Load accepts only the types CustomFormatBinder
        /// allows and then casts each element to Setting. Anything else makes the next load fail
        /// and leaves the list empty.
        /// </summary>
        private ArrayList mSettings = new ArrayList();
        private bool mGlobalSetting = false;
        /// <summary>
        /// Field initializers run only when the constructor builds the object; BinaryFormatter does
        /// not run them, so a deserialized Email takes its port and other fields from the stream.
        /// </summary>
        private string mPortNumber = "25";
        private bool mSSL = false;
        private bool mTLS = false;
        private bool mRequiresAuth = false;
        private string mUserName = "";
        private string mPassword = "";
        public string PortNumber
        {
            get { return mPortNumber; }
            set { mPortNumber = value; }
        }
        public bool SSLSetting
        {
            get { return mSSL; }
            set { mSSL = value; }
        }

        public bool TLS
        {
            get { return mTLS; }
            set { mTLS = value; }
        }
        public bool RequiresAuth
        {
            get { return mRequiresAuth; }
            set { mRequiresAuth = value; }
        }
        public string UserName
        {
            get { return mUserName; }
            set { mUserName = value; }
        }
        public string Password
        {
            get { return mPassword; }
            set { mPassword = value; }
        }

        [Serializable()]
        public class Setting 
        {
            /// <summary>
            /// Every string starts empty and every flag false; mType and mSMTPServer are not set
            /// here, so a new Setting has type Alert (value 0) and a null server.
            /// </summary>
            public Setting()
            {
                mFromAddress = "";
                mUseUsersEmailAddress = false;
                mUseManagerEmailAddress = false;
                mFromDisplayName = "";
                mReplyToAddress = "";
                mCCAddresses = "";
                mReturnReceipt = false;
                mSubject = "";
                mBody = "";
                mPortNumber = "25";
                mSSL = false;
                mRequiresAuth = false;
                mUserName = "";
                mPassword = "";
            }

            public string PortNumber
            {
                get { return mPortNumber; }
                set { mPortNumber = value; }
            }
            public bool SSL
            {
                get { return mSSL; }
                set { mSSL = value; }
            }

            public bool RequiresAuth
            {
                get { return mRequiresAuth; }
                set { mRequiresAuth = value; }
            }
            public string UserName
            {
                get { return mUserName; }
                set { mUserName = value; }
            }
            public string Password
            {
                get { return mPassword; }
                set { mPassword = value; }
            }
            /// <summary>
            /// These server fields are separate from the outer Email's fields of the same names; a
            /// loaded Setting keeps them only because the loaders add deserialized Setting objects
            /// as they are.
            /// </summary>
            private string mSMTPServer;
            private string mPortNumber, mUserName, mPassword;
            private bool mSSL, mRequiresAuth;

            public string SMTPServer
            {
                get { return mSMTPServer; }
                set { mSMTPServer = value; }
            }
            /// <summary>
            /// Several names are aliases that share one value: WorkOrder, Order and Maintenance are
            /// all 2. They compare equal and serialize as the same number, and ToString of such a
            /// value may return any of its names. Implicit values run from Alert = 0 to System = 8,
            /// and no member has the value 10 or 11.
            /// </summary>
            public enum EmailSettingTypes
            {
                Alert,
                Compliance,
                Maintenance,
                Delinquency,
                Statement,
                Architectural,
                EscrowDocuments,
                // Names the printing files (074) use.
                Letter,
                System,
                ComplianceLetter = Compliance,
                WorkOrder = Maintenance,
                Escrows = EscrowDocuments,
                // Names the 005 (Caliber) files use.
                GlobalArc = Architectural,
                DelinquencyNotice = Delinquency,
                // Names the 005 (Caliber) files use.
                FormLetterWAttachment = 9,
                FourthAccount = Statement,
                etAuto = Statement,
                // The old setting kinds the main window (005 frmMain) converts.
                DELINQUENCY_GLOBAL = 12,
                PASSWORD_RESET = 13,
                BILLING_GLOBAL = 14,
                SUPPORT = 15,
                DELINQUENCY_NOTICE = 16,
                INVOICE_APPROVAL_REQUEST = 17,
                WELCOME_EMAIL = 18,
                EmailType_Manager = 19,
                // Names the program (005) uses: the same as a member above, or one no member above stands for.
                Order = Maintenance,
                EscrowAgent = EscrowDocuments,
                DelinquencyStatement = Delinquency,
                ArchitecturalDocument = Architectural,
                // Names the program's (005) letter and delinquency forms use.
                Alerts = Alert,
                DelinquencyLetters = Delinquency,
            }
            EmailSettingTypes mType;
            public EmailSettingTypes Type 
            {
                get { return mType; }
                set { mType = value; }
            }
            string mFromAddress;
            public string FromAddress 
            {
                get { return mFromAddress; }
                set { mFromAddress = value; }
            }
            bool mUseUsersEmailAddress;
            public bool UseUsersEmailAddress 
            {
                get { return mUseUsersEmailAddress; }
                set { mUseUsersEmailAddress = value; }
            }
            bool mUseManagerEmailAddress;
            public bool UseManagerEmailAddress 
            {
                get { return mUseManagerEmailAddress; }
                set { mUseManagerEmailAddress = value; }
            }
            string mFromDisplayName;
            public string FromDisplayName 
            {
                get { return mFromDisplayName; }
                set { mFromDisplayName = value; }
            }
            string mReplyToAddress;
            public string ReplyToAddress 
            {
                get { return mReplyToAddress; }
                set { mReplyToAddress = value; }
            }
            string mCCAddresses;
            public string CCAddresses 
            {
                get { return mCCAddresses; }
                set { mCCAddresses = value; }
            }
            bool mReturnReceipt;
            public bool ReturnReceipt 
            {
                get { return mReturnReceipt; }
                set { mReturnReceipt = value; }
            }
            string mSubject;
            public string Subject 
            {
                get { return mSubject; }
                set { mSubject = value; }
            }
            string mBody;
            public string Body 
            {
                get { return mBody; }
                set { mBody = value; }
            }
            /// <summary>
            /// Builds a fresh Setting from the constructor defaults and assigns fields one by one,
            /// so edits to the copy never reach the original. Shared strings are immutable, so
            /// sharing them does not link the two objects.
            /// </summary>
            public Setting Copy()
            {
                Setting s = new Setting();
                s.Type = mType;
                s.FromAddress = mFromAddress;
                s.mUseUsersEmailAddress = mUseUsersEmailAddress;
                s.FromDisplayName = mFromDisplayName;
                s.ReplyToAddress = mReplyToAddress;
                s.mCCAddresses = mCCAddresses;
                s.ReturnReceipt = mReturnReceipt;
                s.Subject = mSubject;
                s.Body = mBody;
                return s;
            }
        }
        public string SMTPServer
        {
            get { return mSMTPServer; }
            set { mSMTPServer = value; }
        }
        public ArrayList Settings
        {
            get { return mSettings; }
            set { mSettings = value; }
        }
        /// <summary>
        /// Only the flag is set here; all other fields come from their initializers.
        /// </summary>
        public Email(bool GlobalSetting)
        {
            mGlobalSetting = GlobalSetting;
        }
        /// <summary>
        /// A per-user path in the program's folder under the roaming application data folder; Save
        /// makes the folder when it is missing.
        /// </summary>
        string SettingsFilePath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber", "emailsettings.bin");
        /// <summary>
        /// Reads the file only if it exists. Otherwise the current fields stay as they are and only
        /// the server fallback at the end applies.
        /// </summary>
        public void Load(string globalSMTP)
        {
            if (File.Exists(SettingsFilePath))
            {
                try
                {
                    // The list is cleared first, so the loaded settings replace the current ones
                    // instead of being appended to them.
                    mSettings.Clear();
                    FileStream fs = default(FileStream);
                    BinaryFormatter bf = new BinaryFormatter();
                    bf.Binder = new CustomFormatBinder(); 
                    fs = new FileStream(SettingsFilePath, FileMode.Open);
                    Email e;
                    try
                    {
                        // The binder throws SerializationException for unlisted types, and the
                        // outer catch turns that into an empty list; at that point no field has
                        // been copied yet.
                        e = (Email)bf.Deserialize(fs);
                        fs.Flush();
                    }
                    finally
                    {
                        // The stream is closed even if Deserialize throws.
                        fs.Close();
                    }

                    // Fields are copied one at a time. If a later step throws, such as the Setting
                    // cast in the foreach, the values already copied stay while the list is
                    // cleared. SettingsFilePath is not copied, so the path comes from this
                    // instance.
                    mSMTPServer = e.SMTPServer;
                    mPortNumber = e.PortNumber;
                    mSSL = e.SSLSetting;
                    mTLS = e.TLS;
                    mRequiresAuth = e.RequiresAuth;
                    mUserName = e.UserName;
                    mPassword = e.Password;
                    foreach (Setting s in e.Settings)
                    {
                        mSettings.Add(s);
                    }
                }
                catch 
                {
                    mSettings.Clear();
                }
            }
            // This runs whether or not the load succeeded, so with no file, a failed load or a
            // saved blank server, mSMTPServer becomes globalSMTP.
            if (string.IsNullOrEmpty(mSMTPServer))
            {
                mSMTPServer = globalSMTP;
            }
        }
        /// <summary>
        /// Works like Load, but reads from the caller's stream at its current Position. SaveGlobal
        /// leaves that position at the end, so the caller must set ms.Position = 0 first; otherwise
        /// Deserialize throws and the list is emptied. A null stream skips straight to the server
        /// fallback.
        /// </summary>
        public void LoadGlobal(string globalSMTP, MemoryStream ms)
        {
            if (ms != null)
            {
                try
                {
                    mSettings.Clear();
                    BinaryFormatter bf = new BinaryFormatter();
                    bf.Binder = new CustomFormatBinder();
                    Email e = (Email)bf.Deserialize(ms);
                    ms.Flush();
                    // The stream is closed only when loading succeeds; after a failure it stays
                    // open for the caller to dispose.
                    ms.Close();
                    mSMTPServer = e.SMTPServer;
                    mPortNumber = e.PortNumber;
                    mSSL = e.SSLSetting;
                    mTLS = e.TLS;
                    mRequiresAuth = e.RequiresAuth;
                    mUserName = e.UserName;
                    mPassword = e.Password;
                    foreach (Setting s in e.Settings)
                    {
                        mSettings.Add(s);
                    }
                }
                catch (SerializationException)
                {
                    mSettings.Clear();
                }
                catch (Exception)
                {
                    mSettings.Clear();
                }
            }
            if (string.IsNullOrEmpty(mSMTPServer))
            {
                mSMTPServer = globalSMTP;
            }
        }
        /// <summary>
        /// Serializes this whole instance without a binder, including every Setting in the list.
        /// FileMode.Create replaces any earlier file, and CreateDirectory does nothing when the
        /// folder already exists.
        /// </summary>
        public void Save()
        {
            FileStream fs = default(FileStream);
            BinaryFormatter bf = new BinaryFormatter();
            Directory.CreateDirectory(Path.GetDirectoryName(SettingsFilePath));
            fs = new FileStream(SettingsFilePath, FileMode.Create);
            bf.Serialize(fs, this);
            fs.Close();
        }
        /// <summary>
        /// Replaces the caller's variable with a new stream that holds the serialized object,
        /// positioned at its end. A stream the variable held before is not closed here.
        /// </summary>
        public void SaveGlobal(ref MemoryStream ms)
        {
            ms = new MemoryStream();
            BinaryFormatter bf = new BinaryFormatter();
            bf.Serialize(ms, this);
        }
    }
}
