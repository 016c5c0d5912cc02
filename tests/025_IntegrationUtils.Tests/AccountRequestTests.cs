/*
 * Calls DataVaultAccountRequest.SubmitRequest with settings that differ only in account type, HOA
 * tax id and purpose, then reads back the message it fills. Every call is expected to return
 * false. The tests therefore check which errors were reported and whether they came from the form
 * check.
 */
using System;
using System.Collections.Generic;
using IntegrationUtils.DataVault;
using Xunit;

namespace IntegrationUtils.Tests
{
    public class AccountRequestTests
    {
        static string Submit(AccountRequestSettings.AccountTypes type, string taxId, string purpose)
        {
            var ars = new AccountRequestSettings
            {
                MgmtCoName = "Sample Management", MgmtCoTaxID = "12-3456789", ContactName = "Pat Doe",
                HOALegalName = "Sample HOA", HOATaxID = taxId, HOABusinessEntityType = "Corporation",
                HOAStateOfOrg = "TX", HOALockboxIDNumber = "1234", HOALockboxLiveDate = new DateTime(2024, 3, 5),
                HOAAverageAmountAssessed = "$1,250.00", HOAAssessmentFrequency = "Quarterly",
                AcctType = type, AccountPurpose = purpose, AcctStatementLine1 = "Sample HOA", AcctRemoteDepositNickname = "Sample HOA", AdditionalFiles = new List<string>(), SigCardPath = ""
            };
            string ermsg = "";
            Assert.False(new DataVaultAccountRequest("id", "secret", true).SubmitRequest(ars, 1, ref ermsg));
            return ermsg;
        }

        [Fact]
        public void FormIsCheckedBeforeAnythingIsSent()
        {
            // Dashes, "$" and "," are stripped and the frequency cut to "Q", so only the missing account is reported.
            Assert.Equal("Accounts Needed must have at least 1 account." + Environment.NewLine,
                Submit(AccountRequestSettings.AccountTypes.savings, "98-7654321", "Operating"));
            // An empty purpose on a checking account gives an error prefixed with the first
            // account's position.
            Assert.Contains("Account 1:", Submit(AccountRequestSettings.AccountTypes.checking, "987654321", ""));
        }

        [Fact]
        public void FailuresComeBackAsMessages()
        {
            // A null tax id still yields a message, and with every field valid the failure names
            // no account, so it is not an account rule.
            Assert.NotEqual("", Submit(AccountRequestSettings.AccountTypes.checking, null, "Operating"));
            Assert.DoesNotContain("Account", Submit(AccountRequestSettings.AccountTypes.checking, "987654321", "Operating"));
        }
    }
}
