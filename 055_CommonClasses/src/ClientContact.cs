/*
 * Represents a client's contact. It is built either empty or from a DataRow in which every column
 * is optional, and it writes itself back through Data calls to stored procedures. Save writes the
 * main row first, takes the new ID from the output parameter when the contact is new, and then
 * saves the signature, photo, group links, notes, documents, phones and emails under that ID. The
 * phone and email accessors fill their lists from the database when the list is empty. The
 * _signatureSet and _photoSet flags let a null image mean either "delete" or "leave as stored".
 * ClientContactMembership is one group-membership row; LoadMembership fills MemberOf with these
 * rows and Save writes them back.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Drawing;
using System.Drawing.Imaging;
using System.Data;
using System.Data.OleDb;
using System.Linq;
using CaliberData;
using AlmeVo;
using Encryption = BinarySerializer.Encryption;
using ObjectStates = AlmeVo.Enums.ObjectStates;
using ObjectTypes = AlmeVo.Enums.ObjectTypes;

namespace CommonClasses
{
    public class ClientContact
    {
        ConnectionParameters cp;

        public int ClientContactID { get; set; }
        public int ClientID { get; set; }
        public string ClientName { get; set; }
        public int RefType { get; set; }
        public int RefID { get; set; }
        public string Name { get; set; }
        public int NameOption { get; set; }
        public string Company { get; set; }
        public Address Address { get; set; }
        public List<Phone> Phones { get; set; }
        public List<EmailAddress> EmailAddresses { get; set; }
        public bool AllowAccessWeb { get; set; }
        public bool AllowAccessDesktop { get; set; }
        public bool AllowAccessMobile { get; set; }
        public int CredentialsType { get; set; }
        public int LoginID { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public bool AuthorizedSigner { get; set; }
        public bool InvoiceApprover { get; set; }
        /// <summary>
        /// Setting the property also sets _signatureSet, so SaveSignature can tell an assigned or
        /// loaded null apart from an image that was never touched; LoadSignature assigns through
        /// this setter too.
        /// </summary>
        public Bitmap Signature { get { return _signature; } set { _signature = value; _signatureSet = true; } }
        public Bitmap Photo { get { return _photo; } set { _photo = value; _photoSet = true; } }
        Bitmap _signature;
        Bitmap _photo;
        /// <summary>
        /// Only the Signature and Photo setters set these flags and nothing clears them, so after
        /// one load or assignment a later null is saved as a deletion.
        /// </summary>
        bool _signatureSet;
        bool _photoSet;
        public bool SendLetters { get; set; }
        public List<ClientContactMembership> MemberOf { get; set; }
        public bool Sync { get; set; }
        public bool DefaultSigner { get; set; }
        /// <summary>
        /// Builds "start - end" from the first membership whose StartDate is later than the
        /// dNull(null) marker, using the culture's short date format. The end part is left blank
        /// unless EndDate is past the marker and after StartDate, so an end equal to the start
        /// gives "start - " with nothing after the dash. The result is empty when MemberOf has no
        /// dated entry.
        /// </summary>
        public string Term
        {
            get
            {
                string _return = "";

                foreach (ClientContactMembership m in MemberOf)
                {
                    if (m.StartDate > (DateTime)xNullFunctions.dNull(null)) 
                    {
                        _return = m.StartDate.ToString("d") + " - " + ((m.EndDate > (DateTime)xNullFunctions.dNull(null) && m.EndDate > m.StartDate) ? m.EndDate.ToString("d") : "");
                        break;
                    }
                }

                return _return;
            }
        }
        public List<Document> Documents { get; set; }
        public List<Note> Notes { get; set; }

        /// <summary>
        /// Numeric kinds of contact; RefTypeEnum reuses values 0 and 1 from this enum.
        /// </summary>
        public enum ClientContactTypes
        {
            Owner = 0,
            Occupant = 1,
            Vendor = 2,
            Other = 3
        }

        /// <summary>RefType read as a kind of contact: owners and occupants are people with a chosen
        /// name (NameOption); vendors and others are companies.</summary>
        public enum RefTypeEnum
        {
            Person = ClientContactTypes.Owner,
            User = ClientContactTypes.Occupant
        }

        /// <summary>NameOption of a person: the index of the chosen name, the first (0) or the second
        /// (1) person; an option above Individual names more than one.</summary>
        public enum NameOptionEnum
        {
            Individual = 1
        }

        /// <summary>
        /// When Phones is empty, each read queries the database through LoadPhones, so a contact
        /// with no phones costs a round trip on every access. The lookup falls back along primary,
        /// then secondary, then the first phone, then null.
        /// </summary>
        public Phone PrimaryPhone
        {
            get
            {
                string eMsg = "";

                if(Phones == null)
                    LoadPhones(ref eMsg);

                if (Phones.Count == 0)
                    LoadPhones(ref eMsg);

                foreach (Phone p in Phones)
                {
                    if (p.IsPrimary)
                        return p;
                }

                return SecondaryPhone;
            }
        }

        /// <summary>
        /// Works like PrimaryPhone over EmailAddresses, falling back through SecondaryEmail to the
        /// first address or null.
        /// </summary>
        public EmailAddress PrimaryEmail
        {
            get
            {
                string eMsg = "";

                if (EmailAddresses == null)
                    LoadEmailAddresses(ref eMsg);

                if (EmailAddresses.Count == 0)
                    LoadEmailAddresses(ref eMsg);

                foreach (EmailAddress e in EmailAddresses)
                {
                    if (e.IsPrimary)
                        return e;
                }

                return SecondaryEmail;
            }
        }

        /// <summary>
        /// Returns the first phone flagged IsSecondary, or else the first phone in the list. It
        /// returns null only when the list is still empty after the reload.
        /// </summary>
        public Phone SecondaryPhone
        {
            get
            {
                string eMsg = "";

                if(Phones.Count == 0)
                    LoadPhones(ref eMsg);

                foreach (Phone p in Phones)
                {
                    if (p.IsSecondary)
                        return p;
                }

                if (Phones.Count > 0)
                    return Phones[0];

                return null;
            }
        }

        /// <summary>
        /// Returns the first address flagged IsSecondary, or else the first address. It returns
        /// null only if the reload still finds none.
        /// </summary>
        public EmailAddress SecondaryEmail
        {
            get
            {
                string eMsg = "";

                if (EmailAddresses.Count == 0)
                    LoadEmailAddresses(ref eMsg);

                foreach (EmailAddress e in EmailAddresses)
                {
                    if (e.IsSecondary)
                        return e;
                }

                if (EmailAddresses.Count > 0)
                    return EmailAddresses[0];

                return null;
            }
        }

        /// <summary>
        /// Prefers an address flagged UseInMailMatrix. Otherwise it falls back to PrimaryEmail,
        /// which works through primary, secondary and first address.
        /// </summary>
        public EmailAddress MailMatrixEmail
        {
            get
            {
                string eMsg = "";
                if (EmailAddresses.Count == 0)
                    LoadEmailAddresses(ref eMsg);

                foreach (EmailAddress e in EmailAddresses)
                {
                    if (e.UseInMailMatrix)
                        return e;
                }

                return PrimaryEmail;
            }
        }

        public override string ToString()
        {
            return Name;
        }

        /// <summary>
        /// Both constructors call this before anything else, so Address can take column values and
        /// the accessors can read Count without finding a null collection.
        /// </summary>
        private void InitializeObjects()
        {
            Address = new Address();
            Phones = new List<Phone>();
            EmailAddresses = new List<EmailAddress>();
            Notes = new List<Note>();
            Documents = new List<Document>();
            MemberOf = new List<ClientContactMembership>();
        }

        public ClientContact(ConnectionParameters _cp)
        {
            InitializeObjects();

            cp = _cp;
        }

        /// <summary>
        /// A column missing from the row leaves its property at its default (0, false, null or an
        /// empty Address field). The constructor does not load phones, emails, memberships or
        /// images; those need their own Load calls.
        /// </summary>
        public ClientContact(ConnectionParameters _cp, DataRow dr)
        {
            InitializeObjects();
            
            cp = _cp;
            if (dr.Table.Columns.Contains("ClientContactID"))
                ClientContactID = (int)xNullFunctions.iNull(dr["ClientContactID"]);
            if (dr.Table.Columns.Contains("ClientID"))
                ClientID = (int)xNullFunctions.iNull(dr["ClientID"]);
            if (dr.Table.Columns.Contains("RefType"))
                RefType = (int)xNullFunctions.iNull(dr["RefType"]);
            if (dr.Table.Columns.Contains("RefID"))
                RefID = (int)xNullFunctions.iNull(dr["RefID"]);
            if (dr.Table.Columns.Contains("Name"))
                Name = xNullFunctions.sNull(dr["Name"]);
            if (dr.Table.Columns.Contains("NameOption"))
                NameOption = (int)xNullFunctions.iNull(dr["NameOption"]);
            if (dr.Table.Columns.Contains("Company"))
                Company = xNullFunctions.sNull(dr["Company"]);
            if (dr.Table.Columns.Contains("UnitNumber"))
                Address.UnitNumber = xNullFunctions.sNull(dr["UnitNumber"]);
            if (dr.Table.Columns.Contains("Address1"))
                Address.Address1 = xNullFunctions.sNull(dr["Address1"]);
            if (dr.Table.Columns.Contains("Address2"))
                Address.Address2 = xNullFunctions.sNull(dr["Address2"]);
            if (dr.Table.Columns.Contains("City"))
                Address.City = xNullFunctions.sNull(dr["City"]);
            if (dr.Table.Columns.Contains("State"))
                Address.State = xNullFunctions.sNull(dr["State"]);
            if (dr.Table.Columns.Contains("ZipCode"))
                Address.Zip = xNullFunctions.sNull(dr["ZipCode"]);
            if (dr.Table.Columns.Contains("Country"))
                Address.Country = xNullFunctions.sNull(dr["Country"]);
            
            if (dr.Table.Columns.Contains("AllowAccessWeb"))
                AllowAccessWeb = (bool)xNullFunctions.bNull(dr["AllowAccessWeb"]);
            if (dr.Table.Columns.Contains("AllowAccessDesktop"))
                AllowAccessDesktop = (bool)xNullFunctions.bNull(dr["AllowAccessDesktop"]);
            if (dr.Table.Columns.Contains("AllowAccessMobile"))
                AllowAccessMobile = (bool)xNullFunctions.bNull(dr["AllowAccessMobile"]);
            if (dr.Table.Columns.Contains("CredentialsType"))
                CredentialsType = (int)xNullFunctions.iNull(dr["CredentialsType"]);
            if (dr.Table.Columns.Contains("LoginID"))
                LoginID = (int)xNullFunctions.iNull(dr["LoginID"]);
            if (dr.Table.Columns.Contains("Username"))
                Username = xNullFunctions.sNull(dr["Username"]);
            // The stored value is decrypted here, so Password holds the decrypted text in memory
            // and LoadDBParameters encrypts it again with ENCRYPT64 on save.
            if (dr.Table.Columns.Contains("Password"))
                Password = Encryption.Encryption.DECRYPT64(xNullFunctions.sNull(dr["Password"]));
            if (dr.Table.Columns.Contains("AuthorizedSigner"))
                AuthorizedSigner = (bool)xNullFunctions.bNull(dr["AuthorizedSigner"]);
            if (dr.Table.Columns.Contains("InvoiceApprover"))
                InvoiceApprover = (bool)xNullFunctions.bNull(dr["InvoiceApprover"]);
            if (dr.Table.Columns.Contains("SendLetters"))
                SendLetters = (bool)xNullFunctions.bNull(dr["SendLetters"]);
            if (dr.Table.Columns.Contains("Sync"))
                Sync = (bool)xNullFunctions.bNull(dr["Sync"]);
            if (dr.Table.Columns.Contains("DefaultSigner"))
                DefaultSigner = (bool)xNullFunctions.bNull(dr["DefaultSigner"]);
            if (dr.Table.Columns.Contains("ClientName"))
                ClientName = xNullFunctions.sNull(dr["ClientName"]);
        }

        OleDbParameter[] LoadDBParameters()
        {
            List<OleDbParameter> prms = new List<OleDbParameter>()
            {
                BuildParam.BuildParam(OleDbType.Integer, ClientContactID, "@ClientContactID", ParameterDirection.Input)
                , BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input)
                , BuildParam.BuildParam(OleDbType.Integer, RefType, "@RefType", ParameterDirection.Input)
                , BuildParam.BuildParam(OleDbType.Integer, RefID, "@RefID", ParameterDirection.Input)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Name), "@Name", ParameterDirection.Input, 200)
                , BuildParam.BuildParam(OleDbType.Integer, NameOption, "@NameOption", ParameterDirection.Input)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Company), "@Company", ParameterDirection.Input, 200)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Address.UnitNumber), "@UnitNumber", ParameterDirection.Input, 50)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Address.Address1), "@Address1", ParameterDirection.Input, 150)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Address.Address2), "@Address2", ParameterDirection.Input, 150)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Address.City), "@City", ParameterDirection.Input, 100)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Address.State), "@State", ParameterDirection.Input, 50)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Address.Zip), "@ZipCode", ParameterDirection.Input, 20)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Address.Country), "@Country", ParameterDirection.Input, 100)
                , BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.sNull(AllowAccessWeb), "@AllowAccessWeb", ParameterDirection.Input, 100)
                , BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.sNull(AllowAccessDesktop), "@AllowAccessDesktop", ParameterDirection.Input, 300)
                , BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.sNull(AllowAccessMobile), "@AllowAccessMobile", ParameterDirection.Input, 300)                
                , BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.sNull(CredentialsType), "@CredentialsType", ParameterDirection.Input, 200)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Username), "@Username", ParameterDirection.Input, 100)
                , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Encryption.Encryption.ENCRYPT64(xNullFunctions.sNull(Password))), "@Password", ParameterDirection.Input, 40)
                , BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.sNull(SendLetters), "@SendLetters", ParameterDirection.Input, 200)
                , BuildParam.BuildParam(OleDbType.Boolean, AuthorizedSigner, "@AuthorizedSigner", ParameterDirection.Input)
                , BuildParam.BuildParam(OleDbType.Boolean, InvoiceApprover, "@InvoiceApprover", ParameterDirection.Input, 100)
                , BuildParam.BuildParam(OleDbType.Integer, LoginID, "@LoginID", ParameterDirection.Input)
                , BuildParam.BuildParam(OleDbType.Boolean, Sync, "@Sync", ParameterDirection.Input, 100)
                , BuildParam.BuildParam(OleDbType.Boolean, DefaultSigner, "@DefaultSigner", ParameterDirection.Input, 100)
                , BuildParam.BuildParam(OleDbType.Integer, cp.User.RefID, "@UserID", ParameterDirection.Input)
                , BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
            };

            return prms.ToArray();
        }

        /// <summary>
        /// Downloads the Signature column of the ClientContacts row for ClientContactID and decodes
        /// it into a Bitmap. It returns false with eMsg set when the download fails or decoding
        /// throws.
        /// </summary>
        public bool LoadSignature(ref string eMsg)
        {
            eMsg = "";

            Data d = new Data(cp);

            int id = ClientContactID;
            try
            {
                byte[] signatureBits = null;
                if (d.DownloadObject(ref signatureBits, "ClientContacts", "ClientContactID", "Signature", ref id, ref eMsg))
                {
                    System.IO.MemoryStream myMemoryStream = new System.IO.MemoryStream(signatureBits.Length);
                    myMemoryStream.Write(signatureBits, 0, signatureBits.Length);
                    myMemoryStream.Position = 0;
                    // A GDI+ Bitmap built from a stream needs that stream for its lifetime, so the
                    // image is copied into a new Bitmap before the stream is closed below.
                    using (Bitmap b = new Bitmap((System.IO.Stream)myMemoryStream))
                        Signature = new Bitmap(b);
                    myMemoryStream.Close();
                    myMemoryStream.Dispose();

                    return true;
                }
            }
            catch (Exception e)
            {
                eMsg = e.Message;
            }

            return false;
        }
        /// <summary>
        /// Same steps as LoadSignature, but for the Photo column; assigning Photo marks _photoSet.
        /// </summary>
        public bool LoadPhoto(ref string eMsg)
        {
            eMsg = "";

            Data d = new Data(cp);

            int id = ClientContactID;
            try
            {
                byte[] signatureBits = null;
                if (d.DownloadObject(ref signatureBits, "ClientContacts", "ClientContactID", "Photo", ref id, ref eMsg))
                {
                    System.IO.MemoryStream myMemoryStream = new System.IO.MemoryStream(signatureBits.Length);
                    myMemoryStream.Write(signatureBits, 0, signatureBits.Length);
                    myMemoryStream.Position = 0;
                    using (Bitmap b = new Bitmap((System.IO.Stream)myMemoryStream))
                        Photo = new Bitmap(b);
                    myMemoryStream.Close();
                    myMemoryStream.Dispose();

                    return true;
                }
            }
            catch (Exception e)
            {
                eMsg = e.Message;
            }

            return false;
        }

        /// <summary>
        /// Uploads the signature as JPEG bytes only while AuthorizedSigner is true; otherwise it
        /// may delete the stored image as described below. Save ignores its result, and eMsg
        /// reports the outcome.
        /// </summary>
        bool SaveSignature(ref string eMsg)
        {
            eMsg = "";

            Data d = new Data(cp);

            int id = ClientContactID;

            try
            {
                if (Signature != null && AuthorizedSigner)
                {
                    byte[] signatureBits = null;

                    using (System.IO.MemoryStream ms = new System.IO.MemoryStream())
                    {
                        // Because the image is re-encoded as JPEG, LoadSignature later reads back
                        // a JPEG whatever format was assigned.
                        using (Bitmap s = new Bitmap(Signature))
                            s.Save(ms, ImageFormat.Jpeg);
                        signatureBits = ms.ToArray();

                        bool _return = d.UploadObject(signatureBits, "ClientContacts", "ClientContactID", "Signature", ref id, ref eMsg);

                        return _return;
                    }
                }

                // Clearing the signature or the signer flag deletes the stored image. A signer
                // whose Signature was never loaded or assigned keeps the one already in the
                // database.
                if (AuthorizedSigner && !_signatureSet)
                    return true;
                return d.ExecuteSQL("EXEC DeleteClientContactSignature " + ClientContactID.ToString(), ref eMsg);
            }
            catch (Exception e)
            {
                eMsg = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Unlike SaveSignature, this uploads whenever Photo is non-null, with no flag condition.
        /// </summary>
        bool SavePhoto(ref string eMsg)
        {
            eMsg = "";

            Data d = new Data(cp);

            int id = ClientContactID;

            try
            {
                if (Photo != null)
                {
                    byte[] signatureBits = null;

                    System.IO.MemoryStream ms = new System.IO.MemoryStream();
                    using (Bitmap s = new Bitmap(Photo))
                        s.Save(ms, ImageFormat.Jpeg);
                    signatureBits = ms.ToArray();

                    bool _return = d.UploadObject(signatureBits, "ClientContacts", "ClientContactID", "Photo", ref id, ref eMsg);

                    ms.Close();
                    ms.Dispose();

                    return _return;
                }

                // An assigned null Photo deletes the stored photo. A photo that was never loaded
                // or assigned is kept as stored.
                if (!_photoSet)
                    return true;
                return d.ExecuteSQL("EXEC DeleteClientContactPhoto " + ClientContactID.ToString(), ref eMsg);
            }
            catch (Exception e)
            {
                eMsg = e.Message;
                return false;
            }
        }

        /// <summary>
        /// MemberOf is replaced only when the query succeeds; a failed query leaves the current
        /// list as it was.
        /// </summary>
        public bool LoadMembership(ref string eMsg)
        {
            eMsg = "";

            Data d = new Data(cp);

            DataSet ds = new DataSet();
            try
            {
                if (d.SelectFill("EXEC LoadMembership " + ClientContactID.ToString(), "LM", ref ds, ref eMsg))
                {
                    MemberOf.Clear();
                    foreach (DataRow dr in ds.Tables["LM"].Rows)
                    {
                        MemberOf.Add(new ClientContactMembership(dr));
                    }
                    return true;
                }

                return false;
            }
            catch (Exception e)
            {
                eMsg = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Joins memberships as "Group (details)" separated by ", ". For example, group Board with
        /// title Chair and a past EndDate gives "Board (Chair - EXPIRED)" when _withTitles is true,
        /// and "Board (EXPIRED)" when it is false or the title is empty.
        /// </summary>
        public string GetMembershipString(bool _withTitles = false)
        {
            string _return = "";
            foreach (ClientContactMembership m in MemberOf)
            {
                string term = "";
                // An EndDate at or before the dNull(null) marker counts as no end date. The
                // membership shows "[no expiration]" and is never reported as expired.
                if (m.EndDate <= (DateTime)xNullFunctions.dNull(null))
                {
                    term = m.StartDate.ToString("d") + "-[no expiration]";
                }
                else
                {
                    if (m.EndDate < DateTime.Today)
                    {
                        term = "EXPIRED";
                    }
                    else
                    {
                        term = m.StartDate.ToString("d") + "-" + m.EndDate.ToString("d");
                    }
                }

                // The two branches build the same text; the else branch only adds the leading ", "
                // separator.
                if (_return == "")
                {
                    // Inside the titled branch the inner _withTitles test is always true and Title
                    // is non-empty, so the separator is always " - ". Term is never empty, so
                    // untitled entries always get parentheses.
                    _return = m.ContactGroupName + (_withTitles && !string.IsNullOrEmpty(m.Title) ? " (" + m.Title + (_withTitles ? (!string.IsNullOrEmpty(m.Title) ? " - " : " (") + term : "") + ")" : (!string.IsNullOrEmpty(term) ? " (" + term + ")" : ""));
                }
                else
                {
                    _return += ", " + m.ContactGroupName + (_withTitles && !string.IsNullOrEmpty(m.Title) ? " (" + m.Title + (_withTitles ? (!string.IsNullOrEmpty(m.Title) ? " - " : " (") + term : "") + ")" : (!string.IsNullOrEmpty(term) ? " (" + term + ")" : ""));
                }
            }
            return _return;
        }

        /// <summary>
        /// The list is cleared before the query, so a failed load leaves Phones empty. Phones are
        /// looked up as ObjectTypes.Contact, the same RefType that Save assigns to each phone.
        /// </summary>
        public bool LoadPhones(ref string eMsg)
        {
            eMsg = "";

            Data d = new Data(cp);

            DataSet ds = new DataSet();
            try
            {
                Phones.Clear();
                if (d.SelectFill("EXEC LoadPhones " + (int)ObjectTypes.Contact + ", " + ClientContactID.ToString(), "P", ref ds, ref eMsg))
                {
                    foreach (DataRow dr in ds.Tables["P"].Rows)
                    {
                        Phones.Add(new Phone(dr));
                    }
                    return true;
                }

                return false;
            }
            catch (Exception e)
            {
                eMsg = e.Message;
                return false;
            }
        }

        /// <summary>
        /// The list is cleared first, as in LoadPhones. Emails use ObjectTypes.ClientContact,
        /// matching the RefType that Save assigns, whereas phones use ObjectTypes.Contact.
        /// </summary>
        public bool LoadEmailAddresses(ref string eMsg)
        {
            eMsg = "";

            Data d = new Data(cp);

            DataSet ds = new DataSet();
            try
            {
                EmailAddresses.Clear();
                if (d.SelectFill("EXEC LoadEmails " + (int)ObjectTypes.ClientContact + ", " + ClientContactID.ToString(), "E", ref ds, ref eMsg))
                {
                    foreach (DataRow dr in ds.Tables["E"].Rows)
                    {
                        EmailAddresses.Add(new EmailAddress(dr));
                    }
                    return true;
                }

                return false;
            }
            catch (Exception e)
            {
                eMsg = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Only the main SaveClientContact call decides the return value. The child saves that
        /// follow are not checked, so true means only that the main row was written, and eMsg holds
        /// whatever the last call left in it.
        /// </summary>
        public bool Save(bool bSyncChanged, ref string eMsg)
        {
            eMsg = "";

            Data d = new Data(cp);

            // This is captured before the save because the next step replaces a zero or negative
            // ClientContactID with the new ID.
            bool _isNew = ClientContactID <= 0;

            ArrayList al = new ArrayList();
            try
            {
                OleDbParameter[] prms = LoadDBParameters();
                if (d.ExecuteSP("SaveClientContact", ref prms, ref eMsg))
                {
                    // The ID comes from the @NewID output parameter. Every later step uses it,
                    // which is why the main row is saved first.
                    if (ClientContactID <= 0)
                        ClientContactID = (int)xNullFunctions.iNull(prms[prms.Length - 1].Value);

                    SaveSignature(ref eMsg);
                    SavePhoto(ref eMsg);

                    // Runs DeleteContactToContactGroupLinks for this contact and then writes every
                    // entry of MemberOf through SaveContactToContactGroupLink. MemberOf should
                    // therefore be loaded with LoadMembership before it is edited and saved.
                    d.ExecuteSQL("EXEC DeleteContactToContactGroupLinks " + ClientContactID.ToString(), ref eMsg);
                    foreach (ClientContactMembership m in MemberOf)
                    {
                        OleDbParameter[] linkPrms = new OleDbParameter[]
                        {
                            BuildParam.BuildParam(OleDbType.Integer, m.ID, "@ID", ParameterDirection.Input)
                            , BuildParam.BuildParam(OleDbType.Integer, ClientContactID, "@ClientContactID", ParameterDirection.Input)
                            , BuildParam.BuildParam(OleDbType.Integer, m.ContactGroupID, "@ContactGroupID", ParameterDirection.Input)
                            , BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(m.Title), "@Title", ParameterDirection.Input)
                            , BuildParam.BuildParam(OleDbType.DBTimeStamp, m.StartDate > (DateTime)xNullFunctions.dNull(null) ? (object)m.StartDate : DBNull.Value, "@StartDate", ParameterDirection.Input)
                            , BuildParam.BuildParam(OleDbType.DBTimeStamp, m.EndDate > (DateTime)xNullFunctions.dNull(null) ? (object)m.EndDate : DBNull.Value, "@EndDate", ParameterDirection.Input)
                            , BuildParam.BuildParam(OleDbType.Integer, cp.User.RefID, "@UserID", ParameterDirection.Input)
                            , BuildParam.BuildParam(OleDbType.Integer, 0, "@Flag", ParameterDirection.Input)
                        };
                        d.ExecuteSP("SaveContactToContactGroupLink", ref linkPrms, ref eMsg);
                    }

                    // Every note whose State is anything other than Unknown is passed to
                    // Note.Save, with RefID set to this contact and the client ID supplied.
                    foreach (Note n in Notes)
                    {
                        if (n.State != ObjectStates.Unknown)
                        {
                            n.RefID = ClientContactID;
                            n.Save(ref eMsg, ClientID);
                        }
                    }

                    foreach (Document doc in Documents)
                    {
                        // New and modified documents are saved and deleted ones are removed from
                        // the database. Unlike deleted phones and emails, deleted documents stay
                        // in the Documents list.
                        if (doc.State == ObjectStates.New | doc.State == ObjectStates.Modified)
                        {
                            doc.ItemID = ClientContactID;
                            doc.Save(cp, ref eMsg);
                        }
                        else if (doc.State == ObjectStates.Deleted)
                        {
                            doc.Delete(cp, ref eMsg);
                        }
                    }

                    // The sync procedure runs when the caller reports that Sync changed, or when a
                    // new contact is created with Sync on.
                    if (bSyncChanged || (_isNew && Sync))
                        d.ExecuteSQL("EXEC ClientContactSyncChanged " + ClientContactID.ToString() + ", " + RefID.ToString() + ", " + RefType.ToString() + ", " + xNullFunctions.bNull(Sync, 1), ref eMsg);

                    // Deleted phones are gathered in al and removed after the loop, because
                    // removing from a List inside its foreach throws InvalidOperationException.
                    al.Clear();
                    foreach (Phone p in Phones)
                    {
                        p.RefID = ClientContactID;
                        p.RefType = ObjectTypes.Contact;

                        switch (p.State)
                        {
                            case ObjectStates.New:
                                // A new phone keeps any preset PhoneID only while Sync is on;
                                // otherwise its PhoneID is reset to 0 before saving.
                                if (!Sync)
                                    p.PhoneID = 0;
                                p.Save(cp, ref eMsg);
                                break;
                            case ObjectStates.Modified:
                                p.Save(cp, ref eMsg);
                                break;
                            case ObjectStates.Deleted:
                                p.Delete(cp, ref eMsg);
                                al.Add(p);
                                break;
                            default:
                                break;
                        }
                    }
                    foreach (Phone a in al)
                    {
                        Phones.Remove(a);
                    }

                    // The al list is cleared and reused for emails, with the same removal after
                    // the loop and the same Sync rule for EmailID.
                    al.Clear();
                    foreach (EmailAddress e in EmailAddresses)
                    {
                        e.RefID = ClientContactID;
                        e.RefType = ObjectTypes.ClientContact;

                        switch (e.State)
                        {
                            case ObjectStates.New:
                                if (!Sync)
                                    e.EmailID = 0;
                                e.Save(cp, ref eMsg);
                                break;
                            case ObjectStates.Modified:
                                e.Save(cp, ref eMsg);
                                break;
                            case ObjectStates.Deleted:
                                e.Delete(cp, ref eMsg);
                                al.Add(e);
                                break;
                            default:
                                break;
                        }
                    }
                    foreach (EmailAddress a in al)
                    {
                        EmailAddresses.Remove(a);
                    }

                    return true;
                }

                return false;
            }
            catch (Exception e)
            {
                eMsg = e.Message;
                return false;
            }
        }

        /// <summary>
        /// Calls DeleteObject with the Contact object type, this contact's ID and the current
        /// user's RefID. Unlike the other database methods, it does not reset eMsg first.
        /// </summary>
        public bool Delete(ref string eMsg)
        {
            Data d = new Data(cp);
            return d.ExecuteSQL("EXEC DeleteObject " + ((int)ObjectTypes.Contact).ToString() + ", " + ClientContactID.ToString() + ", " + cp.User.RefID.ToString(), ref eMsg);
        }
    }

    /// <summary>
    /// One link between a contact and a contact group, with a title and a date range. Unset dates
    /// hold whatever xNullFunctions.dNull returns for a null value.
    /// </summary>
    public class ClientContactMembership
    {
        public int ID { get; set; }
        public int ClientContactID { get; set; }
        public string ContactGroupName { get; set; }
        public int ContactGroupID { get; set; }
        public string Title { get; set; }
        public DateTime StartDate { get; set; }
        public DateTime EndDate { get; set; }

        public ClientContactMembership() { }

        public ClientContactMembership(DataRow dr)
        {
            ID = (int)xNullFunctions.iNull(dr["ID"]);
            if (dr.Table.Columns.Contains("ContactId"))
                ClientContactID = (int)xNullFunctions.iNull(dr["ContactId"]);
            // DataColumnCollection.Contains ignores case, so this check matches a ClientContactID
            // column in any casing. When both columns exist, this value overrides the ContactId
            // value.
            if (dr.Table.Columns.Contains("ClientContactid"))
                ClientContactID = (int)xNullFunctions.iNull(dr["ClientContactID"]);
            // These columns are read without a Contains check, and the DataRow indexer throws
            // ArgumentException for a missing column, so each row must include them.
            ContactGroupName = xNullFunctions.sNull(dr["ContactGroupName"]);
            ContactGroupID = (int)xNullFunctions.iNull(dr["ContactGroupID"]);
            Title = xNullFunctions.sNull(dr["Title"]);
            StartDate = (DateTime)xNullFunctions.dNull(dr["StartDate"]);
            EndDate = (DateTime)xNullFunctions.dNull(dr["EndDate"]);
        }
    }
}
