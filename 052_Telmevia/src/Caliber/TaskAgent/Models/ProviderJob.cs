/*
 * Pairs a job type name with a data exchange type, read from the JSON number dataExchangeTypeId.
 */
using Newtonsoft.Json;

namespace Caliber.TaskAgent.Models
{
    public class ProviderJob
    {
        public string JobType { get; set; }
        [JsonProperty(PropertyName = "dataExchangeTypeId")]
        public DataExchangeTypes DataExchangeType { get; set; }
    }
}
