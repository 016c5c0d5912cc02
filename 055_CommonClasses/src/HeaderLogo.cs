/*
 * Manages a client header logo stored as an image blob in the database and can export it as an
 * image file to a local reports folder. Both constructors capture the connection parameters and
 * current user; the DataRow constructor also downloads the blob at once through LoadFile, which
 * leaves Logo null on any failure. SaveFile writes the row through SaveClientHeaderLogo and then
 * uploads Logo under the resulting LogoID. DownloadFileToTempFolder loads the blob if needed,
 * picks a usable file name, decodes the bytes and saves them in a format chosen by extension,
 * recording the path in FilePath.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using CaliberData;
using AlmeVo;
using System.Data.OleDb;
using static AlmeVo.Enums;
using System.Xml.Serialization;
using StaticObjects.Classes;
using Enums = AlmeVo.Enums;

namespace CommonClasses
{
    public class HeaderLogo
    {
        int UserRefID;

        public int LogoID { set; get; }
        public int ClientID { set; get; }
        public Enums.ObjectTypes RefType { set; get; } 
        public string FileName { set; get; }
        public byte[] Logo { set; get; }
        public bool ShowOnReports { set; get; }
        public bool ShowOnStatements { set; get; }
        public bool IsDeleted { set; get; }
        public string FolderPath { get { return mFolderPath; } }
        public string FilePath { get { return mFilePath; } }
        /// <summary>
        /// False for a null or zero-length Logo, which is what LoadFile leaves after a failed
        /// download.
        /// </summary>
        public bool HasBitmap
        {
            get
            {
                if (Logo == null)
                {
                    return false;
                }

                if(Logo.Length == 0)
                {
                    return false;
                }

                return true;
            }
        }
        /// <summary>
        /// Each read decodes Logo into a new Bitmap, so every instance belongs to the caller; the
        /// memory stream is left open because the Bitmap keeps reading from it.
        /// </summary>
        public Bitmap BMap
        {
            get
            {
                if (HasBitmap)
                {
                    System.IO.MemoryStream ms = new System.IO.MemoryStream();
                    ms.Write(Logo, 0, Logo.Length);
                    ms.Position = 0;
                    
                    return new Bitmap(ms);
                }

                return null;
            }
        }
        /// <summary>
        /// Computed once when the object is created, from the shared unified settings path plus a
        /// Reports subfolder.
        /// </summary>
        private string mFolderPath = string.Concat(UnifiedUserSettingsPath.gUnifiedUserSettingsPath, "Reports\\");
        /// <summary>
        /// Set only when DownloadFileToTempFolder has written a file; otherwise it stays null.
        /// </summary>
        private string mFilePath;

        private ConnectionParameters cp;

        public HeaderLogo(ConnectionParameters _cp)
        {
            cp = _cp;            
            UserRefID = cp.User.RefID;
        }

        public HeaderLogo(ConnectionParameters _cp, DataRow dr)
        {
            cp = _cp;
            UserRefID = cp.User.RefID;
            LogoID = (int)xNullFunctions.iNull(dr["LogoID"]);
            ClientID = (int)xNullFunctions.iNull(dr["ClientID"]);
            RefType = (Enums.ObjectTypes)xNullFunctions.iNull(dr["RefType"]);
            FileName = xNullFunctions.sNull(dr["FileName"]);
            ShowOnReports = (bool)xNullFunctions.bNull(dr["ShowOnReports"]);
            ShowOnStatements = (bool)xNullFunctions.bNull(dr["ShowOnStatements"]);

            // Every logo built from a row performs a blocking database download here.
            LoadFile();
        }

        private void LoadFile()
        {
            Data data = new Data(cp);
            string eMsg = "";
            // Both callers run this only while Logo is null, so fileBytes starts null and is
            // filled by DownloadObject.
            byte[] fileBytes = Logo;
            int logoId = LogoID;

            try
            {
                if (!data.DownloadObject(ref fileBytes, "ClientHeaderLogos", "LogoID", "Logo", ref logoId, ref eMsg))
                {
                    // A failed download and an exception both leave Logo null, so HasBitmap then
                    // reports false and the error text is discarded.
                    Logo = null;
                }
                else
                {
                    Logo = fileBytes;
                }
            }
            catch (Exception)
            {
                Logo = null;
            }
        }

        OleDbParameter[] LoadDBParameters()
        {            
            // Only the file-name part of FileName is stored, as VarChar of size 200; @NewID must
            // stay last because SaveFile reads it from p[p.Length - 1].
            OleDbParameter[] p = new List<OleDbParameter>
            {
                BuildParam.BuildParam(OleDbType.Integer, LogoID, "@LogoID"),
                BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID"),
                BuildParam.BuildParam(OleDbType.Integer, (int)RefType, "@RefType"),
                BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(Path.GetFileName(FileName), 0), "@FileName", ParameterDirection.Input, 200),
                BuildParam.BuildParam(OleDbType.Boolean, ShowOnReports, "@ShowOnReports"),
                BuildParam.BuildParam(OleDbType.Boolean, ShowOnStatements, "@ShowOnStatements"),
                BuildParam.BuildParam(OleDbType.Boolean, IsDeleted, "@IsDeleted"),
                BuildParam.BuildParam(OleDbType.Integer, UserRefID, "@UserID"),
                BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)  
            }.ToArray();

            return p;
        }

        public bool SaveFile(ref string eMsg)
        {
            eMsg = "";
            Data data = new Data(cp);

            try
            {
                OleDbParameter[] p = LoadDBParameters();
                if (!data.ExecuteSP("SaveClientHeaderLogo", ref p, ref eMsg))
                {
                    return false;
                }

                // Only an ID of exactly 0 is treated as new and takes the generated key.
                if (LogoID == 0)
                {
                    LogoID = (int)xNullFunctions.iNull(p[p.Length - 1].Value);
                }

                int id = LogoID;
                // The blob upload follows the row save so a new logo already has its key.
                return (data.UploadObject(Logo, "ClientHeaderLogos", "LogoID", "Logo", ref id, ref eMsg));
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        public bool DownloadFileToTempFolder(ref string eMsg)
        {
            try
            {
                if (Logo == null)
                {
                    LoadFile();
                }
                // Having nothing to write counts as success, and FilePath keeps its previous
                // value.
                if (Logo == null || Logo.Length == 0)
                {
                    return true;
                }

                if (!Directory.Exists(mFolderPath))
                {
                    Directory.CreateDirectory(mFolderPath);
                }

                string fileName = mFolderPath + FileName;
                if (File.Exists(fileName))
                {
                    try
                    {
                        // Deleting first clears an earlier copy; if the file is locked, the catch
                        // looks for a numbered alternative name instead.
                        File.Delete(fileName);
                    }
                    catch (Exception)
                    {
                        try
                        {
                            int i = 0;
                            string baseFileName = Path.GetFileNameWithoutExtension(fileName);
                            string extension = Path.GetExtension(fileName);
                            string directory = Path.GetDirectoryName(fileName);
                            string changedFilename = fileName;

                            // Tries name(1), name(2) and so on; e.g. with logo.png locked,
                            // logo(1).png present and logo(2).png free, fileName becomes
                            // logo(2).png. If logo(1) through logo(10) all exist, i reaches 11 and
                            // the method fails.
                            while (File.Exists(changedFilename) && i < 11)
                            {
                                i++;

                                string tempFileName = string.Format("{0}({1})", baseFileName, i);
                                changedFilename = Path.Combine(directory, tempFileName + extension);
                            }

                            if (i < 11)
                            {
                                fileName = changedFilename;
                            }
                            else
                            {
                                eMsg = "Error saving Header Logo to local temp directory. Last attempted path: " + changedFilename;
                                return false;
                            }
                        }
                        catch (Exception)
                        {
                            eMsg = "Error removing old version of the Logo. Please attempt manual deletion at: " + fileName;
                            return false;
                        }
                    }
                }

                System.IO.MemoryStream ms = new System.IO.MemoryStream(Logo);
                ms.Write(Logo, 0, Logo.Length - 1);
                ms.Position = 0;

                // Decoding and copying into a fresh Bitmap detaches the image from the memory
                // stream, which is closed before saving.
                System.Drawing.Image decoded = System.Drawing.Image.FromStream(ms);
                Bitmap orig = new Bitmap(decoded);
                decoded.Dispose();
                ImageFormat imgType = ImageFormat.Jpeg;
                // The extension check is case-sensitive, so only lowercase ".gif" and ".bmp"
                // change the format; every other extension, including ".png", is written as JPEG.
                if (Path.GetExtension(fileName) == ".gif")
                {
                    imgType = ImageFormat.Gif;
                }
                else if (Path.GetExtension(fileName) == ".bmp")
                {
                    imgType = ImageFormat.Bmp;
                }
                ms.Flush();
                ms.Close();
                ms.Dispose();

                Bitmap img = new Bitmap(orig);
                orig.Dispose();
                img.Save(fileName, imgType);
                img.Dispose();
                // Recorded only after the file is written, so FilePath names a file that was
                // saved.
                mFilePath = fileName;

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
