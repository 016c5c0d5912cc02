/*
 * Holds one new-account request as plain settable properties: the management company, the HOA, the
 * contact, the account type and details, and paths to a signature card and extra files.
 * DataVaultAccountRequest.SubmitRequest copies these values into the outgoing form.
 */
using System;
using System.Collections.Generic;

namespace IntegrationUtils
{   
    [Serializable()]
    public class AccountRequestSettings
    {
        /// <summary>
        /// SubmitRequest builds a form only for checking, cd and ira; savings and MoneyMarket add
        /// no account form.
        /// </summary>
        public enum AccountTypes
        {
            checking = 0,
            savings = 1,
            cd = 2,
            ira = 3,
            // Names the 005 (Caliber) files use.
            CDs = cd,
            MoneyMarket = 4,
        }
        public string MgmtCoName { get; set; }
        public string MgmtCoTaxID { get; set; }
        public string MgmtCoStreetAddress { get; set; }
        public string MgmtCoCity { get; set; }
        public string MgmtCoState { get; set; }
        public string MgmtCoZip { get; set; }
        public string MgmtCoPhone { get; set; }
        public string MgmtCoFax { get; set; }
        public string HOALegalName { get; set; }
        public bool HOAExistingCustomer { get; set; }
        public string HOABusinessEntityType { get; set; }
        public string HOAStateOfOrg { get; set; }
        public string HOATaxID { get; set; }
        public string HOAAlternateMailingAddress { get; set; }
        public string HOALockboxIDNumber { get; set; }
        /// <summary>
        /// Sent as eight digits, year then month then day; an unset value gives the minimum
        /// DateTime.
        /// </summary>
        public DateTime HOALockboxLiveDate { get; set; }
        public string HOANumberOfDoors { get; set; }
        public string HOAAverageAmountAssessed { get; set; }
        public string HOAAssessmentFrequency { get; set; }
        public AccountTypes AcctType { get; set; }
        public string AcctPurpose { get; set; }
        public string AcctStatementLine1 { get; set; }
        public string AcctStatementLine2 { get; set; }
        public string AcctOnlineCaptureNickname { get; set; }
        public string AcctRemoteDepositNickname { get; set; }
        /// <summary>
        /// SubmitRequest reads Count without a null check, so this must be assigned before
        /// submitting.
        /// </summary>
        public List<string> AdditionalFiles { get; set; }
        public string ContactName { get; set; }
        public string ContactPhone { get; set; }
        public string ContactEmail { get; set; }
        public string Comments { get; set; }
        /// <summary>
        /// An empty string skips the signature-card upload; any other value is read as a file path.
        /// </summary>
        public string SigCardPath { get; set; }

        /// <summary>
        /// SubmitRequest copies this property, not AcctPurpose, into the account forms.
        /// </summary>
        public string AccountPurpose { get; set; }
        public string OtherExplanation { get; set; }
        /// <summary>
        /// Forwarded for CD accounts only, and only when it parses as a decimal greater than 1.
        /// </summary>
        public string ActualAmount { get; set; }
        public string TermLength { get; set; }

    }
}
