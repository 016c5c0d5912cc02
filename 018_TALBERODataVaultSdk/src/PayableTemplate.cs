/*
 * A stored payable template holding the default details of a payment: source account, optional
 * default amount and currency, channel and type, foreign account and bank, intermediary bank, ACH
 * company and SEC code, references and payee number. Channel, transaction type, account types and
 * entity type are plain strings here; UpdatePayableTemplate turns each into its typed class when
 * it is built from a template.
 */
namespace TALBERO.DataVault.Sdk {
    using System;

    public class PayableTemplate: ResourceType
    {
        public Guid PayableTemplateID { get; set; }
        public decimal AccountNumber { get; set; }
        public string AccountType { get; set; }
        /// <summary>
        /// DefaultAmount is nullable, so a template may carry no default amount.
        /// </summary>
        public decimal? DefaultAmount { get; set; }
        public string DefaultAmountCurrency { get; set; }
        public string PayableChannel { get; set; }
        public string PayableTransactionType { get; set; }
        public string ForeignAccountEntityType { get; set; }
        public string ForeignAccountName { get; set; }
        /// <summary>
        /// Only a masked foreign account number is exposed; UpdatePayableTemplate built from this
        /// object leaves its ForeignAccountNumber null.
        /// </summary>
        public string MaskedForeignAccountNumber { get; set; }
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
        public string DefaultTransactionDesc { get; set; }
        public string IntermediaryBankName { get; set; }
        public string IntermediaryBankRoutingNumber { get; set; }
        public string IntermediaryBankAddress1 { get; set; }
        public string IntermediaryBankAddress2 { get; set; }
        public string IntermediaryBankAddress3 { get; set; }
        /// <summary>
        /// LastPayableTransactionID is nullable, while RecordCreateDate and LastModifiedDate are
        /// not and read as DateTime.MinValue when unset.
        /// </summary>
        public long? LastPayableTransactionID { get; set; }
        public DateTime RecordCreateDate { get; set; }
        public DateTime LastModifiedDate { get; set; }
        public string PayeeNumber { get; set; }
    }
}
