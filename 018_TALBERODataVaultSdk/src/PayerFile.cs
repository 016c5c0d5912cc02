/*
 * A payer file as a file name and its data string, with a company ID and a reference ID.
 */
namespace TALBERO.DataVault.Sdk {
    public class PayerFile : ResourceType {
        public string FileName { get; set; }
        public string FileData { get; set; }
        public string CompanyID { get; set; }
        public string ReferenceID { get; set; }
    }
}
