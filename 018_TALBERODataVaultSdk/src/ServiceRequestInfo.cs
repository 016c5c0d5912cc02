/*
 * One entry of a ServiceRequest: an ID, a short numeric code, that code's name and a string value.
 */
namespace TALBERO.DataVault.Sdk {
    public class ServiceRequestInfo {

        public long FileInfoID { get; set; }
        public short FileInfoCode { get; set; }
        public string FileInfoCodeName { get; set; }
        public string FileInfoValue { get; set; }

    }
}
