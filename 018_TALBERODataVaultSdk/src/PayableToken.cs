/*
 * Result of requesting a payable token: its Guid, create and expiration dates, a list of
 * per-channel validation results, a HasToken flag and an error message.
 */
using System;
using System.Collections.Generic;

namespace TALBERO.DataVault.Sdk {
    public class PayableToken : ResourceType {

        public Guid PayableTokenID { get; set; }
        public DateTime ExpirationDate { get; set; }
        public DateTime CreateDate { get; set; }
        public List<PayableChannelValidationResult> ChannelValidationResult { get; set; }
        public bool HasToken { get; set; }
        public string ErrorMessage { get; set; }
    }
}
