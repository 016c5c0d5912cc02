/*
 * Persists a settings object to a per-type binary file under the user's roaming application-data
 * folder with DataContractSerializer. Both methods derive the file name from the settings object's
 * runtime type name and swallow every exception, so a missing, unreadable or unwritable file
 * leaves the settings unchanged or unsaved without any error reaching the caller.
 */
using System;
using System.IO;
using System.Runtime.Serialization;
using System.Windows.Forms;

namespace CommonClasses
{
    [Serializable()]
    public class FormSettings
    {
        /// <summary>
        /// Both methods rebuild this folder path if it has become empty.
        /// </summary>
        private string gUserItemsPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber");

        public void LoadFormSettings(ref object fSettings)
        {
            try
            {                
                string fHandler = fSettings.GetType().FullName;
                string localPath = "";

                if (string.IsNullOrEmpty(gUserItemsPath))
                {
                    gUserItemsPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber");
                }

                // Keeps the part before the last "+", which in a nested type's FullName is the
                // declaring type, then drops a fixed namespace prefix; e.g. "X.MainForm+Settings"
                // gives "X.MainForm". A name without "+" makes Substring throw, and the catch
                // absorbs it so nothing is loaded.
                fHandler = fHandler.Substring(0, fHandler.LastIndexOf("+")).Replace("Caliber.", "");

                if(gUserItemsPath.EndsWith("\\"))
                {
                    localPath = gUserItemsPath;
                }
                else
                {
                    localPath = gUserItemsPath + "\\" + fHandler + "_settings.bin";
                }

                if (File.Exists(localPath))
                {
                    using (FileStream fileStream = new FileStream(localPath, FileMode.Open))
                    {
                        DataContractSerializer serializer = new DataContractSerializer(fSettings.GetType());

                        // The caller's reference is replaced with a new deserialized instance; the
                        // object passed in is not modified.
                        fSettings = serializer.ReadObject(fileStream);
                    }
                }
            }
            catch (Exception) 
            {}
        }

        public void SaveFormSettings(ref object fSettings)
        {
            try
            {
                FileStream fileStream;
                DataContractSerializer serializer;
                string fHandler = fSettings.GetType().FullName;
                
                // Uses the same name derivation as LoadFormSettings, including the throw for a
                // type name without "+".
                fHandler = fHandler.Substring(0, fHandler.LastIndexOf("+")).Replace("Caliber.", "");
                
                if (string.IsNullOrEmpty(gUserItemsPath))
                {
                    gUserItemsPath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber");
                }

                // FileMode.Create overwrites any existing settings file.
                fileStream = new FileStream(gUserItemsPath.EndsWith("\\") ? gUserItemsPath : gUserItemsPath + "\\\\" + fHandler + "_settings.bin", FileMode.Create);
                try
                {
                    serializer = new DataContractSerializer(fSettings.GetType());

                    serializer.WriteObject(fileStream, fSettings);
                    
                    fileStream.Flush();
                    fileStream.Close();
                }
                finally
                {
                    fileStream.Dispose();
                }
                fileStream = null;
            }
            catch (Exception) 
            {}
        }
    }
}
