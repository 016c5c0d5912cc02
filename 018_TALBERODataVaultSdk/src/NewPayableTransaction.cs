/*
 * Two request shapes for creating a payable transaction. NewPayableTransaction spells out the
 * whole payment: source account, amount and currency, effective date, channel and type, the
 * foreign account and bank, an optional intermediary bank, ACH company and SEC code, and
 * references. NewPayableTransactionWithTemplate names a PayableTemplateID instead and carries only
 * per-payment fields such as date, amount, currency, references and payment number. Both carry a
 * PayableTokenID Guid of the same type as PayableToken.PayableTokenID.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class NewPayableTransaction: ResourceType {
        /// <summary>
        /// A Guid left unset is Guid.Empty.
        /// </summary>
        public Guid PayableTokenID { get; set; }
        public decimal AccountNumber { get; set; }
        /// <summary>
        /// AccountType, PayableChannel, PayableTransactionType and PayableAccountEntityType are
        /// typed classes here, where PayableTransaction holds the same values as plain strings.
        /// </summary>
        public AccountType AccountType { get; set; }
        public decimal Amount { get; set; }
        /// <summary>
        /// A new instance starts at "USD"; assigning null replaces that default with null.
        /// </summary>
        public string AmountCurrency { get; set; } = "USD"; //may have default value in implementation
        public DateTime EffectiveDate { get; set; }
        public bool OrNextAvailableDate { get; set; }
        public PayableChannel PayableChannel { get; set; }
        public PayableTransactionType PayableTransactionType { get; set; }
        public PayableAccountEntityType ForeignAccountEntityType { get; set; }
        public string ForeignAccountName { get; set; }
        public string ForeignAccountNumber { get; set; }
        public AccountType ForeignAccountType { get; set; }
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
        public string BatchReference { get; set; }
        public string IntermediaryBankName { get; set; }
        public string IntermediaryBankRoutingNumber { get; set; }
        public string IntermediaryBankAddress1 { get; set; }
        public string IntermediaryBankAddress2 { get; set; }
        public string IntermediaryBankAddress3 { get; set; }
        /// <summary>
        /// PaymentNumber is a non-nullable long, so it is 0 when unset, whereas
        /// PayableTransaction.PaymentNumber is nullable.
        /// </summary>
        public long PaymentNumber { get; set; }
        public string PayeeNumber { get; set; }
    }

    /// <summary>
    /// Unlike NewPayableTransaction this type does not derive from ResourceType, and Amount is
    /// nullable and AmountCurrency has no default, so both can be left unset.
    /// </summary>
    public class NewPayableTransactionWithTemplate {
        public Guid PayableTemplateID { get; set; }
        public DateTime EffectiveDate { get; set; }
        public bool OrNextAvailableDate { get; set; }
        public string AmountCurrency { get; set; }
        public decimal? Amount { get; set; }
        public string AccountReference { get; set; }
        public string ForeignAccountReference { get; set; }
        public string TransactionInstruction { get; set; }
        public string TransactionDesc { get; set; }
        public string TransactionReference { get; set; }
        public string BatchReference { get; set; }
        public long PaymentNumber { get; set; }
        public Guid PayableTokenID { get; set; }
    }
}
