/*
 * Request parameters for looking up a check image by bank account, posting date and check number,
 * plus the coupon IDs inherited from ApiRequest.
 */
namespace LanbeDex.Models
{
    public class ApCheckImageRequest : ApiRequest
    {
        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("date")]
        public string PostingDate { get; set; }

        [Newtonsoft.Json.JsonProperty("checkNumber")]
        public string CheckNumber { get; set; }
    }
}
