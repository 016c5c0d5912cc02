/*
 * A positive pay file as a file name and its data string, plus a reference ID.
 */
namespace TALBERO.DataVault.Sdk {
    public class PositivePayFile : ResourceType {
        public string FileName { get; set; }
        public string FileData { get; set; }
        public string ReferenceID { get; set; }
    }
}
