/*
 * Daily reconciliation result: a date range, an ending balance and its transactions, with nullable
 * values so that missing JSON fields stay null.
 */
using System;
using System.Collections.Generic;

namespace LanbeDex.Models
{
    public class DailyRecon
    {

        [Newtonsoft.Json.JsonProperty("fromDate")]
        public DateTime? FromDate { get; set; }

        [Newtonsoft.Json.JsonProperty("toDate")]
        public DateTime? ToDate { get; set; }

        [Newtonsoft.Json.JsonProperty("endingBalance")]
        public double? EndingBalance { get; set; }

        [Newtonsoft.Json.JsonProperty("transactions")]
        public List<Transaction> Transactions { get; set; }
        
    }
}
