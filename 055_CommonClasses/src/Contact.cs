/*
 * Holds one contact record covering two named people, their address, login details, dates, photos
 * and several child lists, and moves it to and from the database. LoadContact fills the scalar
 * fields from a DataRow. The child-list getters fill themselves on first use through the Load
 * methods, each of which runs a stored procedure through a CaliberData.Data object built from the
 * shared connection parameters. Save writes the contact through SaveContact and reads back a new
 * ID if the contact had none. It then uploads both photos, stamps that ID on every child, saves or
 * deletes each child according to its state, and rewrites the directory opt-outs. Every database
 * method returns false with the exception text in eMsg rather than throwing, and each first copies
 * cp.User.RefID into UserRefID.
 */
using CaliberData;
using Encryption = BinarySerializer.Encryption;
using AlmeVo;
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using static AlmeVo.Enums;

namespace CommonClasses
{
    public class Contact
    {

        /// <summary>
        /// Backing lists for the lazily loaded properties below. They start empty rather than null,
        /// so the getters can use Count == 0 to mean "not loaded yet".
        /// </summary>
        private List<FamilyMember> mFamilyMembers = new List<FamilyMember>();
        private List<Pet> mPets = new List<Pet>();
        private List<MailingMatrixSetting> mMailingMatrices = new List<MailingMatrixSetting>();
        private List<AlternateAddress> mAlternateAddresses = new List<AlternateAddress>();
        private List<Phone> mPhones = new List<Phone>();
        private List<EmailAddress> mEmailAddresses = new List<EmailAddress>();
        private List<DirectoryOptOut> mDirectoryOptOuts = new List<DirectoryOptOut>();

        public int ContactID { get; set; }
        public string FirstName1 { get; set; }
        public string MiddleInitial1 { get; set; }
        public string LastName1 { get; set; }
        public string Suffix1 { get; set; }
        public string Title2 { get; set; }
        public string FirstName2 { get; set; }
        public string MiddleInitial2 { get; set; }
        public string LastName2 { get; set; }
        public string Suffix2 { get; set; }
        public string Entity { get; set; }
        public string DisplayName { get; set; }
        public bool SameAsUnit { get; set; }
        public string InCareOf { get; set; }
        public string UnitNumber { get; set; }
        public string Address1 { get; set; }
        public string Address2 { get; set; }
        public string City { get; set; }
        public string State { get; set; }
        public string ZipCode { get; set; }
        public string Country { get; set; }
        public bool AllowLogIn { get; set; }
        public bool AllowLogIn2 { get; set; }
        public int LoginID1 { get; set; }
        public string Username1 { get; set; }
        /// <summary>
        /// Held in plain text in memory. LoadContact decrypts it on the way in and LoadDBParameters
        /// encrypts it on the way out.
        /// </summary>
        public string Password1 { get; set; }
        public int LoginID2 { get; set; }
        public string Username2 { get; set; }
        public string Password2 { get; set; }
        public bool OK2Email { get; set; }
        public bool SendLetter { get; set; }
        public DateTime dtStart { get; set; }
        public DateTime dtEnd { get; set; }

        public Bitmap Photo1 { get; set; }
        public Bitmap Photo2 { get; set; }

        public DateTime DOB1 { get; set; }
        public DateTime DOB2 { get; set; }

        /// <summary>
        /// Stored and saved next to DOB1, and read only when the row has a DOB1Set column.
        /// </summary>
        public bool DOB1Set { get; set; }
        public bool DOB2Set { get; set; }

        public bool Renter { get; set; }
        public DateTime RentalStartDate { get; set; }
        public DateTime RentalEndDate { get; set; }

        public string CompanyName { get; set; }

        public string Title1 { get; set; } = "";
        public string ExternalKey { get; set; }

        public int UnitAccountID { get; set; }  // only used in multi-tenant unit tenants
        public int UnitID { get; set; }         // only used in multi-tenant unit tenants
        public int GroupID { get; set; }        // only used in multi-tenant unit tenants
        public int ClientID { get; set; }       // only used in multi-tenant unit tenants

        public bool OptOut { get; set; }
        public int UserRefID { get; set; }
        public int? PreferredLanguageId { get; set; }

        /// <summary>
        /// Every Load and Save method builds its Data object from this and reads cp.User.RefID, so
        /// both constructors must receive parameters whose User is set.
        /// </summary>
        private CaliberData.ConnectionParameters cp;

        /// <summary>
        /// The first read of an empty list queries the database, and any error text is dropped. A
        /// contact that really has no family members runs the query again on every read. The photo
        /// of each member is loaded as well, because LoadFamilyMembers defaults bLoadPhotos to
        /// true.
        /// </summary>
        public List<FamilyMember> FamilyMembers {
            get {
                string eMsg = "";
                if (mFamilyMembers.Count == 0) {
                    LoadFamilyMembers(ref eMsg);
                }
                return mFamilyMembers;
            }
            set { mFamilyMembers = value; }
        }

