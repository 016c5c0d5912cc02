/*
 * Represents a contact's family member, persisted as a database row plus a separately stored
 * photo. The DataRow constructor loads only the text and date fields and marks the object
 * unchanged; the photo is fetched later with LoadPhoto. Save first runs SaveFamilyMember so a new
 * record gets its key, then uploads the photo bytes under that key, and Delete calls DeleteObject
 * for the family-member type. Each database method takes the user from the connection parameters
 * and reports failure by returning false with a message in eMsg.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using AlmeVo;
using System.Data.OleDb;
using static AlmeVo.Enums;
using CaliberData;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;

namespace CommonClasses
{
    public class FamilyMember
    {
        public int FamilyMemberID { set; get; }
        public int ContactID { set; get; }
        public string Name { set; get; }
        public DateTime DOB { set; get; }
        public bool DOBSet { set; get; }
        public string Notes { set; get; }
        public Bitmap Photo { set; get; }
        public Enums.ObjectStates State { set; get; }

        /// <summary>
        /// Returning Name means any string conversion of the object, such as a list item's display
        /// text, shows the member's name.
        /// </summary>
        public override string ToString()
        {
            return Name;
        }

        int UserRefID;

        public FamilyMember()
        {
            State = ObjectStates.New;
        }

        public FamilyMember(DataRow dr)
        {
            FamilyMemberID = (int)xNullFunctions.iNull(dr["FamilyMemberID"]);
            ContactID = (int)xNullFunctions.iNull(dr["ContactID"]);
            Name = xNullFunctions.sNull(dr["Name"]);
            DOB = (DateTime)xNullFunctions.dNull(dr["DOB"]);
            // DOBSet is optional in the source row and stays false when the column is absent.
            if (dr.Table.Columns.Contains("DOBSet"))
            {
                DOBSet = (bool)xNullFunctions.bNull(dr["DOBSet"]);
            }
            Notes = xNullFunctions.sNull(dr["Notes"]);

            State = ObjectStates.NoChange;
        }

        OleDbParameter[] LoadDBParameters()
        {
            // The output @NewID must remain the last parameter, since Save reads the generated key
            // from p[p.Length - 1].
            OleDbParameter[] p = new List<OleDbParameter>
            {
                BuildParam.BuildParam(OleDbType.Integer, FamilyMemberID, "@FamilyMemberID"),
                BuildParam.BuildParam(OleDbType.Integer, ContactID, "@ContactID"),
                BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Name), "@Name"),
                BuildParam.BuildParam(OleDbType.Date, DOB, "@DOB"),
                BuildParam.BuildParam(OleDbType.Boolean, DOBSet, "@DOBSet"),
                BuildParam.BuildParam(OleDbType.LongVarChar, xNullFunctions.sNull(Notes), "@Notes"),
                BuildParam.BuildParam(OleDbType.Integer, UserRefID, "@UserID"),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)   
            }.ToArray();

            return p;
        }

        public bool LoadPhoto(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";

            Data data = new Data(cp);
            UserRefID = cp.User.RefID;

            try
            {
                byte[] img = null;
                int id = FamilyMemberID;
                // Reads the Photo column of the FamilyMembers row with this FamilyMemberID into
                // img.
                if (!data.DownloadObject(ref img, "FamilyMembers", "FamilyMemberID", "Photo", ref id, ref eMsg))
                {
                    return false;
                }

                System.IO.MemoryStream ms = new System.IO.MemoryStream();
                ms.Write(img, 0, img.Length);
                ms.Position = 0;
                // A stored value of zero or one byte counts as no photo, which matches the empty
                // array Save uploads when Photo is null; Photo is then left as it was.
                if (img.Length > 1)
                {
                    using (Bitmap b = new Bitmap(ms))
                    {
                        // Copying into a new Bitmap detaches Photo from the memory stream, which a
                        // stream-based GDI+ bitmap needs kept open, so the stream can be closed
                        // below.
                        Photo = new Bitmap(b);
                    }
                }
                ms.Close();
                ms.Dispose();

                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        public bool Save(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data data = new Data(cp);
            UserRefID = cp.User.RefID;

            try
            {
                OleDbParameter[] p = LoadDBParameters();

                if (!data.ExecuteSP("SaveFamilyMember", ref p, ref eMsg))
                {
                    return false;
                }

                // Only a new record, with an ID of zero or less, takes the key produced by the
                // procedure.
                if (FamilyMemberID <= 0)
                {
                    FamilyMemberID = (int)xNullFunctions.iNull(p[p.Length - 1].Value);
                }

                //Photo
                byte[] img = null;
                System.IO.MemoryStream ms = new System.IO.MemoryStream();
                if (Photo != null)
                {
                    // A photo is re-encoded as JPEG before upload, whatever format it was loaded
                    // from.
                    using (Bitmap x = new Bitmap(Photo))
                    {
                        x.Save(ms, ImageFormat.Jpeg);
                    }
                    img = ms.ToArray();
                }
                else
                {
                    // Resizing a null array yields a zero-length array, so a member without a
                    // photo still uploads an empty value rather than skipping the upload.
                    Array.Resize(ref img, 0);
                }
                ms.Close();
                ms.Dispose();

                int id = FamilyMemberID;
                // The upload runs after the record save so a new member already has its key; if
                // the upload fails the method returns false even though the record step succeeded.
                if (!data.UploadObject(img, "FamilyMembers", "FamilyMemberID", "Photo", ref id, ref eMsg))
                {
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

        public bool Delete(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data data = new Data(cp);
            UserRefID = cp.User.RefID;

            try
            {
                // Passes the object type, this member's ID and the acting user to DeleteObject as
                // values written into the SQL text.
                string sql = "EXEC DeleteObject " + xNullFunctions.iNull(ObjectTypes.FamilyMember) + ", " + xNullFunctions.iNull(FamilyMemberID, 1) + ", " + xNullFunctions.iNull(UserRefID, 1); 
                if (!data.ExecuteSQL(sql, ref eMsg))
                {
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
    }
}
