/*
 * Checks the new-HOA-account form's validation rules and its XML round trip. Valid builds a form
 * that passes every rule and has one checking account. Each test changes a few fields and compares
 * the exact error texts returned by Validate or SerializeToXML. The serialized XML is read back
 * through FormHelper to confirm that the concrete account subclass survives.
 */
using System.Collections.Generic;
using System.Linq;
using TALBERO.DataVault.Form;
using TALBERO.DataVault.Form.NewHoaAccount;
using Xunit;

public class NewHoaAccountFormTests
{
    private static NewHoaAccountForm Valid() => new NewHoaAccountForm
    {
        ManagementCompanyName = "Mgmt", ManagementCompanyTaxIDNumber = "123456789", RequestedBy = "Ann", HOALegalName = "Oaks HOA",
        HOATaxIDNumber = "987654321", ExistingCustomer = "Yes", BusinessEntityType = "LLC", HOAStateOfOrganization = "FL",
        HOALockboxIDNumber = "LB1", LockboxLiveDate = "20240305",
        AccountsNeeded = new List<AccountForm> { new CheckingAccountForm { BankStatementLine1 = "Oaks", RemoteDepositCaptureNickname = "Op", AccountPurpose = "Operating" } }
    };

    [Fact]
    public void Valid_form_serializes_with_its_account_types()
    {
        var result = Valid().SerializeToXML();

        Assert.False(result.HasErrors);
        var back = FormHelper.ConvertXMLToObject<NewHoaAccountForm>(result.Xml);
        // The single account must come back as CheckingAccountForm, not as the base AccountForm,
        // so the XML has to carry each account's type.
        Assert.IsType<CheckingAccountForm>(back.AccountsNeeded.Single());
        Assert.Equal("Oaks HOA", back.HOALegalName);
    }

    [Fact]
    public void Field_rules_report_one_error_each()
    {
        var form = Valid();
        form.HOALegalName = null;                   // required
        form.HOATaxIDNumber = "12-3";               // numeric, also too long: only numeric is told
        form.ExistingCustomer = "Maybe";            // value list
        form.ManagementCompanyState = "FLA";        // length
        form.Comments = "";                          // optional

        // Both sides are sorted, so only the set of messages is checked, not the order Validate
        // produces them in; the tax id's length error must not appear alongside its numeric error.
        Assert.Equal(new[] { "HOA Legal Name is a required.", "HOA Tax ID Number must be numeric.", "Existing Customer must be one of these values: Yes,No", "Management Company State cannot exceed 2 characters." }.OrderBy(e => e),
            form.Validate().Errors.OrderBy(e => e));
    }

    [Theory]
    [InlineData("Term", "", null, "Account 1: Term Length is required.")]
    [InlineData("Term", "0", null, "Account 1: Term Length must be an integer between 1 and 99.")]
    [InlineData("Amount", "", "", "Account 1: Actual Amount is required.")]
    [InlineData("Term", "12", null, null)]
    public void CD_purpose_decides_the_required_field(string purpose, string term, string amount, string error)
    {
        var form = Valid();
        // Purpose Term makes TermLength required and limited to 1 to 99, so 0 fails; purpose
        // Amount makes ActualAmount required instead; Term with 12 passes. Errors are prefixed
        // with the account's 1-based position.
        form.AccountsNeeded = new List<AccountForm> { new CDAccountForm { BankStatementLine1 = "Oaks", RemoteDepositCaptureNickname = "CD", AccountPurpose = purpose, TermLength = term, ActualAmount = amount } };

        Assert.Equal(error == null ? new string[0] : new[] { error }, form.Validate().Errors);
    }

    [Fact]
    public void Form_needs_an_account_and_a_serialized_failure_has_no_xml()
    {
        var form = Valid();
        form.AccountsNeeded.Clear();

        var result = form.SerializeToXML();
        Assert.Equal(new[] { "Accounts Needed must have at least 1 account." }, result.Errors);
        // A form that fails validation returns its errors and leaves XmlB64 null.
        Assert.Null(result.XmlB64);
    }

    [Fact]
    public void Documentation_lists_the_four_forms()
    {
        var doc = NewHoaAccountForm.ViewDocumentation();

        // Documentation is one string with a section per form class, separated by a blank line;
        // splitting on two newlines must give exactly these four sections in this order.
        Assert.Equal(new[] { "NewHoaAccountForm", "CheckingAccountForm", "MoneyMarketAccountForm", "CDAccountForm" },
            doc.Split(new[] { System.Environment.NewLine + System.Environment.NewLine }, System.StringSplitOptions.None));
    }
}
