/*
 * Input for a stop-payment request. Company and customer fields start empty, and the check, payee,
 * reason, account and credential fields start null.
 */
using System;

namespace Caliber.BankingIntegration.Models
{
    public class StopPaymentRequest
    {
        public string ManagementCode { get; set; } = string.Empty;
        public string ManagementCompanyName { get; set; } = string.Empty;
        public string CustomerId { get; set; } = string.Empty;
        public string CustomerName { get; set; } = string.Empty;
        public string CustomerReferenceId { get; set; }
        public string CheckNumber { get; set; }
        public string Payee { get; set; }
        /// <summary>
        /// CheckDate may stay null, while Amount is a non-nullable decimal that defaults to 0.
        /// </summary>
        public DateTime? CheckDate { get; set; }
        public decimal Amount { get; set; }
        public string Reason { get; set; }
        public string BankAccountNumber { get; set; }
        public string AssociationCode { get; set; }
        public string ClientId { get; set; }
        public string ClientSecret { get; set; }
    }
}
