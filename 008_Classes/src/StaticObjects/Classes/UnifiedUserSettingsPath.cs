/*
 * Resolves a per-user base folder on every read of gUnifiedUserSettingsPath and returns it joined
 * with Caliber plus a trailing separator. The base is the folder picked earlier, or else
 * ApplicationData. If the base is empty or contains the running assembly's folder, the user is
 * warned and asked to pick another, and mSelectedPath keeps that pick for later reads. When the
 * base exists, any missing Caliber subfolders are created. gDisablePathHelp skips the prompt and
 * folder creation, and gUserSetPath reports whether the prompt branch ran.
 */
using System.Reflection;
using System.IO;
using System.Windows.Forms;
using System;
using System.Security.Cryptography;
using System.Security;
using EventFactory;


namespace StaticObjects.Classes
{
    public class UnifiedUserSettingsPath
    {
        static void Main()
        {

        }

        /// <summary>
        /// Set true once the prompt branch runs; nothing in this class sets it back to false.
        /// </summary>
        private static bool mUserSetPath = false;
        public static bool gUserSetPath
        {
            get
            {
                return mUserSetPath;
            }
        }

        /// <summary>
        /// When true, the getter returns the combined path straight away, with no prompt, no
        /// logging and no folder creation.
        /// </summary>
        private static bool mDisable = false;
        public  static bool gDisablePathHelp
        {
            get
            {
                return mDisable;
            }
            set
            {
                mDisable = value;
            }
        }
        /// <summary>
        /// Holds the folder picked in the browser dialog, and empty means none yet. It outlives
        /// each read, so later reads start from it instead of ApplicationData.
        /// </summary>
        private static string mSelectedPath = "";

        public static string gUnifiedUserSettingsPath
        {
            get
            {
                
               try
               {

                    
                        string sPath = "";


                        // A previous pick wins over ApplicationData, so once the user has chosen a
                        // folder, the roaming folder is not consulted again.
                        if (mSelectedPath != "")
                        {
                            sPath = mSelectedPath;
                        }
                        else
                        {
                            sPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData);
                        }                      

                        // This is checked before the validation below, so even an empty or
                        // assembly-local base is returned as is, and an empty base gives the
                        // relative path Caliber\.
                        if (mDisable)
                        {
                            return Path.Combine(sPath, "Caliber") + Path.DirectorySeparatorChar;
                        }                        

                        if (sPath != null)
                        {
                            // An empty base means the ApplicationData lookup found nothing. The
                            // second test is a plain substring match against the executable's
                            // folder, so case and spelling must agree exactly.
                            if (sPath == "" || sPath.Contains(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location)))
                            {
                                // Only a non-empty path is logged, and the logged value comes from
                                // a fresh ApplicationData lookup, which is not sPath when an
                                // earlier pick is in use.
                                if (sPath != "")
                                {
                                    EventFactory.Factory.RaiseInsertPathErrorLog("Returned Path for Environment.SpecialFolder.ApplicationData: " + System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData).ToString());
                                }
                                mUserSetPath = true;
                                MessageBox.Show("Caliber is unable to access a roaming profile. You will now be prompted to provide an alternate folder.", "Caliber", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                                using (FolderBrowserDialog folderBrowserDialog1 = new FolderBrowserDialog())
                                {

                                folderBrowserDialog1.Description = "Select a folder:";
                                folderBrowserDialog1.SelectedPath = @"C:\";
                                folderBrowserDialog1.ShowNewFolderButton = true;

                                if (mSelectedPath != "")
                                {
                                    folderBrowserDialog1.SelectedPath = mSelectedPath;
                                }
                                // On Cancel, sPath keeps the rejected value and mSelectedPath is
                                // unchanged, so the next read runs the same check and may prompt
                                // again.
                                if (folderBrowserDialog1.ShowDialog() == DialogResult.OK)
                                {
                                    sPath = folderBrowserDialog1.SelectedPath;
                                    mSelectedPath = folderBrowserDialog1.SelectedPath;
                                }
                                }
                            }
                                // Folders are created only when the base exists; otherwise the
                                // path is still returned, pointing at folders that may be missing.
                                if (System.IO.Directory.Exists(sPath))
                            {
                                // Each subfolder is created only if absent, and
                                // Directory.CreateDirectory also makes missing parents, so Caliber
                                // itself and Templates would appear even without their own steps.
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\PicRecs\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\PicRecs\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\temp\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\temp\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\Documents\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\Documents\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\Templates\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\Templates\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\Templates\\Archives\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\Templates\\Archives\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\Reports\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\Reports\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\TempPDF\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\TempPDF\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\Plats\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\Plats\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\tempLabels\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\tempLabels\\");
                                }
                                if (!System.IO.Directory.Exists(sPath + "\\Caliber\\Statements\\"))
                                {
                                    System.IO.Directory.CreateDirectory(sPath + "\\Caliber\\Statements\\");
                                }
                            }


                            // For example, a base of D:\Data gives D:\Data\Caliber\ with a
                            // trailing separator, so callers can append file names directly.
                            return Path.Combine(sPath, "Caliber") + Path.DirectorySeparatorChar;
                        }
                     
                }
               catch(Exception ex)
               {
                    // Any failure, whether from the dialog, the assembly lookup or a directory
                    // call, is logged and yields an empty string instead of propagating.
                    EventFactory.Factory.RaiseInsertPathErrorLog(ex.ToString());
                    return "";
               }                

                // This is reached only when sPath is null, and it also returns an empty string.
                return "";
            }

        }



    }
}
