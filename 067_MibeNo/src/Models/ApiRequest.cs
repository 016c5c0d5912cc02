using Newtonsoft.Json;
using System;

namespace MibeNo.Models
{
    /// <summary>
    /// The JsonProperty names also serve as query-string keys in HttpHelper.BuildQueryString, so
    /// renaming them changes the request the bank receives.
    /// </summary>
    public class ApCheckApiRequest : ApiRequest
    {
        /// <summary>
        /// Gets/sets bank account id.
        /// </summary>
        [JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        /// <summary>
        /// Gets/sets check posting date.
        /// </summary>
        [JsonProperty("date")]
        public DateTime PostingDate { get; set; }

        /// <summary>
        /// Gets/sets check number.
        /// </summary>
        [JsonProperty("checkNumber")]
        public string CheckNumber { get; set; }
    }

    public class ApiRequest
    {
        /// <summary>
        /// Gets/sets PMC folder id.
        /// </summary>
        [JsonProperty("pmcCouponId")]
        public string PmcCouponId { get; set; }

        /// <summary>
        /// Gets/sets HOA folder id.
        /// </summary>
        [JsonProperty("hoaCouponId")]
        public string HoaCouponId { get; set; }
    }
}
