/*
 * Holds a list of Check records read from the JSON content field.
 */
using System.Collections.Generic;

namespace LanbeDex.Models
{
    public class CheckImageResponse : ApiResponse
    {
        [Newtonsoft.Json.JsonProperty("content")]
        public List<Check> CheckImage { get; set; }
    }
}
