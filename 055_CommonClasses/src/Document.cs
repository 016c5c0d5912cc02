/*
 * Represents a stored document attached to another item: its metadata, its file bytes in Bin when
 * loaded, and an optional list of child documents. Instances come either from a DataRow, which
 * leaves them in state NoChange, or from the parameterless constructor, which leaves them in state
 * New. Save and SaveNoUpload write the metadata through the SaveDocumentWithDocBlobID stored
 * procedure, read back the new ID and cascade to child documents; Save also uploads the bytes as a
 * blob and records the resulting DocBlobID. UploadFile sends bytes for a row that already exists,
 * and DownloadDocument reads them back, rebuilding email documents so their child documents become
 * MIME attachments. The writing methods stamp UserRefID from the connection's user before they
 * build any SQL or parameters.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Net.Mail;

using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;

using Microsoft.VisualBasic;

using CaliberData;
using MimeKit;
using AlmeVo;


namespace CommonClasses
{
    /// <summary>
    /// One document row plus its content. The attribute covers every field, so serializing an
    /// instance also carries the Bin bytes and any loaded SubDocuments list.
    /// </summary>
    [Serializable]
    public class Document
    {
        private int UserRefID = 0;

        /// <summary>
        /// Backing field for UploadDate. Duplicate reads it directly.
        /// </summary>
        private DateTime mUploadDate;
        /// <summary>
        /// Backing field for AddedBy. Duplicate reads it directly, so the "[unknown]" substitution
        /// in the getter is not carried into the copy.
        /// </summary>
        private string mAddedBy;

        /// <summary>
        /// Only kept in step with UploadDate when the UploadDate setter runs. Assigning it
        /// directly, as Clone does, overrides the text the setter produced.
        /// </summary>
        public string UploadDateString { get; set; }

        public int ID { get; set; }
        public int ItemID { get; set; }
        public Enums.ObjectTypes ItemType { get; set; }

        public string DocTitle { get; set; }

        /// <summary>
        /// Starts as an empty string so that LoadDBParameters generates a name on the first save.
        /// </summary>
        public string UniqueName { get; set; } = "";

        public string Extension { get; set; }

        public DateTime UploadDate
        {
            get
            {
                return mUploadDate;
            }

            set
            {
                mUploadDate = value;
                // Dates at or before the value dNull returns for null display "[not uploaded]".
                // Any later date displays as a short date in the current culture.
                if (mUploadDate <= (DateTime)AlmeVo.xNullFunctions.dNull(null))
                {
                    UploadDateString = "[not uploaded]";
                }
                else
                {
                    UploadDateString = mUploadDate.ToShortDateString();
                }
            }
        }

        /// <summary>
        /// Recomputed from Extension on every read, so it throws wherever GetDocType would, for
        /// example when Extension is null.
        /// </summary>
        public Enums.DocumentTypes DocType
        {
            get
            {
                return GetDocType();
            }
        }

        public string DocPath { get; set; }

        public string AddedBy
        {
            get
            {
                // When no name is set and CreatedBy is positive, "[unknown]" is stored and
                // returned from then on. When CreatedBy is 0 or less, the empty or null value is
                // returned unchanged.
                if (String.IsNullOrEmpty(mAddedBy))
                {
                    if (CreatedBy > 0)
                    {
                        if (String.IsNullOrEmpty(mAddedBy))
                        {
                            mAddedBy = "[unknown]";
                        }
                    }
                }

                return mAddedBy;
            }

            set
            {
                mAddedBy = value;
            }
        }
        public int CreatedBy { get; set; }
        public byte[] Bin { get; set; }

        public int DisplayOrder { get; set; }

        /// <summary>
        /// Each new instance gets a fresh value. The private setter means only code in this class
        /// can change it, and Clone is the only member that copies it.
        /// </summary>
        public Guid Guid { get; private set; } = Guid.NewGuid(); 

        public Enums.ObjectStates State { get; set; }

        public bool DisplayOnWeb { get; set; }

        public int WebCategoryID { get; set; }

        public string DocSize { get; set; }

        public void SetDocSize(int length)
        {
            // Uses decimal thresholds of 1,000 and 1,000,000. For example, 1,500 gives 1500 /
            // 1000.0 = 1.5 and so "1.5 KB", and 2,500,000 gives "2.5 MB". Values below 1,000,
            // including 0, stay in bytes, so 0 gives "0 B". The N1 format uses the current
            // culture's separators.
            DocSize = length >= 1000000 ? (length / 1000000.0).ToString("N1") + " MB" : length >= 1000 ? (length / 1000.0).ToString("N1") + " KB" : length.ToString() + " B";
        }

        public bool IsDeletable { get; set; }

        public int TemplateID { get; set; }

        public bool HandledInViewer { get; set; }

        /// <summary>
        /// A null list means the child documents have not been loaded. LoadSubDocuments uses this
        /// to decide whether to query, and SaveSubDocuments treats null as nothing to save.
        /// </summary>
        private List<Document> _SubDocuments = null;

        public List<Document> SubDocuments { get { return _SubDocuments; } 
            set { _SubDocuments = value; } }

        /// <summary>
        /// Null means no blob id has been recorded. Save uploads Bin only for new rows whose
        /// DocBlobID is still null, and GetNewDocBlobID fills it in after a successful upload.
        /// </summary>
        public int? DocBlobID { get; set; } = null;

        public override string ToString()
        {
            return DocTitle;
        }

        public Document()
        {
            State = Enums.ObjectStates.New;
        }

        /// <summary>
        /// Columns DocumentID, ItemID, ItemType, DocTitle, AddedBy, Extension and UploadDate are
        /// read without a check, so the row's table must contain them. Indexing a missing column on
        /// a DataRow throws ArgumentException.
        /// </summary>
        public Document(DataRow dr)
        {
            ID = (int)xNullFunctions.iNull(dr["DocumentID"]);
            ItemID = (int)xNullFunctions.iNull(dr["ItemID"]);
            ItemType = (Enums.ObjectTypes)xNullFunctions.iNull(dr["ItemType"]);
            DocTitle = xNullFunctions.sNull(dr["DocTitle"]);
            // The columns from here on are optional and are only read when the source query
            // includes them. Otherwise the property keeps its default value.
            if (dr.Table.Columns.Contains("UniqueName"))
            {
                UniqueName = xNullFunctions.sNull(dr["UniqueName"]);
            }
            if (dr.Table.Columns.Contains("DocPath"))
            {
                DocPath = xNullFunctions.sNull(dr["DocPath"]);
            }
            AddedBy = xNullFunctions.sNull(dr["AddedBy"]);
            if (dr.Table.Columns.Contains("CreatedBy"))
            {
                CreatedBy = (int)xNullFunctions.iNull(dr["CreatedBy"]);
            }
            Extension = xNullFunctions.sNull(dr["Extension"]);
            // Assigning through the property rather than the field also sets UploadDateString.
            UploadDate = (DateTime)xNullFunctions.dNull(dr["UploadDate"]);
            if (dr.Table.Columns.Contains("DisplayOrder"))
            {
                DisplayOrder = (int)xNullFunctions.iNull(dr["DisplayOrder"]);
            }
            if (dr.Table.Columns.Contains("DisplayOnWeb"))
            {
                DisplayOnWeb = (bool)xNullFunctions.bNull(dr["DisplayOnWeb"]);
            }
            if (dr.Table.Columns.Contains("WebCategoryID"))
            {
                WebCategoryID = (int)xNullFunctions.iNull(dr["WebCategoryID"]);
            }
            if (dr.Table.Columns.Contains("DocSize"))
            {
                DocSize = xNullFunctions.sNull(dr["DocSize"]);
            }
            if (dr.Table.Columns.Contains("IsDeletable"))
            {
                IsDeletable = (bool)xNullFunctions.bNull(dr["IsDeletable"]);
            }
            if (dr.Table.Columns.Contains("DocBlobID"))
            {
                // The DBNull test keeps DocBlobID null for rows that have no blob id, rather than
                // storing whatever iNull gives for a database null.
                if (dr["DocBlobID"] != DBNull.Value)
                {
                    DocBlobID = (int)xNullFunctions.iNull(dr["DocBlobID"]);
                }
            }
            // Set last, because the property assignments above do not change State and a freshly
            // read row must count as unchanged.
            State = Enums.ObjectStates.NoChange;
        }

        private OleDbParameter[] LoadDBParameters()
        {
            // A name is generated only when none exists yet. With Extension "pdf" it becomes 32
            // hex characters followed by ".pdf", and once set it stays the same on later saves.
            if (xNullFunctions.sNull(UniqueName) == "")
            {
                UniqueName = CreateUniqueName("." + Extension);
            }
            // @NewID must remain the last entry, because Save and SaveNoUpload read the new ID
            // from the final array element. @UploadDate is always today's date rather than the
            // UploadDate property. @DocType is computed from Extension here, so a null Extension
            // throws at this point.
            List<OleDbParameter> PReturn = new List<OleDbParameter> 
            { 
                BuildParam.BuildParam(OleDbType.Integer, ID, "@DocumentID"),
                BuildParam.BuildParam(OleDbType.Integer, ItemID, "@ItemID"),
                BuildParam.BuildParam(OleDbType.Integer, ItemType, "@ItemType"),
                BuildParam.BuildParam(OleDbType.VarChar, DocTitle, "@DocTitle", ParameterDirection.Input, 200),
                BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(UniqueName), "@UniqueName", ParameterDirection.Input, 200),
                BuildParam.BuildParam(OleDbType.LongVarChar, DocPath, "@DocPath"),
                BuildParam.BuildParam(OleDbType.VarChar, AddedBy, "@AddedBy", ParameterDirection.Input, 100),
                BuildParam.BuildParam(OleDbType.VarChar, Extension, "@Extension", ParameterDirection.Input, 10),
                BuildParam.BuildParam(OleDbType.Date, DateTime.Today, "@UploadDate"),
                BuildParam.BuildParam(OleDbType.Integer, DocType, "@DocType"),
                BuildParam.BuildParam(OleDbType.Integer, DisplayOrder, "@DisplayOrder"),
                BuildParam.BuildParam(OleDbType.Boolean, DisplayOnWeb, "@DisplayOnWeb"),
                BuildParam.BuildParam(OleDbType.Integer, UserRefID, "@UserID"),
                BuildParam.BuildParam(OleDbType.Integer, DocBlobID.HasValue ? (object)DocBlobID.Value : DBNull.Value, "@DocBlobID"),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output) 
            };
            return PReturn.ToArray();
        }

        private OleDbParameter[] LoadTemplateParameters()
        {
            // Only the document id and TemplateID are sent. UpdateTemplate decides whether this
            // runs.
            List<OleDbParameter> PReturn = new List<OleDbParameter>()
            {
                BuildParam.BuildParam(OleDbType.Integer, ID, "@DocumentID"),
                BuildParam.BuildParam(OleDbType.Integer, TemplateID, "@TemplateID")
            };
            return PReturn.ToArray();
        }

        /// <summary>
        /// Extension must not be null. Matching ignores case and dots, so ".PDF" and "pdf" both
        /// give PDF. Unlisted extensions map to Other.
        /// </summary>
        public Enums.DocumentTypes GetDocType()
        {
            // The value is lowercased and every dot is removed, so ".JPG" becomes "jpg" and
            // matches Picture. Because all dots go, "tar.gz" becomes "targz".
            string cleanExt = Extension.ToLower().Replace(".", "");
            switch (cleanExt)
            {
                case var @case when @case == "xls":
                case var case1 when case1 == "xlsx":
                    {
                        return Enums.DocumentTypes.Excel;
                    }

                case var case2 when case2 == "doc":
                case var case3 when case3 == "docx":
                    {
                        return Enums.DocumentTypes.Word;
                    }

                case var case4 when case4 == "pdf":
                    {
                        return Enums.DocumentTypes.PDF;
                    }

                case var case5 when case5 == "gif":
                case var case6 when case6 == "jpg":
                case var case7 when case7 == "tif":
                case var case8 when case8 == "bmp":
                case var case9 when case9 == "tiff":
                    {
                        return Enums.DocumentTypes.Picture;
                    }

                case var case10 when case10 == "msg":
                case var case11 when case11 == "eml":
                    {
                        return Enums.DocumentTypes.Email;
                    }

                case var case12 when case12 == "txt":
                    {
                        return Enums.DocumentTypes.Text;
                    }

                case var case13 when case13 == "key":
                    {
                        return Enums.DocumentTypes.Key;
                    }

                // Extensions that are not listed, such as "jpeg", "png", "xlsm" or an empty
                // string, fall through to Other.
                default:
                    {
                        return Enums.DocumentTypes.Other;
                    }
            }
        }

        /// <summary>
        /// Tries up to three ways to read the file into Bin and reports failures through eMsg. A
        /// missing file leaves Bin unchanged and still returns true. If all three attempts fail,
        /// eMsg holds the last error but the method still returns true. False is returned only when
        /// an exception escapes the outer block.
        /// </summary>
        public bool LoadBin(string file, ref string eMsg)
        {
            string tmpFileLoc = "";
            FileStream fileStream = null;
            bool fileCopie = false;

            eMsg = "";
            try
            {
                if (File.Exists(file))
                {
                    try
                    {
                        // The first attempt opens the file read-only with the default sharing mode
                        // and reads its whole length in one call.
                        fileStream = new FileStream(file, FileMode.Open, FileAccess.Read);
                        byte[] bytes = new byte[(int)fileStream.Length];
                        fileStream.Read(bytes, 0, (int)fileStream.Length);
                        Bin = bytes;

                    }
                    catch (Exception ex1)
                    {
                        try
                        {
                            // The second attempt runs only if the stream approach threw, and reads
                            // the whole file with File.ReadAllBytes.
                            Bin = File.ReadAllBytes(file);
                        }
                        catch (Exception ex2)
                        {
                            // if that fails then try copying the file to a temp location and read it from there
                            try
                            {
                                // The third attempt copies the file into a temp folder under the
                                // user's application-data directory and reads the copy instead.
                                var winappdata = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData);
                                string tempFolder = System.IO.Path.Combine(winappdata, "Caliber", "temp");
                                // create the temp folder if it doesn't exist
                                if (!System.IO.Directory.Exists(tempFolder))
                                    System.IO.Directory.CreateDirectory(tempFolder);



                                // A dashless GUID keeps copies from colliding, and the source
                                // extension is kept. For example, "a.pdf" becomes "<32 hex
                                // chars>.pdf".
                                tmpFileLoc = $"{tempFolder}\\{Guid.NewGuid().ToString().Replace("-", "")}{Path.GetExtension(file)}";
                                File.Copy(file, tmpFileLoc);

                                Bin = File.ReadAllBytes(tmpFileLoc);
                                fileCopie = true;

                            }
                            catch (Exception ex)
                            {
                                eMsg = ex.Message;
                            }
                        }
                    }
                    finally
                    {
                        // Runs after every attempt, so the stream from the first attempt is closed
                        // even when the fallbacks were used.
                        if (fileStream != null)
                        {
                            fileStream.Close();
                            fileStream.Dispose();
                        }
                    }

                    // ok we copied the file so now lets delete it
                    if (fileCopie && !string.IsNullOrEmpty(tmpFileLoc))
                    {
                        // The temp copy is deleted only when it was actually read. Any failure to
                        // delete it is ignored, so cleanup never changes the result.
                        try
                        {
                            if (File.Exists(tmpFileLoc))
                                File.Delete(tmpFileLoc);
                        }
                        catch (Exception ex) { }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Fills bin with the blob stored for this ID. For email documents that have child
        /// documents, bin is replaced with a rebuilt message that carries the children as
        /// attachments.
        /// </summary>
        public bool DownloadDocument(ConnectionParameters cp, ref byte[] bin, ref string eMsg)
        {
            Data DT = new Data(cp);
            int Id = ID;
            // Id is a local copy because DownloadObject takes the id by reference.
            if (!DT.DownloadObject(ref bin, "Documents", "DocumentID", "DocBLOB", ref Id, ref eMsg))
                return false;

            if (DocType == Enums.DocumentTypes.Email)
            {
                // Passing false reuses a child list that is already loaded instead of querying
                // again.
                if (!LoadSubDocuments(cp, ref eMsg, false))
                    return false;
                // This is an email and should have attachments.
                if (SubDocuments.Count > 0)
                {
                    // The stored message is rebuilt as a System.Net.Mail message so the child
                    // blobs can be attached, and is then converted back to MIME.
                    MailMessage nm = new MailMessage();
                    try
                    {
                        using (MemoryStream ms = new MemoryStream(bin))
                        {
                            var mimeMsg = MimeMessage.Load(ms);

                            // Headers with blank values are skipped. The remaining ones are copied
                            // first, and the fields set below follow them.
                            foreach (var header in mimeMsg.Headers)
                            {
                                if (!string.IsNullOrWhiteSpace(header.Value))
                                {
                                    nm.Headers.Add(header.Field, header.Value);
                                }
                            }
                            // Only the first From address is used. An empty From list throws, and
                            // the catch below reports that through eMsg with a false result.
                            nm.From = ConvertAddress(mimeMsg.From[0]);
                            nm.Sender = ConvertAddress(mimeMsg.Sender);


                            // The To list is added as one comma-joined string, and nothing is
                            // added when it is blank.
                            var to = mimeMsg.To.ToString();
                            if (!string.IsNullOrWhiteSpace(to))
                            {
                                nm.To.Add(to);
                            }

                            nm.Subject = mimeMsg.Subject;

                            // The HTML body is used when present. Otherwise the plain-text body is
                            // used and IsBodyHtml keeps its default.
                            if (mimeMsg.HtmlBody != null)
                            {
                                nm.Body = mimeMsg.HtmlBody;
                                nm.IsBodyHtml = true;
                            }
                            else
                            {
                                nm.Body = mimeMsg.TextBody;
                            }
                            // Each child document's blob is downloaded separately and attached
                            // under its DocTitle. A failed download returns false at once, and the
                            // finally block still disposes any streams already attached.
                            foreach (Document Doc in SubDocuments)
                            {
                                byte[] _bin = null;
                                int docId = Doc.ID;
                                if (!DT.DownloadObject(ref _bin, "Documents", "DocumentID", "DocBLOB", ref docId, ref eMsg))
                                    return false;

                                Stream ms2 = new MemoryStream(_bin);
                                nm.Attachments.Add(new Attachment(ms2, Doc.DocTitle));
                            }

                            // The rebuilt message replaces the original bytes in bin only when
                            // every step above succeeded.
                            mimeMsg = MimeMessage.CreateFromMailMessage(nm);

                            using (MemoryStream ms3 = new MemoryStream())
                            {
                                mimeMsg.WriteTo(ms3);
                                bin = ms3.ToArray();
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        eMsg = ex.Message;
                        return false;
                    }
                    finally
                    {
                        // The attachment streams are disposed here because Attachment wraps the
                        // MemoryStreams created in the loop.
                        foreach (var attachment in nm.Attachments)
                        {
                            attachment.ContentStream.Dispose();
                        }
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// Keeps the mailbox's address, display name and name encoding. A null input gives null,
        /// which is how a message without a Sender header leaves nm.Sender empty.
        /// </summary>
        private static MailAddress ConvertAddress(MailboxAddress mba)
        {
            if (mba == null) return null;

            return new MailAddress(mba.Address, mba.Name, mba.Encoding);
        }

        /// <summary>
        /// Groups resolve through this same overload to their first member, so nested groups end at
        /// their first mailbox. Any other address kind gives null.
        /// </summary>
        private static MailAddress ConvertAddress(InternetAddress ia)
        {
            MailAddress retVal = null;
            if (ia is GroupAddress)
            {
                // if the group address has multiple recipient addresses, we can only send to one of them
                retVal = ConvertAddress(((GroupAddress)ia).Members[0]);
            }
            if (ia is MailboxAddress)
            {
                retVal = ConvertAddress((MailboxAddress)ia);
            }

            return retVal;
        }

        /// <summary>
        /// This just creates a unique name.
        /// </summary>
        public string CreateUniqueName(string file)
        {
            string PReturn = "";
            if (!string.IsNullOrEmpty(file))
            {
                try
                {
                    // The name keeps everything from the last dot onward. For example, "x.tar.gz"
                    // gives ".gz", and "..pdf" gives ".pdf". Input with no dot makes Substring(-1)
                    // throw, and the empty catch then leaves the result as "".
                    string strExt = file.Substring(file.LastIndexOf("."));
                    PReturn = Guid.NewGuid().ToString().Replace("-", "") + strExt;
                }
                catch (Exception ex)
                {
                }
            }
            return PReturn;
        }

        /// <summary>
        /// For a new row, inserts the metadata, saves the child documents, uploads the content and
        /// applies the template. For an existing row it updates the metadata and applies the
        /// template only; new content for an existing row goes through UploadFile.
        /// </summary>
        public bool Save(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data DT = new Data(cp);
            UserRefID = cp.User.RefID;
            try
            {
                var oleDbParameters = LoadDBParameters();
                if (DT.ExecuteSP("SaveDocumentWithDocBlobID", ref oleDbParameters, ref eMsg))
                {
                    // The ID is tested before it is reassigned, so this branch runs only when the
                    // object had no database id on entry.
                    if (ID <= 0)
                    {
                        // The id is read from the final @NewID output parameter.
                        ID = (int)xNullFunctions.iNull(oleDbParameters[oleDbParameters.Length - 1].Value);
                        // save sub documents
                        SaveSubDocuments(cp, ref eMsg);
                        // A DocBlobID that is already set means the blob is already recorded, so
                        // no upload is made.
                        if (!DocBlobID.HasValue)
                        {
                            if (Bin == null)
                            {
                                // When no bytes are held in memory, they are read from DocPath.
                                if (!LoadBin(DocPath, ref eMsg))
                                {
                                    eMsg = $"Trouble loading file: {DocPath}" + (!string.IsNullOrEmpty(eMsg) ? "\r\n\r\n" + eMsg : "");
                                    return false;
                                }
                            }

                            // An empty file is neither uploaded nor sized, and the save still
                            // continues to the template step.
                            if (Bin.Length > 0)
                            {
                                int Id = ID;
                                SetDocSize(Bin.Length);
                                // try and upload the blob
                                if (DT.UploadObject(Bin, "Documents", "DocumentID", "DocBlob", ref Id, ref eMsg))
                                {
                                    // the Upload Date is only set once the upload went through
                                    UploadDate = DateTime.Today;
                                    // Records the blob id the upload produced. If that lookup
                                    // fails, DocBlobID stays null and the save still succeeds.
                                    GetNewDocBlobID(DT, ref eMsg);
                                }
                                else
                                {
                                    return false;
                                }
                            }
                        }
                    }

                    // make sure it has the correct template ID
                    if (!UpdateTemplate(cp, ref eMsg))
                        return false;

                    // UpdateTemplate runs for both new and existing rows and clears eMsg first, so
                    // messages left earlier by the child saves or the blob lookup do not survive a
                    // successful save.
                    State = Enums.ObjectStates.NoChange;
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Must run after this document has its database ID, because that ID becomes each child's
        /// ItemID. The results of the child saves and deletes are not checked.
        /// </summary>
        private bool SaveSubDocuments(ConnectionParameters cp, ref string eMsg)
        {
            // if there's no sub documents then we are ok to return true
            if (SubDocuments == null)
                return true;
            List<Document> updates = new List<Document>();
            foreach (Document subDoc in SubDocuments)
            {
                switch (subDoc.State)
                {
                    case Enums.ObjectStates.Modified:
                    case Enums.ObjectStates.New:
                        // Each new or modified child is re-pointed at this document before it is
                        // saved, so a child moved here from another parent is re-linked.
                        subDoc.ItemID = this.ID;
                        subDoc.ItemType = Enums.ObjectTypes.Document;
                        subDoc.Save(cp, ref eMsg);
                        this.State = Enums.ObjectStates.NoChange;

                        break;
                    case Enums.ObjectStates.Deleted:
                        subDoc.Delete(cp, ref eMsg);
                        // Deleted children are collected and removed only after the loop, because
                        // removing from a List while enumerating it with foreach throws
                        // InvalidOperationException.
                        updates.Add(subDoc);
                        break;
                    default:
                        break;
                }
            }
            foreach (Document d in updates)
                SubDocuments.Remove(d);

            return true;
        }

        /// <summary>
        /// Behaves like Save but never reads or uploads content and never touches TemplateID.
        /// Unlike Save, it saves the child documents on every call, not only when the row is new.
        /// </summary>
        public bool SaveNoUpload(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data DT = new Data(cp);
            UserRefID = cp.User.RefID;
            try
            {
                var dbParameters = LoadDBParameters();
                if (DT.ExecuteSP("SaveDocumentWithDocBlobID", ref dbParameters, ref eMsg))
                {
                    if (ID <= 0)
                    {
                        // The id is taken from the last output parameter, which is @NewID, just as
                        // in Save.
                        ID = (int)xNullFunctions.iNull(dbParameters[dbParameters.Length - 1].Value);
                    }
                    // save sub documents
                    SaveSubDocuments(cp, ref eMsg);

                    State = Enums.ObjectStates.NoChange;
                    return true;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        public bool UpdateTemplate(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data DT = new Data(cp);
            UserRefID = cp.User.RefID;
            try
            {
                // Both ids must be positive. Otherwise nothing is sent and the method returns
                // true.
                if (TemplateID > 0 && ID > 0)
                {
                    var oleDbParameters = LoadTemplateParameters();
                    if (!DT.ExecuteSP("UpdateDocumentTemplateID", ref oleDbParameters, ref eMsg))
                        return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// The existing ID is used, so the row must already exist.
        /// </summary>
        public bool UploadFile(ConnectionParameters cp, string file, ref string eMsg, bool bForce = false)
        {
            eMsg = "";
            Data DT = new Data(cp);
            UserRefID = cp.User.RefID;

            // The fallback copy sits next to the source with "_tmp" before the extension. For
            // example, "C:\d\a.pdf" gives "C:\d\a_tmp.pdf".
            string tmpFileLoc = Path.ChangeExtension(file, null) + "_tmp" + Path.GetExtension(file);

            try
            {
                FileStream fileStream = null;

                // The | operator binds tighter than &&, so this reads as (Bin is null or bForce)
                // and the file exists. Bytes already held in Bin are therefore replaced only when
                // bForce is true.
                if (Bin == null | bForce && File.Exists(file))
                {
                    try
                    {
                        fileStream = new FileStream(file, FileMode.Open, FileAccess.Read);
                    }
                    catch (Exception ex)
                    {
                        // If the source cannot be opened, it is copied over any existing temp file
                        // and the copy is read instead.
                        File.Copy(file, tmpFileLoc, true);
                        fileStream = new FileStream(tmpFileLoc, FileMode.Open, FileAccess.Read);
                    }

                    if (fileStream != null)
                    {
                        byte[] bytes = new byte[(int)fileStream.Length];
                        fileStream.Read(bytes, 0, (int)fileStream.Length);
                        Bin = bytes;
                        fileStream.Close();
                        fileStream.Dispose();
                    }
                }
                // Uploads against the current ID, so the row must already exist. On success the
                // upload date and the DocBlobID are refreshed.
                if (Bin != null)
                {
                    int Id = ID;
                    SetDocSize(Bin.Length);
                    if (DT.UploadObject(Bin, "Documents", "DocumentID", "DocBlob", ref Id, ref eMsg))
                    {
                        UploadDate = DateTime.Today;
                        GetNewDocBlobID(DT, ref eMsg);
                        return true;
                    }
                    return false;
                }
                // No bytes were available, so the size is recorded as "0 B" and false is returned.
                SetDocSize(0);
                return false;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
            finally
            {
                // Runs on every path and deletes the temp path whenever a file exists there. Any
                // failure to delete it is ignored.
                if (File.Exists(tmpFileLoc))
                {
                    try
                    {
                        File.Delete(tmpFileLoc);
                    }
                    catch (Exception ex) { }
                }
            }
        }

        /// <summary>
        /// State is set to NoChange before the SQL runs, so it stays NoChange even when the delete
        /// fails. For Statement items the ID is used as a StatementID and the row is flagged as
        /// deleted rather than removed. Every other item type runs DeleteDocument with the ID and
        /// the user.
        /// </summary>
        public bool Delete(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data dt = new Data(cp);
            UserRefID = cp.User.RefID;
            string strSQL = "";
            this.State = Enums.ObjectStates.NoChange;
            if (this.ItemType == Enums.ObjectTypes.Statement)
            {
                // create a SQL command to do an direct update to statement
                strSQL = "UPDATE Statements SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " + xNullFunctions.iNull(UserRefID, 1).ToString() + " WHERE StatementID = " + xNullFunctions.iNull(ID, 1).ToString();
            }
            else
            {
                strSQL = "EXEC DeleteDocument " + xNullFunctions.iNull(ID, 1).ToString() + ", " + xNullFunctions.iNull(UserRefID, 1).ToString();
            }
            return dt.ExecuteSQL(strSQL, ref eMsg);
        }

        /// <summary>
        /// Makes a fresh unsaved document of the same kind. It gets no ID, ItemID or UniqueName, a
        /// new Guid, and state New from the constructor. Bin is assigned by reference, so both
        /// objects share the same array.
        /// </summary>
        public Document Copy()
        {
            return new Document
            {
                ItemType = this.ItemType,
                DocTitle = this.DocTitle,
                Extension = this.Extension,
                DocPath = this.DocPath,
                AddedBy = this.AddedBy,
                CreatedBy = this.CreatedBy,
                UploadDate = this.UploadDate,
                Bin = this.Bin,
                DisplayOrder = this.DisplayOrder,
                HandledInViewer = this.HandledInViewer
            };
        }

        /// <summary>
        /// Keeps the identity fields, namely ID, ItemID, State, UniqueName and Guid. Like Copy, it
        /// leaves out DocBlobID, DocSize, DisplayOnWeb, WebCategoryID, TemplateID, IsDeletable and
        /// SubDocuments. UploadDateString is assigned after UploadDate, so the source's text wins.
        /// </summary>
        public Document Clone()
        {
            return new Document
            {
                ItemType = this.ItemType,
                DocTitle = this.DocTitle,
                Extension = this.Extension,
                DocPath = this.DocPath,
                AddedBy = this.AddedBy,
                CreatedBy = this.CreatedBy,
                UploadDate = this.UploadDate,
                Bin = this.Bin,
                DisplayOrder = this.DisplayOrder,
                State = this.State,
                ItemID = this.ItemID,
                ID = this.ID,
                UniqueName = this.UniqueName,
                UploadDateString = this.UploadDateString,
                Guid = this.Guid,
                HandledInViewer = this.HandledInViewer
        };
        }

        /// <summary>
        /// Builds a new row attached to _refid and saves it right away. Because its ID is 0 and its
        /// DocBlobID is null, Save treats it as new and uploads Bin, or reads it from DocPath when
        /// Bin is null. The new document is returned through _newdoc even when saving fails.
        /// </summary>
        public bool Duplicate(ConnectionParameters cp, int _refid, ref Document _newdoc, ref string eMsg)
        {
            _newdoc = new Document
            {
                AddedBy = this.mAddedBy,
                Bin = this.Bin,
                CreatedBy = this.CreatedBy,
                DisplayOnWeb = this.DisplayOnWeb,
                DisplayOrder = this.DisplayOrder,
                DocPath = this.DocPath,
                DocSize = this.DocSize,
                DocTitle = this.DocTitle,
                Extension = this.Extension,
                ID = 0, // force a new one
                ItemID = _refid,
                ItemType = this.ItemType,
                State = Enums.ObjectStates.New,
                UniqueName = CreateUniqueName("." + Extension),
                UploadDate = this.mUploadDate
            };
            return _newdoc.Save(cp, ref eMsg);
        }

        public bool LoadSubDocuments(ConnectionParameters cp, ref string eMsg, bool force = false)
        {
            eMsg = "";
            if (SubDocuments != null && !force)
                return true;

            // The list is replaced before the query runs, so a failed or empty load still counts
            // as loaded for later calls without force.
            SubDocuments = new List<Document>();

            Data DT = new Data(cp);
            DataSet DS = new DataSet();
            try
            {
                if (ID > 0)
                {
                    // Children are found as documents whose item type is Document and whose item
                    // id is this ID. Each row becomes a Document in state NoChange. If the query
                    // reports failure, the list stays empty and true is still returned.
                    if (DT.SelectFill("EXEC LoadDocuments " + ((int)Enums.ObjectTypes.Document).ToString() + ", " + ID.ToString(), "SubDocs", ref DS, ref eMsg))
                    {
                        foreach (DataRow dr in DS.Tables["SubDocs"].Rows)
                        {
                            Document d = new Document(dr);
                            SubDocuments.Add(d);
                        }
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;

            }
        }

        /// <summary>
        /// Reads back the blob id that the upload stored on this document's row.
        /// </summary>
        private void GetNewDocBlobID(Data DT, ref string eMsg)
        {
            var strSQL = string.Format("SELECT DocBlobID FROM Documents WHERE DocumentID = {0}", ID);
            long _id = 0;
            if (DT.SelectScalarInteger(strSQL, ref _id, ref eMsg))
            {
                // The long result is narrowed to int. If the query fails, DocBlobID keeps its
                // previous value.
                DocBlobID = (int)_id;
            }
        }
    }
}