        /// <summary>
        /// Uses the same load-on-empty rule as FamilyMembers. It also loads each pet's photo on the
        /// first read.
        /// </summary>
        public List<Pet> Pets
        {
            get
            {
                string eMsg = "";
                if (mPets.Count == 0)
                {
                    LoadPets(ref eMsg);
                }
                return mPets;
            }
            set { mPets = value; }
        }

        /// <summary>
        /// Unlike the other lists, this one is never loaded from the database here. It holds only
        /// what callers assign or add before Save.
        /// </summary>
        public List<MailingMatrixSetting> MailingMatrices {
            get { return mMailingMatrices; }
            set { mMailingMatrices = value; }
        }

        /// <summary>
        /// Loads on first read while the list is empty. The load replaces the backing list with a
        /// new instance, so a reference taken before the load does not see the loaded items.
        /// </summary>
        public List<AlternateAddress> AlternateAddresses {
            get
            {
                string eMsg = "";
                if (mAlternateAddresses.Count == 0)
                {
                    LoadAlternateAddresses(ref eMsg);
                }
                return mAlternateAddresses;
            }
            set { mAlternateAddresses = value; }
        }
        /// <summary>
        /// Loads on first read while the list is empty, so Copy and Save both query for phones when
        /// none are held.
        /// </summary>
        public List<Phone> Phones
        {
            get
            {
                string eMsg = "";
                if (mPhones.Count == 0)
                {
                    LoadPhones(ref eMsg);
                }
                return mPhones;
            }
            set { mPhones = value; }
        }
        /// <summary>
        /// Loads on first read while the list is empty, so Copy and Save both query for email
        /// addresses when none are held.
        /// </summary>
        public List<EmailAddress> EmailAddresses
        {
            get
            {
                string eMsg = "";
                if (mEmailAddresses.Count == 0)
                {
                    LoadEmailAddresses(ref eMsg);
                }
                return mEmailAddresses;
            }
            set { mEmailAddresses = value; }
        }
        /// <summary>
        /// A caller can set this list to null to switch off both loading and the opt-out rewrite in
        /// Save. In that case the getter returns null instead of querying.
        /// </summary>
        public List<DirectoryOptOut> DirectoryOptOuts {
            get {
                if(mDirectoryOptOuts != null) {
                    string eMsg = "";
                    if (mDirectoryOptOuts.Count == 0) {
                        LoadDirectoryOptOuts(ref eMsg);
                    }
                }
                return mDirectoryOptOuts;
            }
            set { mDirectoryOptOuts = value; }
        }

        /// <summary>
        /// Returns DisplayName unchanged, which may be null for a contact built from the connection
        /// alone.
        /// </summary>
        public override string ToString() {
            return DisplayName;
        }

        /// <summary>
        /// Leaves every field at its default, including ContactID 0. Save therefore inserts such a
        /// contact and reads back the ID it was given.
        /// </summary>
        public Contact(CaliberData.ConnectionParameters _cp) {
            this.cp = _cp;
        }

