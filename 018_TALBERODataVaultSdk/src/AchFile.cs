/*
 * Holds one ACH file as a file name and its data string, with its service, company ID and
 * reference ID.
 */
namespace TALBERO.DataVault.Sdk {
    public class AchFile : ResourceType {
        public string FileName { get; set; }
        public string FileData { get; set; }
        public string FileService { get; set; }
        public string CompanyID { get; set; }
        public string ReferenceID { get; set; }
    }
}
