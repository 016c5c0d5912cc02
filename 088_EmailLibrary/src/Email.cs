/*
 * Sends SendGrid email and records sent alerts as notes. SendEmail builds one HTML MailMessage per
 * recipient entry from a stored or supplied EmailSetting. Send checks that message, fills its
 * field codes and passes it to SendGridFuncs, reporting the outcome in an EmailAlertHelper.
 * CreateNote renders a message to .eml bytes with CreateEMLFile and saves them as a document on a
 * note tied to the recipient's vendor, tenant, loan or unit account record. Settings, the beta
 * flag and the API key each sit in a static single-entry cache keyed by connection and user, and
 * the logging switch is read into a static field once.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.IO;
using System.Linq;
using System.Net.Mail;
using System.Reflection;
using System.Threading.Tasks;
using CaliberData;
using CommonClasses;
using EmailLibrary.Classes;
using AlmeVo;
using LoggingService;
using SendGridLibraryStandard;
using SharedObjects;
using static AlmeVo.Enums;
using static AlmeVo.xNullFunctions;
using Serilog;

namespace EmailLibrary
{
    /// <summary>
    /// Each instance is bound to one ConnectionParameters and one provider. customerId, the
    /// category list and the SendGridFuncs client belong to the instance and are filled lazily,
    /// while the caches below are static and shared by every instance.
    /// </summary>
    public class Email
    {
        /// <summary>
        /// Send delivers only when the provider equals SendGrid (0). Default, None, Caliber,
        /// Provider_NotSet, NotSet, Unknown, Undecided and _ingEmail all have the value 0, so they
        /// send through SendGrid as well. AmazonSES (1), SmtpClient (2) and Mailgun (7) get the
        /// "not properly specified" failure status.
        /// </summary>
        public enum EmailProviders
        {
            SendGrid,
            AmazonSES,

            // Names the 005 (Caliber) files use.
            Default = SendGrid,
            SmtpClient = 2,
            _ingEmail = SendGrid,
            // Names the 005 (Caliber) files use.
            None = SendGrid,
            Caliber = SendGrid,
            // A sender whose provider was never chosen (005 frmMain).
            Provider_NotSet = SendGrid,
            NotSet = Provider_NotSet,
            // Names the program (005) uses: the same as a member above, or one no member above stands for.
            Unknown = Provider_NotSet,
            // The name the AP invoice entry form (077) gives it.
            Undecided = Provider_NotSet,
            // The provider the tree's email alert (005) sends through.
            Mailgun = 7,
        }
        /// <summary>
        /// Fixed at construction; Send compares it with SendGrid on every call.
        /// </summary>
        EmailProviders emailProvider;
        /// <summary>
        /// Connection used by every Data object, setting lookup and note save in this instance. Its
        /// connection string, service URL, connection type and user RefID also form the static
        /// cache keys.
        /// </summary>
        private CaliberData.ConnectionParameters cp;

        /// <summary>
        /// The kind of object an email is sent for (the mail form's target); the values are those of
        /// AlmeVo.Enums.ObjectTypes.
        /// </summary>
        public enum CaliberObjectTypes
        {
            Client = 1,
            Group = 2,
        }

        public enum EmailSettingTypes
        {
            Alert,
            Compliance,
            Maintenance,
            Delinquency,
            Statement,
            Architectural,
            Escrow_Document,
            /// <summary>
            /// Value 7. Both GetEmailSetting overloads give this type to the default setting they
            /// build when the query returns no row.
            /// </summary>
            Email_Alert,
            Miscellaneous_Letter,
            Returned_Item_Notice,
            // Names the 005 (Caliber) files use.
            DelinquencyNotice = Delinquency,
            GlobalArc = Architectural,
            _ingEmail = 10,
            // Names the 005 (Caliber) files use.
            FormLetterWAttachment = 11,
            FourthAccount = 12,
            MiscellaneousLetters = Miscellaneous_Letter,
            etAuto = 13,
            // The kinds of sender the main window (005 frmMain) sets up and converts the old settings to; each name is also the sender address prefix.
            DelinquencyClient = 14,
            DelinquencyHOA = 15,
            DelinquencyHomeowner = 16,
            DelinquencyInternal = 17,
            UserPasswordReset = 18,
            NewBilling = 19,
            Support = 20,
            InvoiceApprovalRequest = 21,
            Welcome = 22,
            Company = 23,
            User = 24,
            EmailType_Manager = 25,
            // Names the program (005) uses: the same as a member above, or one no member above stands for.
            IMAP = User,
            NotSet = 27,
            // The contact list (005 frmContacts) opens the mail form on the general email settings.
            EmailSettings = User,
            // Names the program's (005) delinquency, tree and delivery option forms use.
            DelinquencyLetters = Delinquency,
            EmailAlert = Email_Alert,
            EscrowDocuments = Escrow_Document,
        }

        /// <summary>
        /// Stays 0 until Send looks it up from the Alert setting or SendEmail copies it from the
        /// setting it uses. It is passed to Log.Write and to SendGridFuncs.Send.
        /// </summary>
        private int customerId;
        /// <summary>
        /// Category IDs already found by this instance, scanned by FindCategoryID by note type.
        /// GetEmailAlertCategoryID appends an entry after each database lookup, including lookups
        /// that return 0.
        /// </summary>
        private List<EmailAlertCategory> emailAlertCategoryIDs = new List<EmailAlertCategory>();

        /// <summary>
        /// Instance copy of the static flag. When false, the Log.Write calls in Send are skipped,
        /// while the _logger calls still run.
        /// </summary>
        private bool AllowLogging;
        /// <summary>
        /// Null until the first constructor reads Email_logging. After that every later instance in
        /// the process reuses the value, whichever connection it was read through.
        /// </summary>
        private static bool? _allowLogging;
        /// <summary>
        /// Created per instance from this type; each call below adds a MethodName property.
        /// </summary>
        private readonly ILogger _logger;

        //static caches
        private static volatile Tuple<string, bool> _cached_isBeta;
        /// <summary>
        /// The key also includes the setting type, IsGlobal and EmployeeID;
        /// ClearCachedEmailSettings empties it.
        /// </summary>
        private static volatile Tuple<string, EmailSetting> _cached_EmailSetting;
        /// <summary>
        /// Built on this instance's first SendGrid send with the API key current at that moment,
        /// then reused by the instance's later sends.
        /// </summary>
        private SendGridFuncs _sendGridFuncs;
        /// <summary>
        /// Keyed by connection and user only, the same way as _cached_isBeta.
        /// </summary>
        private static volatile Tuple<string, string> _cached_SendGridApiKey;

        /// <summary>Sends through SendGrid, the provider the other callers name.</summary>
        public Email(ConnectionParameters _cp) : this(_cp, EmailProviders.SendGrid) { }

        /// <summary>
        /// Reads the Email_logging setting only while the static flag is still null, so the first
        /// Email constructed decides logging for all later ones. A read that throws sets the flag
        /// to false, and later constructors do not retry.
        /// </summary>
        public Email(ConnectionParameters _cp, EmailProviders _emailProvider)
        {
            _logger = LogService.GetLogger(GetType(), null);
            emailProvider = _emailProvider;
            this.cp = _cp;
            Data d = new Data(cp);
            string eMsg = "";
            string value = "";
            try
            {
                //app setting value to disable logging services
                if (_allowLogging == null)
                {
                    d.GetSettingValue("Email_logging", ref value, ref eMsg);
                    // ToLower makes the test ignore case, so "True" also turns logging on, unlike
                    // Email_beta in IsEmailBeta.
                    _allowLogging = value.ToLower() == "true";
                }
            }
            catch (Exception ex)
            {
                _allowLogging = false;
            }
            this.AllowLogging = (_allowLogging == null) ? false : _allowLogging.Value;
        }
        /// <summary>
        /// Returns the Email_beta setting, which is true only for the exact lowercase text "true".
        /// The answer is cached under the connection key, so the setting is read again only when
        /// the connection or user changes.
        /// </summary>
        public static bool IsEmailBeta(ConnectionParameters _cp)
        {
            string value = "false";
            bool isBeta = false;
            // For user RefID 12 over connection type 1 the key ends in "|1|12"; with no user the
            // last part is 0.
            var key = $"{_cp.ConnectionString}|{_cp.WebServiceURL}|{(int)_cp.ConnectionType}|{_cp.User?.RefID ?? 0}";
            var cached = _cached_isBeta;
            if (cached != null && cached.Item1 == key) return cached.Item2;
            string eMsg = "";
            try
            {
                Data d = new Data(_cp);
                d.GetSettingValue("Email_beta", ref value, ref eMsg);
                isBeta = value == "true";
            }
            catch (Exception ex)
            {
                isBeta = false;
            }

            // Stored after the catch too, so a failed read stays false until the key changes.
            _cached_isBeta = Tuple.Create(key, isBeta);
            return isBeta;
        }
        /// <summary>
        /// Uncached lookup through the GetEmailSetting procedure with the type's integer value, the
        /// global flag and the employee ID; only the first row is used. When the call fails or
        /// returns no rows, it builds a non-global Email_Alert setting whatever type was asked for,
        /// and sets IsNewSetting to true.
        /// </summary>
        public static EmailSetting GetEmailSetting(ConnectionParameters _cp, EmailSettingTypes settingType, bool IsGlobal, int EmployeeID, ref bool IsNewSetting, ref string eMsg)
        {
            IsNewSetting = false;
            Data d = new Data(_cp);
            DataSet settingp = new DataSet();
            EmailSetting setting = null;

            // The ArrayList becomes a typed OleDbParameter array with @EmailType, @IsGlobal and
            // @EmployeeID in this order.
            OleDbParameter[] p = new System.Collections.ArrayList
                    {
                        BuildParam.BuildParam(OleDbType.Integer, (int)settingType, "@EmailType", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDbType.Boolean, IsGlobal, "@IsGlobal", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDbType.Integer, EmployeeID, "@EmployeeID", ParameterDirection.Input, 0)
                    }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];

            if (d.ExecuteSPFill("GetEmailSetting", ref p, "Settings", ref settingp, ref eMsg))
            {
                // The loop breaks after the first row, so any further rows are ignored.
                foreach (DataRow row in settingp.Tables["Settings"].Rows)
                {
                    setting = (new EmailSetting(row));
                    break;
                }
            }
            if (setting == null)
            {
                //the settings table was empty
                if (_cp.User != null)
                {
                    // With a user, FromEmail is first name, a dot and last name: first name "A"
                    // and last name "B" give "A.B". The display name comes from DisplayFL.
                    setting = new EmailSetting((int)EmailSettingTypes.Email_Alert, false, _cp.User.RefID);
                    setting.FromEmail = _cp.User.FirstName + "." + _cp.User.LastName;
                    setting.FromDisplayName = _cp.User.DisplayFL.ToString();
                }
                else
                {
                    // Without a user, the sender is the literal "server" with an empty display
                    // name, and the setting belongs to employee 0.
                    setting = new EmailSetting((int)EmailSettingTypes.Email_Alert, false, 0);
                    setting.FromEmail = "server";
                    setting.FromDisplayName = "";
                }
                IsNewSetting = true;
            }

            return setting;
        }

        /// <summary>
        /// Turns the message into the bytes of an .eml file by having SmtpClient write it to a
        /// pickup directory instead of a server, then reading that file back. Each call uses a new
        /// GUID folder under the user's ApplicationData, so the folder holds the one file Single
        /// expects. Returns null when writing or reading fails. Earlier errors, such as a missing
        /// attachment file, are logged through MethodTimeLogger.Fault and rethrown.
        /// </summary>
        public static byte[] CreateEMLFile(MailMessage _message, List<AttachmentHelper> _attachments)
        {
            // Enter, a stopwatch, Fault with rethrow and Log of the elapsed milliseconds in
            // finally form the timing wrapper each public method here uses. The MethodInfo is
            // looked up by name and exact parameter types, so a signature change must be mirrored
            // in these type arrays.
            MethodTimeLogger.Enter(typeof(Email).GetMethod(nameof(CreateEMLFile), new Type[] { typeof(MailMessage), typeof(List<AttachmentHelper>) }), "Shared.Email");
            var emlMSW = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                byte[] bin = null;

                // Prepare an app-data temp folder for this user, Guid
                string path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber", "EmailAlertsTemp");
                if (!Directory.Exists(path)) Directory.CreateDirectory(path);
                string tempfoldername = Path.Combine(path, Guid.NewGuid().ToString());
                if (!Directory.Exists(tempfoldername)) Directory.CreateDirectory(tempfoldername);

                // Prepare attachments
                _message.Attachments.Clear();
                // The caller's message is changed: its attachments are cleared and replaced by
                // streams for this list. An empty list, as CreateNote passes, yields an .eml
                // without attachments.
                foreach (AttachmentHelper a in _attachments)
                {
                    Stream strm;
                    // Content bytes take priority; a null or empty FileContent falls back to
                    // opening Filename from disk.
                    if (a.FileContent == null || a.FileContent.Length <= 0) strm = new FileStream(a.Filename, FileMode.Open);
                    else strm = new MemoryStream(a.FileContent);
                    _message.Attachments.Add(new Attachment(strm, a.DisplayName));
                }

                using (SmtpClient sc = new SmtpClient())
                {
                    // A pickup folder takes no credentials (and Mono refuses UseDefaultCredentials).
                    sc.DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory;
                    // International format lets the written file carry non-ASCII addresses.
                    sc.DeliveryFormat = SmtpDeliveryFormat.International;
                    sc.PickupDirectoryLocation = tempfoldername;
                    try
                    {
                        sc.Send(_message);
                        // Single throws unless the folder holds exactly one file; the catch below
                        // then returns null.
                        bin = File.ReadAllBytes(Directory.GetFiles(tempfoldername).Single());
                        if (Directory.Exists(tempfoldername))
                        {
                            // The GUID folder is removed only on this successful path.
                            Directory.Delete(tempfoldername, true);
                        }
                    }
                    catch (Exception ex)
                    {
                        bin = null;
                    }
                    finally
                    {
                        // Attachment streams are disposed whether or not the write worked, but the
                        // attachments stay on the message.
                        foreach (Attachment item in _message.Attachments)
                        {
                            item.ContentStream.Dispose();
                        }
                    }
                }
                return bin;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(Email).GetMethod(nameof(CreateEMLFile), new Type[] { typeof(MailMessage), typeof(List<AttachmentHelper>) }), ex);
                throw;
            }
            finally
            {
                emlMSW.Stop();
                MethodTimeLogger.Log(typeof(Email).GetMethod(nameof(CreateEMLFile), new Type[] { typeof(MailMessage), typeof(List<AttachmentHelper>) }), emlMSW.ElapsedMilliseconds, "Shared.Email");
            }
        }

        // Call this after any EmailSetting save operation to free the static cache
        internal static void ClearCachedEmailSettings()
        {
            // Only the settings cache is dropped; the beta flag and API key caches keep their
            // entries. The next call to the private GetEmailSetting queries the database again.
            _cached_EmailSetting = null;
        }

        /// <summary>
        /// Same query as the static overload, but the result is cached under a key that adds
        /// setting type, IsGlobal and EmployeeID to the connection key. The default built for an
        /// empty or failed result is cached too, and served until the key changes or
        /// ClearCachedEmailSettings runs. Callers with the same key get the same EmailSetting
        /// instance, so a change one caller makes to it is seen by the next.
        /// </summary>
        private EmailSetting GetEmailSetting(EmailSettingTypes settingType, bool IsGlobal, int EmployeeID, ref string eMsg)
        {
            EmailSetting setting = null;

            // Caching
            var key = $"{cp.ConnectionString}|{cp.WebServiceURL}|{(int)cp.ConnectionType}|{cp.User?.RefID ?? 0}|{(int)settingType}|{IsGlobal}|{EmployeeID}";
            var cached = _cached_EmailSetting;
            if (cached != null && cached.Item1 == key) return cached.Item2;

            DataSet dsSettings = new DataSet();
            Data d = new Data(cp);
            OleDbParameter[] p = new System.Collections.ArrayList
            {
                BuildParam.BuildParam(OleDbType.Integer, (int)settingType, "@EmailType", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Boolean, IsGlobal, "@IsGlobal", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDbType.Integer, EmployeeID, "@EmployeeID", ParameterDirection.Input, 0)
            }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];

            if (d.ExecuteSPFill("GetEmailSetting", ref p, "Settings", ref dsSettings, ref eMsg))
            {
                foreach (DataRow row in dsSettings.Tables["Settings"].Rows)
                {
                    setting = (new EmailSetting(row));
                    break;
                }
            }
            if (setting == null)
            {
                //the settings table was empty
                setting = new EmailSetting((int)EmailSettingTypes.Email_Alert, false, cp.User.RefID);
                setting.FromEmail = cp.User.FirstName + "." + cp.User.LastName;
                setting.FromDisplayName = cp.User.DisplayFL.ToString();
            }

            _cached_EmailSetting = Tuple.Create(key, setting);
            return setting;
        }

        /// <summary>
        /// Records a sent email as a note on the recipient's record. The message is rendered to
        /// .eml without attachments and stored as the note's document, and each attachment becomes
        /// a sub-document of it. Nothing is saved when rendering returns null or the helper has no
        /// recipient. If an attachment lacked a blob ID, a successful save is followed by reloading
        /// the sub-documents and copying their blob IDs back onto those AttachmentHelper objects.
        /// </summary>
        public bool CreateNote(MailMessage message, List<AttachmentHelper> attachmentFiles, EmailAlertHelper h, string _author)
        {
            MethodTimeLogger.Enter(typeof(Email).GetMethod(nameof(CreateNote), new Type[] { typeof(MailMessage), typeof(List<AttachmentHelper>), typeof(EmailAlertHelper), typeof(string) }), "Shared.Email");
            var entID = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                bool b = false;
                // An empty list is passed, so the .eml holds only headers and body; the
                // attachments are stored separately below.
                var test = CreateEMLFile(message, new List<AttachmentHelper>());
                if (test != null)
                {
                    EmailAlertRecipient r = h.Recipient;
                    // Both lookups accept a null recipient and then return 0.
                    int id = GetID(r);
                    int CategoryID = GetEmailAlertCategoryID(r);
                    // this is the EMAIL NOTE!
                    //the id should be the vendorID or unitAccountID - the GetID() function gets it
                    //the alertType should be the respective ObjectType and NoteTypeType from Shared.Functions.Note
                    //the category will always be "Email Alert"

                    string eMsg = "";
                    if (r != null)
                    {
                        ObjectTypes refTyp;
                        NoteTypes typ;
                        // ContactList and any unlisted type are stored against a unit account,
                        // because GetID has already turned a contact ID into a unit account ID.
                        // Tenant, ContactList and the default case all use the tenant due
                        // diligence note type.
                        switch (r.RefType)
                        {
                            case ObjectTypes.Vendor:
                                refTyp = ObjectTypes.Vendor;
                                typ = NoteTypes.Vendor;
                                break;
                            case ObjectTypes.Tenant:
                                refTyp = ObjectTypes.Tenant;
                                typ = NoteTypes.TenantDueDiligence;
                                break;
                            case ObjectTypes.Loan:
                                refTyp = ObjectTypes.Loan;
                                typ = NoteTypes.Loan;
                                break;
                            case ObjectTypes.ContactList:
                                refTyp = ObjectTypes.UnitAccount;
                                typ = NoteTypes.TenantDueDiligence;
                                break;
                            default:
                                refTyp = ObjectTypes.UnitAccount;
                                typ = NoteTypes.TenantDueDiligence;
                                break;
                        }

                        // Vendors need a VendorNote carrying the vendor ID; every other type uses
                        // a plain Note.
                        Note note = r.RefType == ObjectTypes.Vendor ? new VendorNote(cp) : new Note(cp);
                        if (r.RefType == ObjectTypes.Vendor) ((VendorNote)note).VendorID = r.RefID;
                        note.Author = _author;
                        note.AuthorID = this.cp.User.RefID;
                        note.Category = "Email Alert";
                        note.CategoryID = CategoryID;
                        note.InternalViewOnly = false;
                        // The note shows only the subject: subject "Late fee" gives "Subject:
                        // Late fee", a blank line, then the pointer to the attachment.
                        note.NoteText = $"Subject:  {message.Subject}\r\n\r\nPlease open attachment to view email.";
                        note.NoteDate = DateTime.Now;
                        note.RefID = id;
                        note.RefType = refTyp;
                        // note type
                        note.Type = typ;

                        // add the email attachment
                        Document document = new Document();
                        document.CreatedBy = cp.User.RefID;
                        document.AddedBy = cp.User.FirstName + " " + cp.User.LastName;
                        document.DocTitle = "Email Alert";
                        // The .eml bytes are held in Bin with an empty DocPath and the .eml
                        // extension.
                        document.Bin = test;
                        document.DocPath = "";
                        document.Extension = ".eml";
                        document.State = ObjectStates.New;

                        var addedFileSubDocuments = new List<Tuple<AttachmentHelper, Document>>();
                        bool callloadsubdocs = false;
                        foreach (AttachmentHelper a in attachmentFiles)
                        {
                            // Each attachment becomes a sub-document. Its extension comes from
                            // Filename, or from DisplayName when Filename is null, so "scan.pdf"
                            // gives ".pdf".
                            Document d = new Document()
                            {
                                CreatedBy = cp.User.RefID,
                                AddedBy = cp.User.FirstName + " " + cp.User.LastName,
                                DocTitle = a.DisplayName,
                                DocPath = a.Filename,
                                Extension = (new FileInfo(a.Filename ?? a.DisplayName)).Extension,
                                State = ObjectStates.New
                            };
                            // An attachment that already has a blob ID keeps it and sends no
                            // bytes. Otherwise its content is loaded, and callloadsubdocs marks
                            // that blob IDs must be read back after saving.
                            if (a.DocBlobID != null) d.DocBlobID = a.DocBlobID;
                            else
                            {
                                d.Bin = a.GetFileContent();
                                callloadsubdocs = true;
                            }
                            // Each pair keeps a helper linked to the Document built for it, which
                            // the read-back below matches by ID.
                            addedFileSubDocuments.Add(new Tuple<AttachmentHelper, Document>(a, d));
                        }
                        document.SubDocuments = addedFileSubDocuments.Select(t => t.Item2).ToList();
                        note.Documents.Add(document);
                        if (note.Save(ref eMsg))
                        {
                            if (callloadsubdocs)
                            {
                                //load the subdocs into the documents for the attachments so we can get its blobid
                                document.LoadSubDocuments(cp, ref eMsg, true);

                                // Find the attachmenthelpers that were missing blobids after the call to note.save() and retrieve the blobids using our subdocument reference
                                foreach (var item in addedFileSubDocuments)
                                {
                                    if (item.Item1.DocBlobID == null)
                                    {
                                        Document staleSubdoc = item.Item2;
                                        // The Document built before saving is matched by ID to the
                                        // reloaded sub-document, and that sub-document's blob ID
                                        // is copied to the helper.
                                        Document freshSubdoc = document.SubDocuments.SingleOrDefault(d => d.ID == staleSubdoc.ID);
                                        item.Item1.DocBlobID = freshSubdoc.DocBlobID;
                                    }
                                }
                            }
                        }
                    }



                }
                return b;
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(Email).GetMethod(nameof(CreateNote), new Type[] { typeof(MailMessage), typeof(List<AttachmentHelper>), typeof(EmailAlertHelper), typeof(string) }), ex);
                throw;
            }
            finally
            {
                entID.Stop();
                MethodTimeLogger.Log(typeof(Email).GetMethod(nameof(CreateNote), new Type[] { typeof(MailMessage), typeof(List<AttachmentHelper>), typeof(EmailAlertHelper), typeof(string) }), entID.ElapsedMilliseconds, "Shared.Email");
            }
        }

        /// <summary>
        /// Gives the record ID the note is stored against, which is the recipient's own RefID for
        /// every type except ContactList. There the contact ID is converted through
        /// GetUnitAccountIDFromContactID into a result that starts at 0. A null recipient gives 0.
        /// </summary>
        private int GetID(EmailAlertRecipient r)
        {
            Data d = new Data(cp);
            if (r != null)
            {
                if (r.RefType == ObjectTypes.ContactList)
                {
                    int result = 0;
                    string eMsg = "";
                    OleDbParameter[] p = new System.Collections.ArrayList 
                    { 
                        BuildParam.BuildParam(OleDbType.Integer, r.RefID, "@ContactID", ParameterDirection.Input, 0)
                    }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];
                    d.ExecuteSPScalarInteger("GetUnitAccountIDFromContactID", p, ref result, ref eMsg);
                    return result;
                }
                else return r.RefID;
            }
            else return 0;
        }

        /// <summary>
        /// Finds the note category ID for the recipient's kind. Tenant and contact list recipients
        /// share the tenant due diligence type, loans and vendors have their own, and any other
        /// kind returns 0 without a query.
        /// </summary>
        private int GetEmailAlertCategoryID(EmailAlertRecipient r)
        {
            if (r == null) return 0;
            else
            {
                string result = "";
                int id = 0;
                Data d = new Data(cp);
                NoteTypes nt;
                switch (r.RefType)
                {
                    case ObjectTypes.ContactList:
                    case ObjectTypes.Tenant:
                        nt = NoteTypes.TenantDueDiligence;
                        id = FindCategoryID(nt);
                        break;
                    case ObjectTypes.Loan:
                        nt = NoteTypes.Loan;
                        id = FindCategoryID(nt);
                        break;
                    case ObjectTypes.Vendor:
                        nt = NoteTypes.Vendor;
                        id = FindCategoryID(nt);
                        break;
                    default:
                        return 0;
                }
                // A miss in the instance list queries GetEmailAlertCategoryID with the object type
                // and ref ID, then appends the result. The list is keyed by note type alone, so a
                // second vendor on the same instance reuses the first vendor's category without a
                // query. A 0 result is stored, but FindCategoryID skips it, so that type is
                // queried again next time.
                if (id == 0)
                {
                    //Next, check nd execure to find id, add to emailAlertCategoryIDs if found
                    OleDbParameter[] p = new System.Collections.ArrayList
                    {
                        BuildParam.BuildParam(OleDbType.Integer, r.RefType, "@Type", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDbType.Integer, r.RefID, "@RefID", ParameterDirection.Input, 0)
                    }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];

                    d.ExecuteSPScalarInteger("GetEmailAlertCategoryID", p, ref id, ref result);
                    EmailAlertCategory eac = new EmailAlertCategory();
                    eac.Type = nt;
                    eac.CategoryID = id;
                    emailAlertCategoryIDs.Add(eac);
                }
                return id;
            }
        }

        /// <summary>
        /// Returns the first cached category of this note type whose ID is above 0, or 0 when there
        /// is none.
        /// </summary>
        private int FindCategoryID(NoteTypes nt)
        {
            foreach (EmailAlertCategory eac in emailAlertCategoryIDs)
            {
                if (eac.Type == nt && eac.CategoryID > 0) return eac.CategoryID;
            }
            return 0;
        }

        /// <summary>
        /// Asynchronously send the message
        /// </summary>
        /// <param name="_message">The message</param>
        /// <returns>A task that is sending the messages</returns>
        public Task<EmailAlertHelper> SendAsync(MailMessage _message, List<FieldCodeHelper> _fieldcodes = null, List<AttachmentHelper> _attachments = null, List<string> _embeddedImageFiles = null)
        {
            MethodTimeLogger.Enter(typeof(Email).GetMethod(nameof(SendAsync), new Type[] { typeof(MailMessage), typeof(List<FieldCodeHelper>), typeof(List<AttachmentHelper>), typeof(List<string>) }), "Shared.Email", true);
            var entID = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                // Null-conditional access keeps this log line from throwing on a null message or
                // an empty To list ("none"); Send then produces the failure status.
                _logger
                    .ForContext("MethodName", MethodBase.GetCurrentMethod().Name)
                    .Information("Email.SendAsync | From={From} | To={To} | Subject={Subject}",
                                 _message?.From?.Address,
                                 _message?.To?.Count > 0 ? _message.To[0].Address : "none",
                                 _message?.Subject);

                return Task<EmailAlertHelper>.Factory.StartNew(() => Send(_message, _fieldcodes, _attachments, _embeddedImageFiles));
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(Email).GetMethod(nameof(SendAsync), new Type[] { typeof(MailMessage), typeof(List<FieldCodeHelper>), typeof(List<AttachmentHelper>), typeof(List<string>) }), ex);
                throw;
            }
            finally
            {
                entID.Stop();
                MethodTimeLogger.Log(typeof(Email).GetMethod(nameof(SendAsync), new Type[] { typeof(MailMessage), typeof(List<FieldCodeHelper>), typeof(List<AttachmentHelper>), typeof(List<string>) }), entID.ElapsedMilliseconds, "Shared.Email");
            }
        }

        /// <summary>
        /// Send mail
        /// </summary>
        /// <param name="_message">The message</param>
        /// <returns></returns>
        public EmailAlertHelper Send(MailMessage _message, List<FieldCodeHelper> _fieldcodes, List<AttachmentHelper> _attachments, List<string> _embeddedImageFiles)
        {
            MethodTimeLogger.Enter(typeof(Email).GetMethod(nameof(Send), new Type[] { typeof(MailMessage), typeof(List<FieldCodeHelper>), typeof(List<AttachmentHelper>), typeof(List<string>) }), "Shared.Email", true);
            var entID = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                string eMsg = "";
                string recipientInfo = "unknown email address";
                EmailAlertHelper status;

                try
                {
                    if (_message != null)
                    {
                        if (_message.To.Count == 0)
                        {
                            // The recipient check comes before any lookup, so nothing is read or
                            // sent for a message without To addresses.
                            status = new EmailAlertHelper("Unknown Recipient Name", "Unknown Recipient Email Address");
                            status.Attempted = true;
                            status.Successful = false;
                            status.ErrorMessage = "EMAIL FAILED!  The recipient is missing for this message.";
                            if (AllowLogging) Log.Write(customerId, status.ErrorMessage);
                            _logger
                                .ForContext("MethodName", MethodBase.GetCurrentMethod().Name)
                                .Warning("EMAIL FAILED!  The recipient is missing for this message.  Subject: " + _message.Subject);
                            return status;
                        }
                        else
                        {
                            //update the recipient info to use in any logging output below
                            recipientInfo = _message.To[0].DisplayName + " <" + _message.To[0].Address + ">";
                        }
                    }
                    else
                    {
                        status = new EmailAlertHelper("Invalid Message", "The email message was invalid (null)");
                        status.Attempted = true;
                        status.Successful = false;
                        status.ErrorMessage = "EMAIL FAILED!  The email message was invalid (null).";
                        if (AllowLogging) Log.Write(customerId, status.ErrorMessage);
                        _logger
                            .ForContext("MethodName", MethodBase.GetCurrentMethod().Name)
                            .Warning("EMAIL FAILED!  The email message was invalid (null).");
                        return status;
                    }


                    //we need to get the customer id.  it is used to manage logging at the customer settings level
                    if (customerId == 0)
                    {
                        // Looked up once per instance, from the Alert setting of the current user,
                        // or of employee 0 when there is no user. The lookup goes through the
                        // cached GetEmailSetting, so it can replace that cache's single entry.
                        int OwnerId = 0;
                        if (cp.User != null) OwnerId = cp.User.RefID;
                        var setting = GetEmailSetting(EmailSettingTypes.Alert, false, OwnerId, ref eMsg);
                        customerId = setting.CustomerID;
                    }


                    _logger
                        .ForContext("MethodName", MethodBase.GetCurrentMethod().Name)
                        .Information(
                            "Email.Send | CustomerID={CustomerId} | User={User} | From={From} | To={To} | Subject={Subject} | ServiceUrl={ServiceUrl}",
                            customerId,
                            cp.User?.DisplayFL?.ToString(),
                            _message.From?.Address,
                            string.Join(";", _message.To.Cast<MailAddress>().Select(a => a.Address)),
                            _message.Subject,
                            cp.WebServiceURL
                        );


                    //just to make sure, if fieldcodes are not empty parse all
                    if (_fieldcodes != null)
                    {
                        // Field codes are replaced in the message's own subject and body before
                        // sending. A null list skips this step; an empty list changes nothing.
                        ParseSubjectAndBody(ref _message, _fieldcodes);
                    }

                    //start of switching out provider
                    if (emailProvider == EmailProviders.SendGrid)
                    {
                        // The key is read on every SendGrid send, but it is used only when this
                        // instance's SendGridFuncs is first created.
                        string sendGridApiKey = GetSendGridApiKey(ref eMsg);
                        if (_sendGridFuncs == null)
                        {
                            _sendGridFuncs = new SendGridFuncs(sendGridApiKey);
                        }
                        // The status names only the first To address, even when the message has
                        // several.
                        status = new EmailAlertHelper(_message.To[0].DisplayName, _message.To[0].Address);
                        try
                        {
                            // Attachments and embedded image files go to SendGridFuncs alongside
                            // the MailMessage, together with the customer ID.
                            _sendGridFuncs.Send(_message, _attachments, _embeddedImageFiles, customerId);

                            status.Attempted = true;
                            status.Successful = true;
                            if (AllowLogging) Log.Write(customerId, $"({recipientInfo}) EMAIL SENT SUCCESSFULLY!");
                        }
                        catch (Exception ex)
                        {
                            status.Attempted = true;
                            status.Successful = false;
                            // ErrorMessage holds the full exception text here, stack trace
                            // included; the outer catch below keeps only ex.Message.
                            status.ErrorMessage = ex.ToString();
                            if (AllowLogging)
                                Log.Write(customerId,
                                    $"({recipientInfo}) EMAIL FAILED!  {ex.ToString()}");

                            _logger
                                .ForContext("MethodName", MethodBase.GetCurrentMethod().Name)
                                .Error(ex, $"EMAIL FAILED to {recipientInfo}! Subject: {_message.Subject}");
                        }
                        return status;
                    }
                    else
                    {
                        // Reached for AmazonSES, SmtpClient, Mailgun and any other value than 0.
                        status = new EmailAlertHelper(_message.To[0].DisplayName, _message.To[0].Address);
                        status.Attempted = true;
                        status.Successful = false;
                        status.ErrorMessage = "EMAIL FAILED!  The email provider for this message was not properly specified.";
                        if (AllowLogging)
                            Log.Write(customerId,
                                $"({recipientInfo}) {status.ErrorMessage}");

                        _logger
                                .ForContext("MethodName", MethodBase.GetCurrentMethod().Name)
                                .Error("EMAIL FAILED to " + recipientInfo + "! Subject: " + _message.Subject + " ERROR: " + status.ErrorMessage);
                        return status;
                    }
                }
                catch (Exception ex)
                {
                    // Catches failures from the customer lookup, field-code parsing, the key
                    // lookup or creating SendGridFuncs; the status is still built from the first
                    // To address.
                    status = new EmailAlertHelper(_message.To[0].DisplayName, _message.To[0].Address);
                    status.Attempted = true;
                    status.Successful = false;
                    status.ErrorMessage = ex.Message;
                    if (AllowLogging)
                        Log.Write(customerId,
                            $"({recipientInfo}) EMAIL FAILED!  {status.ErrorMessage}");

                    _logger
                            .ForContext("MethodName", MethodBase.GetCurrentMethod().Name)
                            .Error("EMAIL FAILED to " + recipientInfo + "! Subject: " + _message.Subject + " ERROR: " + status.ErrorMessage);
                    return status;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(Email).GetMethod(nameof(Send), new Type[] { typeof(MailMessage), typeof(List<FieldCodeHelper>), typeof(List<AttachmentHelper>), typeof(List<string>) }), ex);
                throw;
            }
            finally
            {
                entID.Stop();
                MethodTimeLogger.Log(typeof(Email).GetMethod(nameof(Send), new Type[] { typeof(MailMessage), typeof(List<FieldCodeHelper>), typeof(List<AttachmentHelper>), typeof(List<string>) }), entID.ElapsedMilliseconds, "Shared.Email");
            }
        }
        /// <summary>
        /// Reads the first row's key column from GetEmailProviderCredentials and decrypts it with
        /// DECRYPT64. The result is cached under the connection key, so it is read again only when
        /// connection or user changes. With no table or no row, the initial default string is
        /// returned and cached.
        /// </summary>
        private string GetSendGridApiKey(ref string eMsg)
        {
            var key = $"{cp.ConnectionString}|{cp.WebServiceURL}|{(int)cp.ConnectionType}|{cp.User?.RefID ?? 0}";
            var cached = _cached_SendGridApiKey;
            if (cached != null && cached.Item1 == key) return cached.Item2;

            Data d = new Data(cp);
            DataSet creds = new DataSet();
            string apiKey = "YOUR_SENDGRID_API_KEY"; // default
            
            d.ExecuteSPFill("GetEmailProviderCredentials", "Creds", ref creds, ref eMsg);
            if (creds.Tables["Creds"] != null)
            {
                foreach (DataRow row in creds.Tables["Creds"].Rows)
                {
                    apiKey = Encryption.Encryption.DECRYPT64(sNull(row["key"]), "SendGrid");
                    break;
                }
            }

            _cached_SendGridApiKey = Tuple.Create(key, apiKey);
            return apiKey;
        }

        /// <summary>
        /// Sends one message per recipients entry and returns true only when every message was
        /// sent. Each message uses the given subject, body and lists, with the stored or override
        /// setting filling the gaps. It stops at the first failure, returning false with that
        /// status's ErrorMessage, after earlier entries have already gone out; an empty recipients
        /// list gives "No recipients".
        /// </summary>
        public bool SendEmail(EmailSettingTypes _typ, bool _isGlobal, List<string> recipients, List<string> cc, List<AttachmentHelper> attachments, string subject, string body, ref string eMsg, List<FieldCodeHelper> fieldcodes = null, List<string> embeddedimagefiles = null, bool returnreceipt = false, int reftype = -1, int refid = 0, EmailSetting emailOverride = null)
        {
            MethodTimeLogger.Enter(typeof(Email).GetMethod(nameof(SendEmail), new Type[] { typeof(EmailSettingTypes), typeof(bool), typeof(List<string>), typeof(List<string>), typeof(List<AttachmentHelper>), typeof(string), typeof(string), typeof(string).MakeByRefType(), typeof(List<FieldCodeHelper>), typeof(List<string>), typeof(bool), typeof(int), typeof(int), typeof(EmailSetting) }), "Shared.Email", true);
            var entID = System.Diagnostics.Stopwatch.StartNew();
            try
            {
                _logger
                    .ForContext("MethodName", MethodBase.GetCurrentMethod().Name)
                    .Information("Email.SendEmail | Type={Type} | IsGlobal={IsGlobal} | Recipients={Recipients} | Subject={Subject}",
                                _typ, _isGlobal, string.Join(";", recipients), subject);

                //GET DEFAULT SETTING
                EmailSetting setting;
                // Without an override, the stored setting for the type is used. With one, the
                // override supplies sender, reply-to, subject, body, CC addresses and customer ID,
                // and only UseManager comes from the stored setting of the override's own
                // EmailType. That value is written into the override object itself.
                if (emailOverride == null)
                {
                    setting = GetEmailSetting(_typ, _isGlobal, cp.User.RefID, ref eMsg);
                }
                else
                {
                    var setting_type = GetEmailSetting(emailOverride.EmailType, _isGlobal, cp.User.RefID, ref eMsg);
                    setting = emailOverride;
                    setting.UseManager = setting_type.UseManager;
                }
                // A non-zero value here lets Send skip its own customer lookup.
                customerId = setting.CustomerID;


                //ADD AN ADDRESS SET IN THE SETTINGS (NOT COMMON?)
                try
                {
                    // The caller's cc list is extended in place rather than copied. Setting
                    // addresses are trimmed and added unless blank or already present with the
                    // same case.
                    if (cc == null) cc = new List<string>();
                    if (setting.CcAddresses != null && setting.CcAddresses.Count > 0)
                    {
                        foreach (string address in setting.CcAddresses)
                        {
                            if (address.Trim() != "" && !cc.Contains(address.Trim())) cc.Add(address.Trim());
                        }
                    }

                    if (recipients.Count > 0)
                    {
                        foreach (string rec in recipients)
                        {
                            using (MailMessage message = new MailMessage())
                            {
                                //set recipient(s)
                                string[] recipient = rec.Split(';');
                                // An entry may hold several addresses separated by ";", all on one
                                // message: "A;B" gives two To addresses, while two list entries
                                // give two messages. Blank parts are skipped, so an entry of
                                // blanks alone has no To address and Send returns its
                                // missing-recipient failure.
                                if (recipient.Count() > 0)
                                {
                                    for (int i = 0; i < recipient.Count(); i++)
                                    {
                                        if (!string.IsNullOrEmpty(recipient[i].Trim()))
                                        {
                                            message.To.Add(recipient[i].Trim());
                                        }
                                    }
                                }
                                else
                                {
                                    message.To.Add(rec);
                                }
                                //SET cc
                                if (cc != null)
                                {
                                    foreach (string c in cc)
                                    {
                                        // Every message gets the same CC list, so each CC address
                                        // receives one copy per recipients entry.
                                        message.CC.Add(c);
                                    }
                                }

                                //SET SENDER
                                if (setting.From != null)
                                {
                                    message.From = setting.From;
                                }

                                //SET Reply-To
                                if (setting.ReplyTo != null || setting.UseManager)
                                {
                                    // The manager lookup runs only when UseManager is set, reftype
                                    // is 0 or more and refid is above 0. A null result or an
                                    // exception falls back to the setting's ReplyTo, and nothing
                                    // is added when that is null as well.
                                    MailAddress mailAdd = setting.ReplyTo;
                                    if (setting.UseManager && reftype >= 0 && refid > 0)
                                    {
                                        try
                                        {
                                            mailAdd = GetManagerMailAddress(reftype, refid);
                                            if (mailAdd == null) mailAdd = setting.ReplyTo;
                                        }
                                        catch (Exception ex)
                                        { }
                                    }
                                    if (mailAdd != null) message.ReplyToList.Add(mailAdd);
                                }

                                message.Subject = (string.IsNullOrEmpty(subject)) ? setting.Subject : subject;
                                if (string.IsNullOrEmpty(message.Subject))
                                {
                                    message.Subject = " ";//default text, blank creats errors when saving out *.eml when creating a note in library
                                }

                                // The body is sent as HTML, also when it comes from the setting.
                                message.Body = string.IsNullOrEmpty(body) ? setting.Body : body;
                                message.IsBodyHtml = true;
                                // Attachments stay off the MailMessage; Send passes them to
                                // SendGridFuncs separately.
                                message.Attachments.Clear();

                                // Disposition-Notification-To asks the receiving client for a read
                                // receipt sent to the setting's ReplyToEmail.
                                if (returnreceipt) message.Headers.Add("Disposition-Notification-To", setting.ReplyToEmail);

                                // Send runs synchronously here, so the using block can dispose the
                                // message right after.
                                EmailAlertHelper status = Send(message, fieldcodes, attachments, embeddedimagefiles);

                                if (!status.Successful)
                                {
                                    eMsg = status.ErrorMessage;
                                    return false;
                                }
                            }
                        }
                        return true;
                    }
                    else
                    {
                        eMsg = "No recipients";
                        return false;
                    }
                }
                catch (Exception ex)
                {
                    eMsg = ex.Message;
                    _logger
                            .ForContext("MethodName", MethodBase.GetCurrentMethod().Name)
                            .Error(ex, "Email failed; Subject " + subject + ", recipients: " + string.Join("; ", recipients.ToArray()));
                    return false;
                }
            }
            catch (Exception ex)
            {
                MethodTimeLogger.Fault(typeof(Email).GetMethod(nameof(SendEmail), new Type[] { typeof(EmailSettingTypes), typeof(bool), typeof(List<string>), typeof(List<string>), typeof(List<AttachmentHelper>), typeof(string), typeof(string), typeof(string).MakeByRefType(), typeof(List<FieldCodeHelper>), typeof(List<string>), typeof(bool), typeof(int), typeof(int), typeof(EmailSetting) }), ex);
                throw;
            }
            finally
            {
                entID.Stop();
                MethodTimeLogger.Log(typeof(Email).GetMethod(nameof(SendEmail), new Type[] { typeof(EmailSettingTypes), typeof(bool), typeof(List<string>), typeof(List<string>), typeof(List<AttachmentHelper>), typeof(string), typeof(string), typeof(string).MakeByRefType(), typeof(List<FieldCodeHelper>), typeof(List<string>), typeof(bool), typeof(int), typeof(int), typeof(EmailSetting) }), entID.ElapsedMilliseconds, "Shared.Email");
            }
        }

        private List<MailAddress> GetReplyToAddress(List<MailAddress> replytos, bool usemanager, int reftype, int refid)
        {
            if (replytos != null && (replytos.Count > 0 || usemanager == true))
            {
                List<MailAddress> replystolist = replytos;
                if (usemanager && reftype >= 0 && refid > 0)
                {
                    try
                    {
                        MailAddress mailAdd = GetManagerMailAddress(reftype, refid);
                        if (mailAdd != null)
                        {
                            replystolist.Clear();
                            replystolist.Add(mailAdd);
                        }
                    }
                    catch (Exception ex)
                    { }
                }
                return replystolist;
            }
            return null;
        }

        /// <summary>
        /// Runs GetEmployeeAssignment with 0, the object type and the record ID, then builds a
        /// MailAddress from the first row's Email and DisplayName. Returns null when the query
        /// fails, returns no rows, or the MailAddress constructor rejects the first row; later rows
        /// are not tried.
        /// </summary>
        public MailAddress GetManagerMailAddress(int reftype, int refid)
        {
            MailAddress ma = null;
            DataSet ds = new DataSet();
            string eMsg = "";
            if (new Data(cp)
                .SelectFill($"EXEC GetEmployeeAssignment 0, {reftype}, {refid}", "Manager", ref ds, ref eMsg))
            {
                foreach (System.Data.DataRow r in ds.Tables["Manager"].Rows)
                {
                    try
                    {
                        ma = new MailAddress(sNull(r["Email"]), sNull(r["DisplayName"]));
                        break;
                    }
                    catch (Exception ex)
                    { break; }
                }
            }

            return ma;
        }

        /// <summary>
        /// Replaces each field code in subject and body, ignoring case, in list order, so a value
        /// that contains a later code is replaced again. The lowercase copies serve only for
        /// testing and are refreshed after each replacement. Code "[Name]" with value "Owner" turns
        /// subject "Dear [NAME]" into "Dear Owner".
        /// </summary>
        private void ParseSubjectAndBody(ref MailMessage message, List<FieldCodeHelper> fieldcodes)
        {
            //simple find and replace based on case and pattern/code
            string tempsubject = message.Subject.ToLower();
            string tempbody = message.Body.ToLower();
            foreach (FieldCodeHelper f in fieldcodes)
            {
                string rplstr = f.FieldCode.ToLower();
                if (TextContainsFieldCode(tempsubject, rplstr))
                {
                    message.Subject = ReplaceNoCase(message.Subject, f.FieldCode, f.Value);
                    tempsubject = message.Subject.ToLower();
                }
                if (TextContainsFieldCode(tempbody, rplstr))
                {
                    message.Body = ReplaceNoCase(message.Body, f.FieldCode, f.Value);
                    tempbody = message.Body.ToLower();
                }
            }
        }

        /// <summary>
        /// Expects lowercase text and code. Besides a plain match, it accepts markup between the
        /// opening "[" and the rest of the code. For "[name]" in "[&lt;b&gt;name]", "name]" is
        /// found at 4, the last "[" before it is at 0, and the part between is "[&lt;b&gt;".
        /// Nothing follows its last "&gt;", and "[" + "" + "name]" equals the code, so the result
        /// is true.
        /// </summary>
        private bool TextContainsFieldCode(string text, string fc)
        {
            //fieldcode may contain special characters in the display raw string
            //fieldcode may be either [code] no uri codes (possibly) or may be encoded with uri special characters
            //if containing uri characters, remove the uri prefix while testing, then add back prefix
            string origfc = fc;
            if (text.Contains(fc)) return true;
            else
            {
                fc = fc.Substring(1);
                int indx = text.IndexOf(fc);
                int lastindxs = 0;
                string found = "";
                // Only the first occurrence of the code without its "[" is checked. An occurrence
                // at position 0 has no "[" before it and is not matched this way.
                if (indx > 0)
                {
                    lastindxs = text.Substring(0, indx).LastIndexOf("[");
                    if (lastindxs >= 0 && lastindxs < indx)
                    {
                        found = text.Substring(lastindxs, indx - lastindxs);
                        // Text between "[" and the code that does not end in a tag fails: for "[x
                        // name]", found is "[x ", which gives "[[x name]".
                        if ("[" + found.Substring(found.LastIndexOf(">") + 1) + fc == origfc) return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// Returns the code as it actually appears in the text, markup included. For text
        /// "[&lt;b&gt;name]" and code "[Name]" it returns "[" + "&lt;b&gt;" + "Name]", that is
        /// "[&lt;b&gt;Name]", keeping the code's own case after the markup. A plain match returns
        /// the lowercased code. ReplaceNoCase calls it only after TextContainsFieldCode has found
        /// the code.
        /// </summary>
        private string GetFullFieldCodeString(string text, string fc)
        {
            //fieldcode may contain special characters in the display raw string
            //fieldcode may be either [code] no uri codes (possibly) or may be encoded with uri special characters
            //if containing uri characters, remove the uri prefix while testing, then add back prefix
            string origfc = fc;
            text = text.ToLower();
            fc = fc.ToLower();
            if (text.Contains(fc)) return fc;
            else
            {
                fc = fc.Substring(1);
                int indx = text.IndexOf(fc);
                int lastindxs = 0;
                if (indx > 0)
                {
                    lastindxs = text.Substring(0, indx).LastIndexOf("[");
                    if (lastindxs >= 0 && lastindxs < indx) return "[" + text.Substring(lastindxs + 1, indx - lastindxs - 1) + origfc.Substring(1);
                }
            }
            return fc;
        }

        /// <summary>
        /// Replaces the plain code first, then the markup form from GetFullFieldCodeString, one
        /// occurrence per pass. Positions come from a lowercase copy, and the same span is cut from
        /// the original, so surrounding text keeps its case. For "Hi [&lt;b&gt;Name]", code
        /// "[Name]" and value "Owner", the markup form "[&lt;b&gt;name]" is found at 3. Its 9
        /// characters, tag included, are replaced, giving "Hi Owner".
        /// </summary>
        private string ReplaceNoCase(string text, string fc, string val)
        {
            //text may contain special uri characters, search for a matching string before trying to replace 
            string fullfc = GetFullFieldCodeString(text, fc);
            string returnval = text;
            string lowerfc = fc.ToLower();
            // upperfc holds the lowercased markup form.
            string upperfc = fullfc.ToLower();
            string lowerText = returnval.ToLower();
            while (lowerText.Contains(lowerfc) || lowerText.Contains(upperfc))
            {
                int indx = lowerText.IndexOf(lowerfc, StringComparison.Ordinal);
                if (indx >= 0)
                {
                    returnval = returnval.Substring(0, indx) + val + returnval.Substring(indx + fc.Length);
                }
                else
                {
                    indx = lowerText.IndexOf(upperfc, StringComparison.Ordinal);
                    if (indx >= 0)
                    {
                        returnval = returnval.Substring(0, indx) + val + returnval.Substring(indx + fullfc.Length);
                    }
                }
                // Recomputed after every replacement so the next pass searches the updated text.
                lowerText = returnval.ToLower();
            }
            return returnval;
        }
    }
}
