/*
 * Holds an account balance read by Json.NET. Only AvailableBalance is required, LedgerBalance is 0
 * when absent, and BalanceDateTime stays null.
 */
using Caliber.BankingIntegration.Converters;
using Newtonsoft.Json;
using System;

namespace Caliber.BankingIntegration.Models
{
    public class Balance
    {
        /// <summary>
        /// Deserialization fails if AvailableBalance is missing.
        /// </summary>
        [JsonProperty(Required = Required.Always)]
        public decimal AvailableBalance { get; set; }

        public decimal LedgerBalance { get; set; }
        public DateTime? BalanceDateTime { get; set; }
    }
}
