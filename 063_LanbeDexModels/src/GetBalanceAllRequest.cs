/*
 * Balance request that holds coupon IDs, an account, a date range and check or transaction
 * filters; it does not derive from ApiRequest, so it declares the coupon fields itself.
 */
using System;
using Newtonsoft;

namespace LanbeDex.Models
{
    public class GetBalanceAllRequest
    {
        [Newtonsoft.Json.JsonProperty("pmcCouponId")]
        public string PmcCouponId { get; set; }

        [Newtonsoft.Json.JsonProperty("hoaCouponId")]
        public string HoaCouponId { get; set; }

        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        /// <summary>
        /// In HttpHelper.BuildQueryString a DateTime is skipped only when it equals
        /// DateTime.MinValue, and is otherwise written as yyyy-MM-dd; SerializeJson leaves out
        /// default dates and writes the others in ISO format.
        /// </summary>
        [Newtonsoft.Json.JsonProperty("fromDate")]
        public DateTime FromDate { get; set; }

        [Newtonsoft.Json.JsonProperty("toDate")]
        public DateTime ToDate { get; set; }

        /// <summary>
        /// Date, StartDate and EndDate are strings and go out exactly as set.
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
