/*
 * Daily reconciliation request with the same filters as GetBalanceAllRequest, plus client_id and
 * client_secret properties under those JSON names; it does not derive from ApiRequest.
 */
using System;
using Newtonsoft;

namespace LanbeDex.Models
{
    public class GetDailyReconRequest 
    {
        [Newtonsoft.Json.JsonProperty("client_id")]
        public string Client_id { get; set; }
        [Newtonsoft.Json.JsonProperty("client_secret")]
        public string Client_secret { get; set; }

        [Newtonsoft.Json.JsonProperty("pmcCouponId")]
        public string PmcCouponId { get; set; }

        [Newtonsoft.Json.JsonProperty("hoaCouponId")]
        public string HoaCouponId { get; set; }

        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        /// <summary>
        /// DateTime is non-nullable, so an unset value is DateTime.MinValue, and HttpHelper leaves
        /// that out of both the query string and the JSON.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("fromDate")]
        public DateTime FromDate { get; set; }

        [Newtonsoft.Json.JsonProperty("toDate")]
        public DateTime ToDate { get; set; }

        /// <summary>
        /// String filters are left out of the query string or the JSON only when they are null; an
        /// empty string is still written.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("date")]
        public string Date { get; set; }

        [Newtonsoft.Json.JsonProperty("checkNumber")]
        public string CheckNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("tranNumber")]
        public string TranNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("accountType")]
        public string AccountType { get; set; }

        [Newtonsoft.Json.JsonProperty("checkNumberFrom")]
        public string CheckNumberFrom { get; set; }

        [Newtonsoft.Json.JsonProperty("checkNumberTo")]
        public string CheckNumberTo { get; set; }

        [Newtonsoft.Json.JsonProperty("startDate")]
        public string StartDate { get; set; }

        [Newtonsoft.Json.JsonProperty("endDate")]
        public string EndDate { get; set; }
    }
}
