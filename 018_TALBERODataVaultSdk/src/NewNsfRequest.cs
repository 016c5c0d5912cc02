/*
 * Request body for an NSF request: the NsfID, a reason, funding details and a reference ID, all as
 * strings.
 */
namespace TALBERO.DataVault.Sdk {
    public class NewNsfRequest:ResourceType {
        public string NsfID { get; set; }
        public string NsfRequestReason { get; set; }
        public string FundingDetails { get; set; }
        public string ReferenceID { get; set; }
    }
}
