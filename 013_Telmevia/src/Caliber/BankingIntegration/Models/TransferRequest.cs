namespace Caliber.BankingIntegration.Models
{
    /// <summary>
    /// Transfer between two bank accounts, with the per-customer bank parameters BisClient sends.
    /// </summary>
    public class TransferRequest
    {
        public string CustomerReferenceId { get; set; }
        public string AccountFrom { get; set; }
        public string AccountTo { get; set; }
        public string AccountToType { get; set; }
        public decimal Amount { get; set; }
        public string DescriptionFrom { get; set; }
        public string DescriptionTo { get; set; }
        public string RoutingNumberFrom { get; set; }
        public string RoutingNumberTo { get; set; }
        public string ShortName { get; set; } = string.Empty;
        public string AssociationCode { get; set; }
        public string ManagementCode { get; set; }
        public string ManagementCompanyName { get; set; } = string.Empty;
        public string CustomerId { get; set; } = string.Empty;
        public string CustomerName { get; set; } = string.Empty;
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
    }
}
