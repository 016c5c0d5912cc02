/*
 * Base request that carries the two coupon IDs, serialized as pmcCouponId and hoaCouponId; a few
 * request classes declare these fields themselves instead of deriving from it.
 */
namespace LanbeDex.Models
{
    public class ApiRequest
    {
        [Newtonsoft.Json.JsonProperty("pmcCouponId")]        
        public string PmcCouponId { get; set; }

        [Newtonsoft.Json.JsonProperty("hoaCouponId")]
        public string HoaCouponId { get; set; }
    }
}
