/*
 * Input for a statement request. Name, customer and statement-type fields start as empty strings,
 * while account, statement id, codes and client credentials stay null until set.
 */
namespace Caliber.BankingIntegration.Models
{
    public class BankStatementRequest
    {
        public string ManagementCompanyName { get; set; } = string.Empty;
        public string CustomerId { get; set; } = string.Empty;
        public string CustomerName { get; set; } = string.Empty;
        public string BankAccountNumber { get; set; }
        public string StatementType { get; set; } = string.Empty;
        public string StatementId { get; set; }
        public string ManagementCode { get; set; }
        public string RoutingNumber { get; set; }
        public string AssociationCode { get; set; }
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
    }
}
