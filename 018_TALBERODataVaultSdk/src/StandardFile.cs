/*
 * A generic file upload: file name, data string, service name, and a reference ID with its
 * reference type.
 */
namespace TALBERO.DataVault.Sdk {
    public class StandardFile : ResourceType {
        public string FileName { get; set; }
        public string FileData { get; set; }
        public string FileService { get; set; }
        public string ReferenceID { get; set; }
        public string ReferenceType { get; set; }
    }
}
