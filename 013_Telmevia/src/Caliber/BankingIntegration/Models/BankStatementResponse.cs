/*
 * Statement entry read from JSON id, filename and statementDate fields; Type has no JsonProperty
 * attribute and starts as "Statement".
 */
using Newtonsoft.Json;
using System;

namespace Caliber.BankingIntegration.Models
{
    public class BankStatementResponse
    {
        public string Type { get; set; } = "Statement";
        [JsonProperty("id")]
        public string BankStatementId { get; set; }

        [JsonProperty("filename")]
        public string FileName { get; set; }

        /// <summary>
        /// Nullable, so an absent or null date leaves this null.
        /// </summary>
        [JsonProperty("statementDate")]
        public DateTime? StatementDate { get; set; }
    }
}
