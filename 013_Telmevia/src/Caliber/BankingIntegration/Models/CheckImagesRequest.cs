/*
 * Input for a check image lookup. Short name, company and customer fields start empty; codes,
 * account, check, transaction, date and credentials start null.
 */
namespace Caliber.BankingIntegration.Models
{
    public class CheckImagesRequest
    {
        public string ShortName { get; set; } = string.Empty;
        public string ManagementCompanyName { get; set; } = string.Empty;
        public string CustomerId { get; set; } = string.Empty;
        public string CustomerName { get; set; } = string.Empty;
        public string AssociationCode { get; set; }
        public string CheckNumber { get; set; }
        public string ManagementCode { get; set; }
        public string RoutingNumber { get; set; }
        public string BankAccountNumber { get; set; }
        public string TransactionId { get; set; }
        /// <summary>
        /// Date is a plain string, so its format is whatever the caller sets.
        /// </summary>
        public string Date { get; set; }
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
    }
}
