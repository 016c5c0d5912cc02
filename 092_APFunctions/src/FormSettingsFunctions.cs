/*
 * Persists settings objects as DataContract XML, one file per settings type, in a Caliber folder
 * under the user's roaming application data. Both methods derive the same file name from the
 * object's runtime type, so a save and a later load of that type use the same file. Every
 * exception is swallowed, leaving the caller's object as it was.
 */
using System;
using System.IO;
using Abstracts;
using System.Linq;
using System.Runtime.Serialization;
using APData;

namespace APFunctions
{
    public static class FormSettingsFunctions
    {
        static string _UserSettingsPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + @"\Caliber\";
        public static void LoadFormSettings(ref Object fSettings)
        {
            try
            {
                string Filename = fSettings.GetType().FullName;
                string FilenameAndPath = "";
                if (Filename.Trim().ToLower().Contains("caliber."))
                {
                    // For a nested type such as Caliber.Forms.Main+Settings this keeps Forms.Main,
                    // giving Forms.Main_settings.bin; a matching name without "+" throws here and
                    // nothing is read.
                    Filename = Filename.Substring(0, Filename.LastIndexOf("+")).Replace("Caliber.", "");
                }
                FilenameAndPath = _UserSettingsPath + Filename + "_settings.bin";
                // When no file exists, fSettings keeps the defaults the caller passed in.
                if (System.IO.File.Exists(FilenameAndPath))
                {
                    using (FileStream FileStreamToUse = new FileStream(_UserSettingsPath + Filename + "_settings.bin", FileMode.Open))
                    {
                        DataContractSerializer LocalSerializer = new DataContractSerializer(fSettings.GetType());

                        // ref lets the deserialized instance replace the caller's object.
                        fSettings = LocalSerializer.ReadObject(FileStreamToUse);
                    }
                }
            }
            catch
            {

            }
        }

        public static void SaveFormSettings(ref Object fSettings)
        {
            try
            {
                string Filename = fSettings.GetType().FullName;
                if (Filename.Trim().ToLower().Contains("caliber."))
                {
                    Filename = Filename.Substring(0, Filename.LastIndexOf("+")).Replace("Caliber.", "");
                }
                // The settings are serialized before the file is opened, so a failure here leaves
                // the saved file as it was.
                DataContractSerializer LocalSerializer = new DataContractSerializer(fSettings.GetType());
                MemoryStream SerializedSettings = new MemoryStream();
                LocalSerializer.WriteObject(SerializedSettings, fSettings);
                // FileMode.Create truncates any earlier file before the buffered bytes are
                // written.
                using (FileStream FileStreamToUse = new FileStream(_UserSettingsPath + Filename + "_settings.bin", FileMode.Create))
                {
                    SerializedSettings.WriteTo(FileStreamToUse);
                }
            }
            catch
            {

            }
        }

    }
}
