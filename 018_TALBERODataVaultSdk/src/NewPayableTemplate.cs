/*
 * Holds the inputs for a payable template as a plain class that, unlike the batch request types,
 * does not derive from ResourceType. Account numbers and amounts are decimals, and account types,
 * channel, transaction type and entity type are typed values, while the bank and foreign-account
 * details are strings.
 */
namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Represents a NewPayableTemplate type.
    /// </summary>
    public class NewPayableTemplate
    {
#pragma warning disable 1591
        public decimal AccountNumber { get; set; }
        public AccountType AccountType { get; set; }
        /// <summary>
        /// DefaultAmount is nullable, so a template can be built without an amount.
        /// </summary>
        public decimal? DefaultAmount { get; set; }
        /// <summary>
        /// Starts as "USD" when not set; a caller that assigns null replaces it, because nothing
        /// here restores the default.
        /// </summary>
        public string DefaultAmountCurrency { get; set; } = "USD";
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
        public string DefaultTransactionDesc { get; set; }
        public string IntermediaryBankName { get; set; }
        public string IntermediaryBankRoutingNumber { get; set; }
        public string IntermediaryBankAddress1 { get; set; }
        public string IntermediaryBankAddress2 { get; set; }
        public string IntermediaryBankAddress3 { get; set; }
        public string PayeeNumber { get; set; }
#pragma warning restore 1591
    }
}
