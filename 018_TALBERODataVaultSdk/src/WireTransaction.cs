/*
 * Models a wire transfer. WireEntity describes one party or bank by identifier type, identifier,
 * name and address lines. WireTransaction ties six such entities (sending, receiving, intermediary
 * and instructing banks, originator and beneficiary) to the wire's IDs, account, dates, currency,
 * amount, fee, references, info lines, cancelled and completed flags, and the Imad and Omad
 * accountability data.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using TALBERO.DataVault.SdkCommon;

#pragma warning disable S101 // Type names should comply with a naming convention

namespace TALBERO.DataVault.Sdk {
    public class WireEntity {
        public string IdentifierType { get; set; }
        public string Identifier { get; set; }
        public string EntityName { get; set; }
        public List<string> EntityAddress { get; set; }

        /// <summary>
        /// Formats as IdentifierType/Identifier/EntityName/(addresses), with address lines joined
        /// by commas. Identifier "123", name "Bank" and addresses ["Main St", null] give
        /// "/123/Bank/(Main St,)": null strings join as empty text.
        /// </summary>
        public override string ToString() {
            // When Utils.IsNullOrEmpty(EntityAddress) is true the parentheses stay empty; an empty
            // list gives "()" either way.
            string stEntityAddress = Utils.IsNullOrEmpty(EntityAddress) ?
                "" : string.Join(",", EntityAddress.Select(a => string.IsNullOrEmpty(a) ? "" : a).ToArray());
            return IdentifierType + "/" + Identifier + "/" + EntityName + "/(" + stEntityAddress + ")";
        }
    }

    public class WireTransaction: ResourceType {
        public long WireTransactionID { get; set; }
        public string WireSystemTransactionID { get; set; }
        public long? TransactionID { get; set; }
        public string WireTransactionType { get; set; }
        public decimal AccountNumber { get; set; }
        public string AccountType { get; set; }
        public DateTime PaymentDate { get; set; }
        public DateTime WireEntryDate { get; set; }
        public string Currency { get; set; }
        public decimal WireAmount { get; set; }
        public decimal FeeAmount { get; set; }
        public string SenderReference { get; set; }
        public string BeneficiaryReference { get; set; }
        public List<string> OriginatorToBeneficiaryInfo { get; set; }
        public List<string> BankToBankInfo { get; set; }
        public bool Cancelled { get; set; }
        public bool Completed { get; set; }

        /// <summary>
        /// Each WireEntity reference is null until set.
        /// </summary>
        public WireEntity SendingBank { get; set; }
        public WireEntity ReceivingBank { get; set; }
        public WireEntity Originator { get; set; }
        public WireEntity Beneficiary { get; set; }
        public WireEntity IntermediaryBank { get; set; }
        public WireEntity InstructingBank { get; set; }

        public WireMessageAccountabilityData Imad { get; set; }
        public WireMessageAccountabilityData Omad { get; set; }
    }
}
