/*
 * A submitted payable transaction as stored: every field of the creation request, with channel,
 * type and account types held as strings, plus its ID, status, optional links to a wire
 * transaction, a transaction and a template, and submit, modified and status dates with the last
 * status message. PayableTransactionBatch extends it and PayableTransactionSettlementResult embeds
 * it.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class PayableTransaction: ResourceType {
        public long PayableTransactionID { get; set; }
        public decimal AccountNumber { get; set; }
        public string AccountType { get; set; }
        public decimal Amount { get; set; }
        public string AmountCurrency { get; set; }
        public DateTime EffectiveDate { get; set; }
        public bool OrNextAvailableDate { get; set; }
        public string PayableChannel { get; set; }
        /// <summary>
        /// PayableTransactionStatus appears only on this stored form, not on NewPayableTransaction.
        /// </summary>
        public string PayableTransactionStatus { get; set; }
        public string PayableTransactionType { get; set; }
        public string ForeignAccountEntityType { get; set; }
        public string ForeignAccountName { get; set; }
        public string ForeignAccountNumber { get; set; }
        public string ForeignAccountType { get; set; }
        public string ForeignAccountAddress1 { get; set; }
        public string ForeignAccountAddress2 { get; set; }
        public string ForeignAccountAddress3 { get; set; }
        public string ForeignBankName { get; set; }
        public string ForeignBankRoutingNumber { get; set; }
        public string ForeignBankAddress1 { get; set; }
        public string ForeignBankAddress2 { get; set; }
        public string ForeignBankAddress3 { get; set; }
        public string AchCompanyID { get; set; }
        public string AchSecCode { get; set; }
        public string AccountReference { get; set; }
        public string ForeignAccountReference { get; set; }
        public string TransactionInstruction { get; set; }
        public string TransactionDesc { get; set; }
        public string TransactionReference { get; set; }
        public string IntermediaryBankName { get; set; }
        public string IntermediaryBankRoutingNumber { get; set; }
        public string IntermediaryBankAddress1 { get; set; }
        public string IntermediaryBankAddress2 { get; set; }
        public string IntermediaryBankAddress3 { get; set; }
        /// <summary>
        /// PaymentNumber is nullable here, though NewPayableTransaction sends it as a plain long.
        /// </summary>
        public long? PaymentNumber { get; set; }
        public string PayeeNumber { get; set; }
        /// <summary>
        /// WireTransactionID, TransactionID and PayableTemplateID are all nullable and may be
        /// absent.
        /// </summary>
        public long? WireTransactionID { get; set; }
        public long? TransactionID { get; set; }
        public Guid? PayableTemplateID { get; set; }
        public DateTime SubmitDate { get; set; }
        public DateTime LastModifiedDate { get; set; }
        public DateTime LastStatusDate { get; set; }
        public string LastStatusMessage { get; set; }
    }
}
