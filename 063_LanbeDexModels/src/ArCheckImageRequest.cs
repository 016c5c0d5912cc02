/*
 * Request for a receivables check image, looked up by bank account, posting date and a transaction
 * number that is sent as tranNumber.
 */
namespace LanbeDex.Models
{
    public class ArCheckImageRequest : ApiRequest
    {
        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        [Newtonsoft.Json.JsonProperty("date")]
        public string PostingDate { get; set; }

        [Newtonsoft.Json.JsonProperty("tranNumber")]
        public string TransactionId { get; set; }
    }
}
