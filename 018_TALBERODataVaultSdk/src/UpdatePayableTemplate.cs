/*
 * Request body for changing a payable template, using typed AccountType, PayableChannel,
 * PayableTransactionType and PayableAccountEntityType values where PayableTemplate uses strings.
 * The parameterless constructor leaves properties at their defaults, with DefaultAmountCurrency at
 * "USD". The other constructor copies a PayableTemplate field by field through
 * CastFromPayableTemplate, wrapping each string-typed value in its class.
 */
using System;

namespace TALBERO.DataVault.Sdk {
    public class UpdatePayableTemplate {
        public Guid PayableTemplateID { get; set; }
        public decimal AccountNumber { get; set; }
        public AccountType AccountType { get; set; }
        public decimal? DefaultAmount { get; set; }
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


        /// <summary>
        /// Strings stay null, the Guid is Guid.Empty and AccountNumber is 0.
        /// </summary>
        public UpdatePayableTemplate() {
            //Default class is okay
        }

        /// <summary>
        /// A null template throws NullReferenceException, since CastFromPayableTemplate reads
        /// template.AccountNumber first.
        /// </summary>
        public UpdatePayableTemplate(PayableTemplate template) {
            CastFromPayableTemplate(template);
        }


        /// <summary>
        /// Copies every property except ForeignAccountNumber, which stays null because
        /// PayableTemplate only has MaskedForeignAccountNumber; RecordCreateDate, LastModifiedDate
        /// and LastPayableTransactionID have no counterpart here and are dropped.
        /// </summary>
        private void CastFromPayableTemplate(PayableTemplate template) {
            this.AccountNumber = template.AccountNumber;
            this.AccountReference = template.AccountReference;
            // The template's string is handed as-is to the AccountType constructor; any parsing or
            // checking of it belongs to that constructor, and the same goes for the three other
            // typed conversions below.
            this.AccountType = new AccountType(template.AccountType);
            this.AchCompanyID = template.AchCompanyID;
            this.AchSecCode = template.AchSecCode;
            this.DefaultAmount = template.DefaultAmount;
            // Overrides the "USD" initializer, since property initializers run before the
            // constructor body: a template whose DefaultAmountCurrency is null yields null here,
            // not "USD".
            this.DefaultAmountCurrency = template.DefaultAmountCurrency;
            this.DefaultTransactionDesc = template.DefaultTransactionDesc;
            this.ForeignAccountAddress1 = template.ForeignAccountAddress1;
            this.ForeignAccountAddress2 = template.ForeignAccountAddress2;
            this.ForeignAccountAddress3 = template.ForeignAccountAddress3;
            this.ForeignAccountEntityType = new PayableAccountEntityType(template.ForeignAccountEntityType);
            this.ForeignAccountName = template.ForeignAccountName;
            this.ForeignAccountReference = template.ForeignAccountReference;
            this.ForeignAccountType = new AccountType(template.ForeignAccountType);
            this.ForeignBankAddress1 = template.ForeignBankAddress1;
            this.ForeignBankAddress2 = template.ForeignBankAddress2;
            this.ForeignBankAddress3 = template.ForeignBankAddress3;
            this.ForeignBankName = template.ForeignBankName;
            this.ForeignBankRoutingNumber = template.ForeignBankRoutingNumber;
            this.IntermediaryBankAddress1 = template.IntermediaryBankAddress1;
            this.IntermediaryBankAddress2 = template.IntermediaryBankAddress2;
            this.IntermediaryBankAddress3 = template.IntermediaryBankAddress3;
            this.IntermediaryBankName = template.IntermediaryBankName;
            this.IntermediaryBankRoutingNumber = template.IntermediaryBankRoutingNumber;
            this.PayableChannel = new PayableChannel(template.PayableChannel);
            PayableTemplateID = template.PayableTemplateID;
            this.PayableTransactionType = new PayableTransactionType(template.PayableTransactionType);
            PayeeNumber = template.PayeeNumber;
        }
    }
}
