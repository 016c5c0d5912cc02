/*
 * One channel's validation outcome inside a PayableToken: the channel name, whether it is
 * available, a message, and optional expiration, next and previous process dates.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class PayableChannelValidationResult {

        public string PayableChannel { get; set; }
        public bool PayableChannelAvailable { get; set; }
        public string ValidationResultMessage { get; set; }

        public DateTime? ExpirationDate { get; set; }
        public DateTime? NextProcessDate { get; set; }
        public DateTime? PreviousProcessDate { get; set; }

    }
}
