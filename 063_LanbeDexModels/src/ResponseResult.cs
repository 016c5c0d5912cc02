/*
 * Success and Message are marked JsonIgnore, so JSON never fills them and they are never written
 * to JSON.
 */
namespace LanbeDex.Models
{
    public class ResponseResult
    {
        [Newtonsoft.Json.JsonIgnore]
        public bool Success { get; set; }
        [Newtonsoft.Json.JsonIgnore]
        public string Message { get; set; }
    }
}