        /// <summary>
        /// Passing bStubOnly = true fills only the ID, the display name and whichever multi-tenant
        /// columns the row has.
        /// </summary>
        public Contact(CaliberData.ConnectionParameters _cp, DataRow dr, bool bStubOnly = false) {
            this.cp = _cp;
            LoadContact(dr, bStubOnly);
            
        }
        /// <summary>
        /// Columns read without a Contains check must exist in the row's table, or the DataRow
        /// indexer throws. Only the columns guarded by Contains are optional. The iNull, sNull,
        /// bNull and dNull helpers turn database values into the typed values cast here.
        /// </summary>
        public void LoadContact(DataRow dr, bool bStubOnly = false) {
            ContactID = (int)xNullFunctions.iNull(dr["ContactID"]);
            DisplayName = xNullFunctions.sNull(dr["DisplayName"]);
            // Each of these four columns is taken only when the result set includes it, so tables
            // without multi-tenant data still load.
            if (dr.Table.Columns.Contains("UnitAccountID")) {
                UnitAccountID = (int)xNullFunctions.iNull(dr["UnitAccountID"]);
            }
            if (dr.Table.Columns.Contains("UnitID")) {
                UnitID = (int)xNullFunctions.iNull(dr["UnitID"]);
            }
            if (dr.Table.Columns.Contains("GroupID")) {
                GroupID = (int)xNullFunctions.iNull(dr["GroupID"]);
            }
            if (dr.Table.Columns.Contains("ClientID")) {
                ClientID = (int)xNullFunctions.iNull(dr["ClientID"]);
            }
            // A full load needs every unguarded column below to be present, including
            // PreferredLanguageId, Renter and both rental dates.
            if (!bStubOnly) {
                Title1 = xNullFunctions.sNull(dr["Title1"]);
                FirstName1 = xNullFunctions.sNull(dr["FirstName1"]);
                MiddleInitial1 = xNullFunctions.sNull(dr["MiddleInitial1"]);
                LastName1 = xNullFunctions.sNull(dr["LastName1"]);
                Suffix1 = xNullFunctions.sNull(dr["Suffix1"]);
                Title2 = xNullFunctions.sNull(dr["Title2"]);
                FirstName2 = xNullFunctions.sNull(dr["FirstName2"]);
                MiddleInitial2 = xNullFunctions.sNull(dr["MiddleInitial2"]);
                LastName2 = xNullFunctions.sNull(dr["LastName2"]);
                Suffix2 = xNullFunctions.sNull(dr["Suffix2"]);

                Entity = xNullFunctions.sNull(dr["Entity"]);
                SameAsUnit = (bool)xNullFunctions.bNull(dr["SameAsUnit"]);
                if (dr.Table.Columns.Contains("InCareOf")) {
                    InCareOf = xNullFunctions.sNull(dr["InCareOf"]);
                }
                UnitNumber = xNullFunctions.sNull(dr["UnitNumber"]);

                Address1 = xNullFunctions.sNull(dr["Address1"]);
                Address2 = xNullFunctions.sNull(dr["Address2"]);
                City = xNullFunctions.sNull(dr["City"]);
                State = xNullFunctions.sNull(dr["State"]);
                ZipCode = xNullFunctions.sNull(dr["ZipCode"]);
                Country = xNullFunctions.sNull(dr["Country"]);

                AllowLogIn = (bool)xNullFunctions.bNull(dr["AllowLogIn"]);
                AllowLogIn2 = (bool)xNullFunctions.bNull(dr["AllowLogIn2"]);

                LoginID1 = (int)xNullFunctions.iNull(dr["LoginID1"]);
                if (dr.Table.Columns.Contains("Username1")) {
                    Username1 = xNullFunctions.sNull(dr["Username1"]);
                }
                if (dr.Table.Columns.Contains("Password1")) {
                    // The stored value is decrypted as it is read. A row without this column
                    // leaves Password1 unchanged, and Save would then encrypt and write whatever
                    // it holds.
                    Password1 = Encryption.Encryption.DECRYPT64(xNullFunctions.sNull(dr["Password1"]));
                }

                LoginID2 = (int)xNullFunctions.iNull(dr["LoginID2"]);
                if (dr.Table.Columns.Contains("Username2")) {
                    Username2 = xNullFunctions.sNull(dr["Username2"]);
                }
                if (dr.Table.Columns.Contains("Password2")) {
                    Password2 = Encryption.Encryption.DECRYPT64(xNullFunctions.sNull(dr["Password2"]));
                }

                OK2Email = (bool)xNullFunctions.bNull(dr["OK2Email"]);
                SendLetter = (bool)xNullFunctions.bNull(dr["SendLetter"]);

                dtStart = (DateTime)xNullFunctions.dNull(dr["dtStart"]);
                dtEnd = (DateTime)xNullFunctions.dNull(dr["dtEnd"]);

                DOB1 = (DateTime)xNullFunctions.dNull(dr["DOB1"]);
                DOB2 = (DateTime)xNullFunctions.dNull(dr["DOB2"]);

                OptOut = (bool)xNullFunctions.bNull(dr["OptOut"]);
                // This is checked against DBNull before conversion, so a null column gives a null
                // language ID rather than a converted default.
                PreferredLanguageId = dr["PreferredLanguageId"] != DBNull.Value ? (int?)xNullFunctions.iNull(dr["PreferredLanguageId"]) : null;
                if (dr.Table.Columns.Contains("DOB1Set")) {
                    DOB1Set = (bool)xNullFunctions.bNull(dr["DOB1Set"]);
                }
                if (dr.Table.Columns.Contains("DOB2Set")) {
                    DOB2Set = (bool)xNullFunctions.bNull(dr["DOB2Set"]);
                }
                Renter = (bool)xNullFunctions.bNull(dr["Renter"]);
                RentalStartDate = (DateTime)xNullFunctions.dNull(dr["RentalStartDate"]);
                RentalEndDate = (DateTime)xNullFunctions.dNull(dr["RentalEndDate"]);

                if (dr.Table.Columns.Contains("CompanyName")) {
                    CompanyName = xNullFunctions.sNull(dr["CompanyName"]);
                }
                if (dr.Table.Columns.Contains("ExternalKey")) {
                    ExternalKey = xNullFunctions.sNull(dr["ExternalKey"]);
                }
            }
        }
        private OleDbParameter[] LoadDBParameters() {

            // The two passwords are encrypted here, so the database receives the encrypted form
            // while the object keeps plain text.
            List<OleDbParameter> parms = new List<OleDbParameter>() {
                    BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(ContactID), "@ContactID"),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Title1), "@Title1",ParameterDirection.Input, 20),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(FirstName1), "@FirstName1",ParameterDirection.Input, 50),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(MiddleInitial1), "@MiddleInitial1",ParameterDirection.Input, 10),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(LastName1), "@LastName1",ParameterDirection.Input, 50),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Suffix1), "@Suffix1",ParameterDirection.Input, 20),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Title2), "@Title2",ParameterDirection.Input, 20),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(FirstName2), "@FirstName2",ParameterDirection.Input, 50),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(MiddleInitial2), "@MiddleInitial2",ParameterDirection.Input, 10),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(LastName2), "@LastName2",ParameterDirection.Input, 50),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Suffix2), "@Suffix2",ParameterDirection.Input, 20),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Entity), "@Entity",ParameterDirection.Input, 255),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(DisplayName), "@DisplayName",ParameterDirection.Input, 255),
                    BuildParam.BuildParam(OleDbType.Boolean, SameAsUnit, "@SameAsUnit"),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(UnitNumber), "@UnitNumber",ParameterDirection.Input, 50),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Address1), "@Address1",ParameterDirection.Input, 150),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Address2), "@Address2",ParameterDirection.Input, 150),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(City), "@City",ParameterDirection.Input, 100),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(State), "@State",ParameterDirection.Input, 50),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(ZipCode), "@ZipCode",ParameterDirection.Input, 20),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Country), "@Country",ParameterDirection.Input, 100),
                    BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.bNull(AllowLogIn), "@AllowLogIn"),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Username1), "@Username1",ParameterDirection.Input, 100),
                    BuildParam.BuildParam(OleDbType.VarChar, Encryption.Encryption.ENCRYPT64(xNullFunctions.sNull(Password1)), "@Password1",ParameterDirection.Input, 100),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Username2), "@Username2",ParameterDirection.Input, 100),
                    BuildParam.BuildParam(OleDbType.VarChar, Encryption.Encryption.ENCRYPT64(xNullFunctions.sNull(Password2)), "@Password2",ParameterDirection.Input, 100),
                    BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.bNull(OK2Email), "@OK2Email"),
                    BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.bNull(SendLetter), "@SendLetter"),
                    BuildParam.BuildParam(OleDbType.Date, xNullFunctions.dNull(dtStart), "@dtStart"),
                    BuildParam.BuildParam(OleDbType.Date, xNullFunctions.dNull(dtEnd), "@dtEnd"),
                    BuildParam.BuildParam(OleDbType.Date, (object)xNullFunctions.dNull(DOB1) ?? DBNull.Value, "@DOB1", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(OleDbType.Date, (object)xNullFunctions.dNull(DOB2) ?? DBNull.Value, "@DOB2", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.bNull(DOB1Set), "@DOB1Set"),
                    BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.bNull(DOB2Set), "@DOB2Set"),
                    BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.bNull(AllowLogIn2), "@AllowLogin2"),

                    BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(LoginID1), "@LoginID1"),
                    BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(LoginID2), "@LoginID2"),
                    BuildParam.BuildParam(OleDbType.Boolean, Renter, "@Renter"),
                    BuildParam.BuildParam(OleDbType.Date, (object)xNullFunctions.dNull(RentalStartDate) ?? DBNull.Value, "@RentalStartDate"),
                    BuildParam.BuildParam(OleDbType.Date, (object)xNullFunctions.dNull(RentalEndDate) ?? DBNull.Value, "@RentalEndDate"),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(CompanyName), "@CompanyName", ParameterDirection.Input, 100),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(ExternalKey), "@ExternalKey", ParameterDirection.Input, 50),
                    BuildParam.BuildParam(OleDbType.Boolean, xNullFunctions.bNull(OptOut), "@OptOut"),
                    BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(InCareOf), "@InCareOf",ParameterDirection.Input, 200),
                    BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(UserRefID), "@UserID"),
                    BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(PreferredLanguageId), "@PreferredLanguageId"),
                    BuildParam.BuildParam(OleDbType.Integer,0,"@NewID",ParameterDirection.Output),
            };

            // Converts the list to the array type that ExecuteSP takes by reference. That lets
            // Save read the output value back out of the same array.
            return parms.ToArray();
        }

        /// <summary>
        /// Builds a new unsaved contact that shares the same connection. ContactID and the
        /// multi-tenant IDs are not copied and stay 0, so saving the copy creates a new row.
        /// </summary>
        public Contact Copy() {
            // Family members, pets, alternate addresses and directory opt-outs are not copied, so
            // the copy loads its own when first read. The photos are the same Bitmap objects as
            // the source's. Reading EmailAddresses and Phones here can trigger a database load on
            // the source.
            return new Contact(this.cp) {
                Address1 = this.Address1,
                Address2 = this.Address2,
                AllowLogIn = this.AllowLogIn,
                AllowLogIn2 = this.AllowLogIn2,
                City = this.City,
                Country = this.Country,
                DisplayName = this.DisplayName,
                DOB1 = this.DOB1,
                DOB2 = this.DOB2,
                OptOut = this.OptOut,
                dtEnd = this.dtEnd,
                dtStart = this.dtStart,
                EmailAddresses = CopyEmailAddresses(this.EmailAddresses),
                Entity = this.Entity,
                FirstName1 = this.FirstName1,
                FirstName2 = this.FirstName2,
                LastName1 = this.LastName1,
                LastName2 = this.LastName2,
                LoginID1 = this.LoginID1,
                LoginID2 = this.LoginID2,
                MiddleInitial1 = this.MiddleInitial1,
                MiddleInitial2 = this.MiddleInitial2,
                OK2Email = this.OK2Email,
                Password1 = this.Password1,
                Password2 = this.Password2,
                Phones = CopyPhones(this.Phones),
                Photo1 = this.Photo1,
                Photo2 = this.Photo2,
                SameAsUnit = this.SameAsUnit,
                SendLetter = this.SendLetter,
                State = this.State,
                Suffix1 = this.Suffix1,
                Suffix2 = this.Suffix2,
                Title1 = this.Title1,
                Title2 = this.Title2,
                UnitNumber = this.UnitNumber,
                Username1 = this.Username1,
                Username2 = this.Username2,
                ZipCode = this.ZipCode,
                Renter = this.Renter,
                RentalStartDate = this.RentalStartDate,
                RentalEndDate = this.RentalEndDate,
                CompanyName = this.CompanyName,
                InCareOf = this.InCareOf,
                ExternalKey = this.ExternalKey,
                PreferredLanguageId = this.PreferredLanguageId,
                DOB1Set = this.DOB1Set,
                DOB2Set = this.DOB2Set
            };
        }
        /// <summary>
        /// Adds the source's own Phone objects to the new list after setting each RefID to 0. The
        /// source list and the copy therefore hold the same instances.
        /// </summary>
        private List<Phone> CopyPhones(List<Phone> fromPhones) {
            List<Phone> toPhones = new List<Phone>();

            foreach (Phone p in fromPhones) {
                p.RefID = 0;        // this is how we will saves, when we save the newly copied contact
                toPhones.Add(p);
            }
            return toPhones;
        }
        /// <summary>
        /// Uses the same pattern as CopyPhones. Each source EmailAddress has its RefID set to 0 and
        /// the same instance is added to the returned list.
        /// </summary>
        private List<EmailAddress> CopyEmailAddresses(List<EmailAddress> fromAddresses) {
            List<EmailAddress> toAddresses = new List<EmailAddress>();

            foreach (EmailAddress e in fromAddresses) {
                e.RefID = 0;        // this is how we will saves, when we save the newly copied contact
                toAddresses.Add(e);
            }
            return toAddresses;
        }
        /// <summary>
        /// Downloads the Photo1 and Photo2 columns for this ContactID. It returns false as soon as
        /// either download fails, and true otherwise. Photo2 is fetched only when the Photo1
        /// download returned a non-null array.
        /// </summary>
        public bool LoadPhotos(ref string eMsg) {
            eMsg = "";

            Data d = new Data(cp);
            UserRefID = cp.User.RefID;
            int objRefID = ContactID;
            try {
                byte[] b = null;
                // DownloadObject takes the table, key column, value column and key, and fills b
                // with the stored bytes.
                if (!d.DownloadObject(ref b, "Contacts", "ContactID", "Photo1", ref objRefID, ref eMsg)) { return false; }
                if (b != null) {
                    MemoryStream ms = new MemoryStream();
                    ms.Write(b, 0, b.Length);
                    ms.Position = 0;
                    // A result of zero or one byte is treated as no photo, and Photo1 keeps its
                    // previous value. The Bitmap read from the stream is copied into a new Bitmap
                    // before the stream is closed, because a Bitmap made from a stream needs that
                    // stream to stay open.
                    if (b.Length > 1) {
                        using (Bitmap tmp = new Bitmap(ms)) {
                            Photo1 = new Bitmap(tmp);
                        }
                    }
                    ms.Close();
                    ms.Dispose();

                    // Shrinks b to zero length before reusing it as the buffer for the second
                    // download.
                    Array.Resize(ref b, 0);
                    MemoryStream ms2 = new MemoryStream();
                    // A failure here returns false after Photo1 may already have been replaced.
                    if (!d.DownloadObject(ref b, "Contacts", "ContactID", "Photo2", ref objRefID, ref eMsg)) { return false; }
                    if (b != null) {
                        ms2 = new MemoryStream();
                        ms2.Write(b, 0, b.Length);
                        ms2.Position = 0;
                        if (b.Length > 1) {
                            using (Bitmap tmp = new Bitmap(ms2)) {
                                Photo2 = new Bitmap(tmp);
                            }
                        }
                        ms2.Close();
                        ms2.Dispose();
                    }
                }
                return true;

            } catch (Exception ex) {
                eMsg = ex.Message;
                return false;
            }

        }
        /// <summary>
        /// Clears the family member list and refills it from the LoadFamilyMembers procedure,
        /// optionally loading each member's photo. On a query failure, the current list is left
        /// untouched.
        /// </summary>
        public bool LoadFamilyMembers(ref string eMsg, bool bLoadPhotos = true) {

            eMsg = "";
            CaliberData.Data d = new CaliberData.Data(cp);
            UserRefID = cp.User.RefID;

            DataSet dataSet = new DataSet();
            try {
                // ContactID is an int turned into text and appended to the EXEC text, so only a
                // number can reach the command.
                if (!d.SelectFill("EXEC LoadFamilyMembers " + ContactID.ToString(), "FM", ref dataSet, ref eMsg)) { return false; }

                // The list is cleared only after the query succeeds, so a failed load keeps what
                // was there before.
                mFamilyMembers.Clear();
                foreach (DataRow dr in dataSet.Tables["FM"].Rows) {
                    FamilyMember fm = new FamilyMember(dr);
                    if (bLoadPhotos) {
                        fm.LoadPhoto(cp, ref eMsg);
                    }
                    mFamilyMembers.Add(fm);
                }

                return true;

            } catch (Exception ex) {
                eMsg = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Works the same way as LoadFamilyMembers but for pets. It calls the LoadPets procedure
        /// and fills the table it names FM.
        /// </summary>
        public bool LoadPets(ref string eMsg, bool bLoadPhotos = true)
        {

            eMsg = "";
            CaliberData.Data d = new CaliberData.Data(cp);
            UserRefID = cp.User.RefID;

            DataSet dataSet = new DataSet();
            try
            {
                // The pet rows are filled into a table named FM, and the loop below reads them
                // from that same name.
                if (!d.SelectFill("EXEC LoadPets " + ContactID.ToString(), "FM", ref dataSet, ref eMsg)) { return false; }

                mPets.Clear();
                foreach (DataRow dr in dataSet.Tables["FM"].Rows) {
                    Pet p = new Pet(dr);
                    if (bLoadPhotos)
                    {
                        p.LoadPhoto(cp, ref eMsg);
                    }
                    mPets.Add(p);
                }

                return true;

            }            
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }
        // Load all directory opt outs                
        public bool LoadDirectoryOptOuts(ref string eMsg) {

            // Reloads the directory opt-outs through LoadDirectoryOptOuts, called with fixed
            // leading and trailing arguments and ContactID in between. The list is cleared only
            // once the query succeeds.
            eMsg = "";
            CaliberData.Data d = new CaliberData.Data(cp);
            UserRefID = cp.User.RefID;

            DataSet dataSet = new DataSet();
            try {
                if (!d.SelectFill("EXEC LoadDirectoryOptOuts 24, " + ContactID.ToString () + ", 0", "DOO", ref dataSet, ref eMsg)) { return false; }

                mDirectoryOptOuts.Clear();
                foreach (DataRow dr in dataSet.Tables["DOO"].Rows) {
                    mDirectoryOptOuts.Add(new DirectoryOptOut(dr));
                }
                return true;

            } catch (Exception ex) {
                eMsg = ex.Message;
                return false;
            }
        }
        public bool LoadAlternateAddresses(ref string eMsg) {
            eMsg = "";
            CaliberData.Data d = new CaliberData.Data(cp);
            UserRefID = cp.User.RefID;

            DataSet dataSet = new DataSet();
            try {
                // The list is replaced before the query runs. A failed query therefore leaves an
                // empty list, and the getter will try again on its next read.
                mAlternateAddresses = new List<AlternateAddress>();
                // A contact that has not been saved yet, with ID 0 or less, gets an empty list and
                // a true result without any database call.
                if (ContactID > 0) {
                    OleDbParameter[] parms = new ArrayList() {
                        BuildParam.BuildParam(OleDbType.Integer,   ContactID  ,"@ContactID"),
                    }.ToArray(typeof(OleDbParameter)) as OleDbParameter[];

                    if (!d.ExecuteSPFill("LoadContactAlternateAddresses", ref parms, "AA", ref dataSet, ref eMsg)) { return false; }

                    foreach (DataRow dr in dataSet.Tables["AA"].Rows) {
                        mAlternateAddresses.Add(new AlternateAddress(dr));
                    }
                }

                return true;


            } catch (Exception ex) {
                eMsg = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Reloads phones through the LoadPhones procedure. The fixed first argument and ContactID
        /// are passed in the EXEC text, and the result table is named P.
        /// </summary>
        public bool LoadPhones(ref string eMsg) {

            eMsg = "";
            CaliberData.Data d = new CaliberData.Data(cp);
            UserRefID = cp.User.RefID;

            DataSet dataSet = new DataSet();
            try {
                if (!d.SelectFill("EXEC LoadPhones 24, " + ContactID.ToString(), "P", ref dataSet, ref eMsg)) { return false; }

                mPhones.Clear();
                foreach (DataRow dr in dataSet.Tables["P"].Rows) {
                    mPhones.Add(new Phone(dr));
                }
                return true;

            } catch (Exception ex) {
                eMsg = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Reloads email addresses through the LoadEmails procedure, using the same argument
        /// pattern and table name P as LoadPhones.
        /// </summary>
        public bool LoadEmailAddresses(ref string eMsg) {
            eMsg = "";
            CaliberData.Data d = new CaliberData.Data(cp);
            UserRefID = cp.User.RefID;

            DataSet dataSet = new DataSet();
            try {
                if (!d.SelectFill("EXEC LoadEmails 24, " + ContactID.ToString(), "P", ref dataSet, ref eMsg)) { return false; }

                mEmailAddresses.Clear();
                foreach (DataRow dr in dataSet.Tables["P"].Rows) {
                    mEmailAddresses.Add(new EmailAddress(dr));
                }
                return true;

            } catch (Exception ex) {
                eMsg = ex.Message;
                return false;
            }
        }
        /// <summary>
        /// The order of steps is fixed. The contact row must be saved first so that a new contact
        /// has a ContactID. That ID is then written onto every child before each child is saved.
        /// Return values from the photo uploads and the child saves are not checked, so eMsg may
        /// hold text from one of them even when this method returns true.
        /// </summary>
        public bool Save(ref string eMsg) {

            eMsg = "";

            CaliberData.Data d = new CaliberData.Data(cp);
            UserRefID = cp.User.RefID;

            try {
                // multi- part save, we need to create the parent as data operator first.
                // then, we need to get the new ID and push it to all related items in this object (data out or data in)
                // then we need to save them all
                OleDbParameter[] parms = LoadDBParameters();
                // SaveContact receives every parameter, including ContactID. For a new contact,
                // ContactID is 0 here.
                if (!d.ExecuteSP("SaveContact", ref parms, ref eMsg)) { return false; }
                // The ID is taken only for a new contact. The output is read from the last
                // parameter, @NewID. A contact that already has a positive ID keeps it whatever
                // the procedure returns.
                if (ContactID <= 0)
                    ContactID = (int)xNullFunctions.iNull(parms[parms.Length - 1].Value);

                int objRefID = ContactID;

                byte[] bytes = null;
                MemoryStream ms = new MemoryStream();
                // The photo is drawn into a new Bitmap and encoded as JPEG, so a photo loaded in
                // any format is stored as JPEG.
                if (Photo1 != null) {
                    Bitmap bm = new Bitmap(Photo1);
                    bm.Save(ms, ImageFormat.Jpeg);
                    bm.Dispose();
                    bytes = ms.ToArray();
                }
                else {
                    // With no photo, Array.Resize on the null array creates a zero-length array. A
                    // zero-length upload is what LoadPhotos later reads as no photo.
                    Array.Resize(ref bytes, 0);
                }
                d.UploadObject(bytes, "Contacts", "ContactID", "Photo1", ref objRefID, ref eMsg);
                ms.Close();
                ms.Dispose();

                // bytes is never null here, because both branches above assign an array.
                Array.Clear(bytes, 0, bytes.Length);

                MemoryStream ms2 = new MemoryStream();
                if (Photo2 != null) {
                    Bitmap bm = new Bitmap(Photo2);
                    bm.Save(ms2, ImageFormat.Jpeg);
                    bm.Dispose();
                    bytes = ms2.ToArray();
                }
                else {
                    // With no second photo, the Photo1 byte array is shrunk to zero length, so no
                    // Photo1 data is uploaded as Photo2.
                    Array.Resize(ref bytes, 0);
                }
                d.UploadObject(bytes, "Contacts", "ContactID", "Photo2", ref objRefID, ref eMsg);
                ms2.Close();
                ms2.Dispose();

                // Deleted items are collected and removed only after the loop ends. Removing from
                // a List<T> while a foreach runs over it throws InvalidOperationException.
                List<FamilyMember> fmsToRemove = new List<FamilyMember>();
                // Reading FamilyMembers here loads the members and their photos when the list is
                // empty. That loaded data is then stamped with the ID and passed through the state
                // switch.
                foreach(FamilyMember fm in FamilyMembers) {
                    fm.ContactID = ContactID;
                    switch (fm.State) {
                        case ObjectStates.New:
                        case ObjectStates.Modified:
                            fm.Save(cp, ref eMsg);
                            break;

                        case ObjectStates.Deleted:
                            fm.Delete(cp, ref eMsg);
                            fmsToRemove.Add(fm);
                            break;

                        default:
                            break;
                    }
                }
                // Removes only the members that were deleted in the database during the loop
                // above.
                foreach (FamilyMember fm in fmsToRemove) {
                    FamilyMembers.Remove(fm);
                }

                // Pets go through the same stamp, save-or-delete and remove-afterwards pattern as
                // family members, keyed on each pet's State.
                List<Pet> petsToRemove = new List<Pet>();
                foreach (Pet p in Pets)
                {
                    p.ContactID = ContactID;
                    switch (p.State)
                    {
                        case ObjectStates.New:
                        case ObjectStates.Modified:
                            p.Save(cp, ref eMsg);
                            break;

                        case ObjectStates.Deleted:
                            p.Delete(cp, ref eMsg);
                            petsToRemove.Add(p);
                            break;

                        default:
                            break;
                    }
                }
                foreach (Pet p in petsToRemove)
                {
                    Pets.Remove(p);
                }





                // Phones and email addresses are linked to the contact through RefID rather than a
                // ContactID field. This is the field that CopyPhones and CopyEmailAddresses reset
                // to 0.
                List<Phone> phonesToRemove = new List<Phone>();
                foreach (Phone p in Phones) {
                    p.RefID = ContactID;
                    switch (p.State) {
                        case ObjectStates.New:
                        case ObjectStates.Modified:
                            p.Save(cp, ref eMsg);
                            break;

                        case ObjectStates.Deleted:
                            p.Delete(cp, ref eMsg);
                            phonesToRemove.Add(p);
                            break;

                        default:
                            break;
                    }
                }
                foreach (Phone p in phonesToRemove) {
                    Phones.Remove(p);
                }

                List<EmailAddress> emailsToRemove = new List<EmailAddress>();
                foreach (EmailAddress ea in EmailAddresses) {
                    ea.RefID = ContactID;
                    switch (ea.State) {
                        case ObjectStates.New:
                        case ObjectStates.Modified:
                            ea.Save(cp, ref eMsg);
                            break;

                        case ObjectStates.Deleted:
                            ea.Delete(cp, ref eMsg);
                            emailsToRemove.Add(ea);
                            break;

                        default:
                            break;
                    }
                }
                foreach (EmailAddress ea in emailsToRemove) {
                    EmailAddresses.Remove(ea);
                }

                // Alternate addresses set both RefID and ContactID. They are switched on
                // ObjectState rather than State.
                List<AlternateAddress> aasToRemove = new List<AlternateAddress>();
                foreach (AlternateAddress aa in AlternateAddresses) {
                    aa.RefID = ContactID;
                    aa.ContactID = ContactID;
                    switch (aa.ObjectState) {
                        case ObjectStates.New:
                        case ObjectStates.Modified:
                            aa.Save(cp, ref eMsg);
                            break;

                        case ObjectStates.Deleted:
                            aa.Delete(cp, ref eMsg);
                            aasToRemove.Add(aa);
                            break;

                        default:
                            break;
                    }
                    // Every address, deleted ones included, is marked NoChange after its case
                    // runs, so the next Save skips it unless it is changed again.
                    aa.ObjectState = ObjectStates.NoChange;
                }
                foreach (AlternateAddress aa in aasToRemove) {
                    AlternateAddresses.Remove(aa);
                }

                // Mailing matrix settings are saved but never deleted or removed here.
                foreach (MailingMatrixSetting mms in MailingMatrices) {
                    if (mms.RefID == 0)  // null objects passed instaed (new, unsaved settings)
                    {
                        mms.RefID = ContactID;
                        mms.State = ObjectStates.New;
                    }
                    // Only settings marked New or Modified are written, so an unchanged setting
                    // with a nonzero RefID is skipped.
                    if (mms.State == ObjectStates.Modified || mms.State == ObjectStates.New) {
                        mms.Save(cp, ref eMsg);
                    }
                }

                // Clear diectory opt outs 
                if (mDirectoryOptOuts != null) {

                    bool bContactOptOutChecked = false;

                    // These parameters clear all stored opt-outs for this contact, with a group ID
                    // of 0. The list below is then written from scratch.
                    parms = new OleDbParameter[] {
                        BuildParam.BuildParam(OleDbType.Integer, (int)ObjectTypes.Contact, "@RefType"),
                        BuildParam.BuildParam(OleDbType.Integer, ContactID, "@RefID"),
                        BuildParam.BuildParam(OleDbType.Integer, 0, "@ContactGroupID"),
                    };
                    // A failed clear ends Save with false after the contact, photos and other
                    // children have already been written.
                    if (!d.ExecuteSP("ClearDirectoryOptOut", ref parms, ref eMsg)) { return false; }

                    if (bContactOptOutChecked) {
                        mDirectoryOptOuts.Clear();
                        DirectoryOptOut doo = new DirectoryOptOut();
                        doo.ColumnName = "";
                        doo.ContactGroupID = 0;
                        doo.OptOutEntirely = true;
                        doo.OptOutType = OptOutTypes.ALL;
                        doo.RefID = ContactID;
                        doo.RefType = ObjectTypes.Contact;
                        if (!doo.Save(cp, ref eMsg)) { return false; }
                    }
                    else {
                        // Write out opt outs             
                        foreach (DirectoryOptOut doo in mDirectoryOptOuts) {
                            // Each opt-out is stamped with ContactID and saved in order. The loop
                            // stops at the first one with OptOutEntirely set, so any entries after
                            // it are not written.
                            doo.RefID = ContactID;
                            doo.Save(cp, ref eMsg);
                            if (doo.OptOutEntirely) {
                                bContactOptOutChecked = true;
                                break;
                            }
                        }
                    }
                }
                // Reaching this line means the contact row and the opt-out clear both succeeded.
                // Individual child saves may still have failed.
                return true;


            } catch (Exception ex) {
                eMsg = ex.Message;
                return false;
            }

        }

    }

}
