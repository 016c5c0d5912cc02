/*
 * Adds a typed list of returned records to a resource result and writes that list to a file. Save
 * picks CSV, tab-separated or XML output and hands the formatting to Utils. It reports errors
 * raised during the write through its return value and the SDK log, not by throwing.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Xml.Serialization;

namespace TALBERO.DataVault.Sdk {
    public enum OutputFileType {
        CSV,
        Tab,
        XML
    }

    //ResourceListResult<TResourceType>
    public class ResourceListResult<TResourceType> : ResourceResult<TResourceType>
        where TResourceType : ResourceType
    {

        //Data<List<TResourceType>>
        public List<TResourceType> Data { get; set; }

        public bool HasData { get; set; }

        /// <summary>
        /// Returns true once WriteAllText finishes. Utils formatting logs its own errors and
        /// returns empty text, so a formatting failure can still write an empty file and return
        /// true.
        /// </summary>
        public bool Save(string fileName, OutputFileType fileType)
        {
            bool success = false;

            try
            {

                switch (fileType)
                {
                    case OutputFileType.CSV:
                        System.IO.File.WriteAllText(fileName, Utils.ListToTextFile(Data, true, TextFileType.CSV));
                        break;
                    case OutputFileType.Tab:
                        System.IO.File.WriteAllText(fileName, Utils.ListToTextFile(Data, true, TextFileType.Tab));
                        break;
                    case OutputFileType.XML:
                        // ToList hands the serializer a List<TResourceType> that matches the type
                        // argument; a null Data throws here and is caught below.
                        System.IO.File.WriteAllText(fileName, Utils.ConvertObjectToXML<List<TResourceType>>(Data.ToList()));
                        break;
                }

                success = true;
            }
            catch (Exception ex)
            {
                Utils.LogText("EXCEPTION: ResourceListResult-Save: " + ex.Message);
            }

            return success;
        }

    }
}
