/*
 * Moves one pet record between a DataRow, its in-memory fields and the database. The DataRow
 * constructor leaves Photo empty, and LoadPhoto fetches the image separately. Save runs the
 * SavePet stored procedure and takes a generated ID for new pets. It then uploads the photo under
 * that ID, so the upload depends on the save finishing first. Delete calls DeleteObject by object
 * type and ID, and each database method reports failure through a false return and eMsg.
 */
using CaliberData;
using AlmeVo;
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Linq;
using static AlmeVo.BuildParam;
using static AlmeVo.Enums;
using static AlmeVo.xNullFunctions;

namespace CommonClasses
{
    public class Pet
    {
        private int UserRefID;

        public int PetID { get; set; }        // Primary Key
        public int ContactID { get; set; }
        public string Name { get; set; }
        public string Type { get; set; }
        public string Breed { get; set; }
        public string Size { get; set; }
        public string LicenseNumber { get; set; }
        public string Notes { get; set; }
        public Bitmap Photo { get; set; }

        public ObjectStates State { get; set; }

        public override string ToString()
        {
            return Name;
        }

        public Pet()
        {
            State = ObjectStates.New;
        }

        public Pet(DataRow dr)
        {
            PetID = (int)iNull(dr["PetID"]);
            ContactID = (int)iNull(dr["ContactID"]);
            Name = sNull(dr["Name"]);
            Type = sNull(dr["Type"]);
            Breed = sNull(dr["Breed"]);
            Size = sNull(dr["Size"]);
            LicenseNumber = sNull(dr["LicenseNumber"]);
            Notes = sNull(dr["Notes"]);

            // State
            State = ObjectStates.NoChange;
        }

        private OleDbParameter[] LoadDBParameters()
        {
            OleDbParameter[] dbParam;

            List<OleDbParameter> dbParamList = new List<OleDbParameter> {
                BuildParam(OleDbType.Integer, PetID, "@PetID", ParameterDirection.Input),
                BuildParam(OleDbType.Integer, ContactID, "@ContactID", ParameterDirection.Input),
                BuildParam(OleDbType.VarChar, sNull(Name), "@Name", ParameterDirection.Input, 50),
                BuildParam(OleDbType.VarChar, sNull(Type), "@Type", ParameterDirection.Input, 50),
                BuildParam(OleDbType.VarChar, sNull(Breed), "@Breed", ParameterDirection.Input, 50),
                BuildParam(OleDbType.VarChar, sNull(Size), "@Size", ParameterDirection.Input, 50),
                BuildParam(OleDbType.VarChar, sNull(LicenseNumber), "@LicenseNumber", ParameterDirection.Input, 50),
                BuildParam(OleDbType.LongVarChar, sNull(Notes), "@Notes", ParameterDirection.Input),
                BuildParam(OleDbType.Integer, UserRefID, "@EmployeeID", ParameterDirection.Input),
                BuildParam(OleDbType.Boolean, State == ObjectStates.Deleted, "@IsDeleted", ParameterDirection.Input),
                BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
            };

            dbParam = dbParamList.ToArray();

            return dbParam;
        }

        public bool LoadPhoto(ConnectionParameters cp, ref string eMsg)
        {
            eMsg = "";
            Data d = new Data(cp);

            UserRefID = cp.User.RefID;

            try
            {
                byte[] b = new byte[] { };

                int intPhotoID = PetID;

                // DownloadObject fills b from the Photo column of the Pets row matching PetID; on
                // failure its eMsg is passed straight back.
                if (!d.DownloadObject(ref b, "Pets", "PetID", "Photo", ref intPhotoID, ref eMsg))
                    return false;

                // Convert byte array to bitmap
                System.IO.MemoryStream ms = new System.IO.MemoryStream();
                ms.Write(b, 0, b.Length);
                ms.Position = 0;

                // An array of 0 or 1 bytes leaves Photo unchanged and still returns true. The
                // decoded image is copied into a new Bitmap because a GDI+ bitmap built from a
                // stream needs that stream kept open, and this one is closed below.
                if (b.Length > 1)
                    using (Bitmap loaded = new Bitmap(ms))
                        Photo = new Bitmap(loaded);

                // Close down memory stream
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
            Data d = new Data(cp);

            UserRefID = cp.User.RefID;

            try
            {
                OleDbParameter[] p = LoadDBParameters();

                // A PetID of 0 or less marks an unsaved pet, which takes the @NewID output here,
                // so the photo upload below is keyed on the real ID.
                if (!d.ExecuteSP("SavePet", ref p, ref eMsg))
                    return false;

                // NewID
                if (PetID <= 0)
                    PetID = (int)iNull(p[p.Length - 1].Value);

                // Photo
                byte[] b = new byte[] { };

                System.IO.MemoryStream ms = new System.IO.MemoryStream();
                // With no Photo an empty array is uploaded, so UploadObject runs for every saved
                // pet.
                if (Photo != null)
                {
                    using (Bitmap bm = new Bitmap(Photo))
                        bm.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg);

                    b = ms.ToArray();
                }
                else
                {
                    Array.Resize(ref b, 0);
                }

                ms.Close();
                ms.Dispose();

                int intPhotoID = PetID;

                // A failed upload makes Save return false even though the SavePet call has already
                // succeeded.
                if (!d.UploadObject(b, "Pets", "PetID", "Photo", ref intPhotoID, ref eMsg))
                    return false;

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
            Data cd = new Data(cp);

            UserRefID = cp.User.RefID;

            try
            {
                // Pet
                string strSql = "EXEC DeleteObject " + iNull(ObjectTypes.Pet) + ", " + iNull(PetID) + ", " +
                    iNull(UserRefID);

                // The command text carries three integers in order: the Pet object type, PetID and
                // UserRefID.
                return cd.ExecuteSQL(strSql, ref eMsg);
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }
    }
}
