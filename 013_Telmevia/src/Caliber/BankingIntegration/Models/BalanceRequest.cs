namespace Caliber.BankingIntegration.Models
{
    /// <summary>
    /// Balance lookup for one bank account, with the per-customer bank parameters BisClient sends.
    /// </summary>
    public class BalanceRequest
    {
        public string AccountNumber { get; set; }
        public string AccountType { get; set; }
        public string ShortName { get; set; } = string.Empty;
        public string AssociationCode { get; set; }
        public string ManagementCode { get; set; }
        public string RoutingNumber { get; set; }
        public string ManagementCompanyName { get; set; } = string.Empty;
        public string CustomerId { get; set; } = string.Empty;
        public string CustomerName { get; set; } = string.Empty;
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
    }
}
