/*
 * Holds the lockbox import settings for a job config: account number and posting date options,
 * whether payment applications run, a description, and template and bank ids.
 */
using Newtonsoft.Json;

namespace Caliber.TaskAgent.Models
{
    public class LockboxConfig
    {
        public bool UsePriorAccountNumbers { get; set; }
        public bool UseTodayAsPostingDate { get; set; }
        public bool RunPaymentApplications { get; set; }
        public string Description { get; set; }
        public int? FileTemplateId { get; set; }
        public int BankId { get; set; }
        /// <summary>
        /// Bound to the JSON name CustomerBankId; the property is not nullable, so a missing value
        /// leaves 0.
        /// </summary>
        [JsonProperty(PropertyName = "CustomerBankId")]
        public int TelmeviaBankId { get; set; }
        public int LockboxConfigId { get; set; }
        public int JobConfigId { get; set; }
    }
}
