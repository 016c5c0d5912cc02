namespace Caliber.BankingIntegration.Models
{
    /// <summary>
    /// Image request for a received (AR) payment. Date is a string and is passed on without parsing.
    /// </summary>
    public class PaymentImagesRequest
    {
        public string CheckNumber { get; set; }
        public string BankAccountNumber { get; set; }
        public string HomeOwnerId { get; set; }
        public string Date { get; set; }
        public string ShortName { get; set; } = string.Empty;
        public string CompanyName { get; set; } = string.Empty;
        public string AssociationCode { get; set; }
        public string ManagementCode { get; set; }
        public string RoutingNumber { get; set; }
        public string ManagementCompanyName { get; set; } = string.Empty;
        public string CustomerId { get; set; } = string.Empty;
        public string CustomerName { get; set; } = string.Empty;
    }
}
