namespace TALBERO.DataVault.Sdk {
    /// <summary>
    /// Service request sent to the add action. RequestForm carries a serialized form (see
    /// Utils.ConvertFormToXML).
    /// </summary>
    public class NewServiceRequest : ResourceType {
        public string RequestType { get; set; }
        public string ReferenceID { get; set; }
        public string RequestForm { get; set; }
        public string RequestSubject { get; set; }
        public string RequestNote { get; set; }
        public string ContactName { get; set; }
        public string ContactEmail { get; set; }
        public string ContactPhone { get; set; }
    }
}
