/*
 * Models an XML-serializable request for new homeowners-association accounts: a top-level form
 * holding applicant and HOA details plus a list of per-account subforms of three kinds. Properties
 * carry setting attributes that give each field a label and a requirement level, while
 * ValidateConditional overrides add checks those attributes cannot express. NewHoaAccountForm
 * validates the nested accounts by calling Validate on each one and prefixing each returned error
 * with the account's 1-based position. ViewDocumentation joins the MakeDoc output of one fresh
 * instance of each form type.
 */
using TALBERO.DataVault.Form;
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace TALBERO.DataVault.Form.NewHoaAccount
{
    /// <summary>
    /// XmlInclude registers the three concrete account types with XmlSerializer, so
    /// NewAccountForm-derived forms can be serialized while their AccountsNeeded list holds
    /// subclasses of the abstract AccountForm.
    /// </summary>
    [XmlInclude(typeof(TALBERO.DataVault.Form.NewHoaAccount.CheckingAccountForm))]
    [XmlInclude(typeof(TALBERO.DataVault.Form.NewHoaAccount.MoneyMarketAccountForm))]
    [XmlInclude(typeof(TALBERO.DataVault.Form.NewHoaAccount.CDAccountForm))]
    public abstract class NewAccountForm : BaseForm
    {
        public NewAccountForm() : base()
        {
            // Starting with an empty list lets NewHoaAccountForm.ValidateConditional read Count
            // directly; a form that has not yet had accounts added reports "at least 1 account"
            // rather than throwing.
            AccountsNeeded = new List<AccountForm>();
        }

        /// <summary>
        /// Each XmlArrayItem maps an element name to a type, so a CDAccountForm in the list is
        /// written as a CDAccountForm element inside AccountsNeeded and is read back as that same
        /// subclass.
        /// </summary>
        [XmlArray("AccountsNeeded")]
        [XmlArrayItem("AccountForm")]
        [XmlArrayItem("CheckingAccountForm", typeof(CheckingAccountForm))]
        [XmlArrayItem("MoneyMarketAccountForm", typeof(MoneyMarketAccountForm))]
        [XmlArrayItem("CDAccountForm", typeof(CDAccountForm))]
        [ObjectSetting("Accounts Needed", FieldRequired.REQUIRED_EXISTING_CUSTOMER)]
        public List<AccountForm> AccountsNeeded { get; set; }
    }

    public abstract class AccountForm : BaseForm
    {
        /// <summary>
        /// AccountType has no setting attribute; each subclass constructor fills it, and each
        /// subclass's ValidateConditional reports an error if the value no longer matches, for
        /// example after XML data has overwritten it.
        /// </summary>
        public string AccountType { get; set; }

        [StringSetting("Bank Statement Line 1", 40, FieldRequired.REQUIRED_ALWAYS)]
        public string BankStatementLine1 { get; set; }

        [StringSetting("Bank Statement Line 2", 40, FieldRequired.OPTIONAL)]
        public string BankStatementLine2 { get; set; }

        [StringSetting("Bank Statement Line 3", 40, FieldRequired.OPTIONAL)]
        public string BankStatementLine3 { get; set; }

        [StringSetting("Remote Deposit Capture Nickname", 40, FieldRequired.REQUIRED_ALWAYS)]
        public string RemoteDepositCaptureNickname { get; set; }

        [StringSetting("Online Capture Nickname", 40, FieldRequired.OPTIONAL)]
        public string OnlineCaptureNickname { get; set; }

        /// <summary>
        /// Protected because only the three account subclasses construct it; each one sets
        /// AccountType after this base call.
        /// </summary>
        protected AccountForm() : base()
        { }
    }

    public class CheckingAccountForm : AccountForm
    {
        public CheckingAccountForm() : base()
        {
            // Validation later compares against this exact string, so the constructor and the
            // check must stay identical.
            AccountType = "Checking";
        }

        [ValueSetting("Account Purpose", new string[] { "Operating", "Petty Cash", "Other" }, FieldRequired.REQUIRED_ALWAYS)]
        public string AccountPurpose { get; set; }

        [StringSetting("Other Explanation", 0, FieldRequired.OPTIONAL)]
        public string OtherExplanation { get; set; }

        public override void ValidateConditional(List<string> errors)
        {
            // Only the type string is checked here; AccountPurpose and OtherExplanation rely on
            // their attributes alone.
            if (AccountType != "Checking")
            {
                errors.Add("Account Type must be Checking.");
            }
        }
    }

    public class MoneyMarketAccountForm : AccountForm
    {
        public MoneyMarketAccountForm() : base()
        {
            AccountType = "Money Market";
        }

        [ValueSetting("Account Purpose", new string[] { "Reserve", "Other" }, FieldRequired.REQUIRED_ALWAYS)]
        public string AccountPurpose { get; set; }

        [StringSetting("Other Explanation", 0, FieldRequired.OPTIONAL)]
        public string OtherExplanation { get; set; }

        /// <summary>
        /// Same pattern as the checking form: the override only confirms that the
        /// constructor-assigned type string is still "Money Market".
        /// </summary>
        public override void ValidateConditional(List<string> errors)
        {
            if (AccountType != "Money Market")
            {
                errors.Add("Account Type must be Money Market.");
            }
        }
    }

    public class CDAccountForm : AccountForm
    {
        public CDAccountForm() : base()
        {
            AccountType = "CD";
        }

        [ValueSetting("Account Purpose", new string[] { "Amount", "Term" }, FieldRequired.REQUIRED_ALWAYS)]
        public string AccountPurpose { get; set; }

        /// <summary>
        /// Stored as strings even though they are numeric settings; the Term branch below parses
        /// TermLength itself.
        /// </summary>
        [NumericSetting("Actual Amount", 0, FieldRequired.REQUIRED_EXISTING_CUSTOMER)]
        public string ActualAmount { get; set; }

        [NumericSetting("Term Length", 2, FieldRequired.REQUIRED_EXISTING_CUSTOMER)]
        public string TermLength { get; set; }

        public override void ValidateConditional(List<string> errors)
        {
            if (AccountType != "CD")
            {
                errors.Add("Account Type must be CD.");
            }

            // Only "Amount" and "Term" trigger extra checks here; null or any other value falls to
            // default and adds nothing in this method.
            switch(AccountPurpose)
            {
                case "Amount":
                    // With purpose "Amount", ActualAmount becomes required and TermLength is
                    // ignored, and the reverse holds for "Term".
                    if (FormHelper.IsNullOrEmpty(ActualAmount))
                    {
                        errors.Add("Actual Amount is required.");
                    }
                    break;
                case "Term":
                    if (FormHelper.IsNullOrEmpty(TermLength))
                    {
                        errors.Add("Term Length is required.");
                    }
                    else
                    {
                        // The same message covers both failures: "12" parses to 12 and passes, "0"
                        // and "100" parse but fall out of range, and "1.5" or "abc" fail TryParse.
                        var msg = "Term Length must be an integer between 1 and 99.";
                        int val = 0;
                        if (int.TryParse(TermLength, out val))
                        {
                            if (val < 1 || val > 99)
                            {
                                errors.Add(msg);
                            }
                        }
                        else
                        {
                            errors.Add(msg);
                        }
                    }
                    break;
                default:
                    break;
            }
        }
    }

    public class NewHoaAccountForm : NewAccountForm
    {
        [StringSetting("Management Company Name", 80, FieldRequired.REQUIRED_ALWAYS)]
        public string ManagementCompanyName { get; set; }

        [NumericSetting("Management Company Tax ID Number", 9, FieldRequired.REQUIRED_ALWAYS)]
        public string ManagementCompanyTaxIDNumber { get; set; }

        [StringSetting("Management Company Address", 40, FieldRequired.OPTIONAL)]
        public string ManagementCompanyAddress { get; set; }

        [StringSetting("Management Company State", 2, FieldRequired.OPTIONAL)]
        public string ManagementCompanyState { get; set; }

        [NumericSetting("Management Company Zip Code", 5, FieldRequired.OPTIONAL)]
        public string ManagementCompanyZipCode { get; set; }

        [NumericSetting("Management Company Phone Number", 10, FieldRequired.OPTIONAL)]
        public string ManagementCompanyPhoneNumber { get; set; }

        [NumericSetting("Management Company Fax", 10, FieldRequired.OPTIONAL)]
        public string ManagementCompanyFax { get; set; }

        [StringSetting("Requested By", 0, FieldRequired.REQUIRED_ALWAYS)]
        public string RequestedBy { get; set; }

        [NumericSetting("Requested By Phone Number", 10, FieldRequired.OPTIONAL)]
        public string RequestedByPhoneNumber { get; set; }

        [StringSetting("HOA Legal Name", 80, FieldRequired.REQUIRED_ALWAYS)]
        public string HOALegalName { get; set; }

        [NumericSetting("HOA Tax ID Number", 9, FieldRequired.REQUIRED_ALWAYS)]
        public string HOATaxIDNumber { get; set; }

        [ValueSetting("Existing Customer", new string[] { "Yes", "No" }, FieldRequired.REQUIRED_ALWAYS)]
        public string ExistingCustomer { get; set; }

        [ValueSetting("Business Entity Type", new string[] { "Corporation", "LLC", "Other" }, FieldRequired.REQUIRED_ALWAYS)]
        public string BusinessEntityType { get; set; }

        [StringSetting("HOA State of Organization", 2, FieldRequired.REQUIRED_ALWAYS)]
        public string HOAStateOfOrganization { get; set; }

        [StringSetting("Alternate Mailing Address", 80, FieldRequired.OPTIONAL)]
        public string AlternateMailingAddress { get; set; }

        [StringSetting("HOA Lockbox ID Number", 0, FieldRequired.REQUIRED_ALWAYS)]
        public string HOALockboxIDNumber { get; set; }

        [NumericSetting("Lockbox Live Date", 8, FieldRequired.REQUIRED_ALWAYS)]
        public string LockboxLiveDate { get; set; }

        [NumericSetting("Number of Doors/Units", 0, FieldRequired.OPTIONAL)]
        public string NumberOfDoorsUnits { get; set; }

        [NumericSetting("Average Amount Assessed", 0, FieldRequired.OPTIONAL)]
        public string AverageAmountAssessed { get; set; }

        [ValueSetting("Frequency", new string[] { "M", "Q", "S", "A" }, FieldRequired.OPTIONAL)]
        public string Frequency { get; set; }

        [StringSetting("Comments", 0, FieldRequired.OPTIONAL)]
        public string Comments { get; set; }

        public override void ValidateConditional(List<string> errors)
        {
            // An empty list yields exactly this one error and no per-account checks run.
            if (AccountsNeeded.Count == 0)
            {
                errors.Add("Accounts Needed must have at least 1 account.");
            }
            else
            {
                // The lambda captures i and increments it before reporting, so errors are numbered
                // from 1: a failure in the second account becomes "Account 2: " followed by that
                // account's message.
                var i = 0;
                AccountsNeeded.ForEach(a =>
                {
                    i++;
                    // Whatever each account's Validate returns in its Errors list is copied into
                    // the parent's errors, so an account with no errors adds nothing.
                    a.Validate().Errors.ForEach(x => errors.Add("Account " + i + ": " + x));
                });
            }
        }

        /// <summary>
        /// Declared with new, so it hides a static member of the same name instead of overriding
        /// it; a call made through the base type does not reach this version.
        /// </summary>
        public new static string ViewDocumentation()
        {
            var doc = string.Empty;

            // The order is fixed: HOA form, then checking, money market and CD. Two line breaks
            // separate each section, with none after the last one.
            doc += new NewHoaAccountForm().MakeDoc();
            doc += Environment.NewLine + Environment.NewLine;

            var checking = new CheckingAccountForm();
            doc += checking.MakeDoc();
            doc += Environment.NewLine + Environment.NewLine;

            var money = new MoneyMarketAccountForm();
            doc += money.MakeDoc();
            doc += Environment.NewLine + Environment.NewLine;

            var cd = new CDAccountForm();
            doc += cd.MakeDoc();

            return doc;
        }
    }
}
