/*
 * Wraps a StopCheck, which JsonIgnore keeps out of Newtonsoft output.
 */
namespace LanbeDex.Models
{
    public class StopCheckRequest
    {
        [Newtonsoft.Json.JsonIgnore]
        public StopCheck Check { get; set; }
    }
}
