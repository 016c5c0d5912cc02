/*
 * Carries one payable request for the token batch as a ResourceType whose every property is a
 * string, including amounts, dates, account numbers and types that NewPayableTemplate keeps as
 * decimals or typed values. Callers therefore supply the text form themselves, and nothing here
 * parses or checks it. It has the same property names in the same order as
 * NewPayableTransactionBatch. Beyond the template's fields it adds template and token IDs, an
 * effective date, transaction and batch references, a payment number and an instruction.
 */
namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Represents a NewPayableTokenBatch type descendant of ResourceType.
    /// </summary>
    public class NewPayableTokenBatch : ResourceType
    {
#pragma warning disable 1591
        public string PayableTemplateID { get; set; }
        public string PayableTokenID { get; set; }
        public string AccountNumber { get; set; }
        public string AccountType { get; set; }
        /// <summary>
        /// Amount and AmountCurrency are separate strings. AmountCurrency has no "USD" default,
        /// unlike the template's currency, so it stays null unless set.
        /// </summary>
        public string Amount { get; set; }
        public string AmountCurrency { get; set; }
        public string EffectiveDate { get; set; }
        public string OrNextAvailableDate { get; set; }
        public string PayableChannel { get; set; }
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
        public string BatchReference { get; set; }
        public string IntermediaryBankName { get; set; }
        public string IntermediaryBankRoutingNumber { get; set; }
        public string IntermediaryBankAddress1 { get; set; }
        public string IntermediaryBankAddress2 { get; set; }
        public string IntermediaryBankAddress3 { get; set; }
        public string PaymentNumber { get; set; }
        public string PayeeNumber { get; set; }
#pragma warning restore 1591
    }
}
