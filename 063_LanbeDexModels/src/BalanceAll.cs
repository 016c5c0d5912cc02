/*
 * Balance payload with a code, a message and a list of bank accounts read from the content field.
 */
using System.Collections.Generic;

namespace LanbeDex.Models
{
    public class BalanceAll
    {
        [Newtonsoft.Json.JsonProperty("code")]
        public string Code { get; set; }

        [Newtonsoft.Json.JsonProperty("message")]
        public string Message { get; set; }

        [Newtonsoft.Json.JsonProperty("content")]
        public List<BankAccount> Content { get; set; }
    }
}
