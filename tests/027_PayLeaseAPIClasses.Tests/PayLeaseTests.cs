/*
 * Checks the XML that the request classes write: the request envelope, resident and property
 * elements built from DataRow values, bank accounts loaded from a shared table, and the error-code
 * lookup. Whole strings are compared where element order and empty elements matter. Contains is
 * used where only escaping or one field is under test.
 */
using System;
using System.Data;
using System.Linq;
using PayLeaseAPI.Classes;
using PayLeaseAPI.Classes.Request;
using Xunit;

public class PayLeaseTests
{
    [Fact]
    public void Request_puts_credentials_mode_and_action_into_the_envelope()
    {
        // The last argument is copied as-is into the Action start tag right after the Type
        // attribute, which is why it begins with a space.
        var xml = new PayLeaseRequest(new CredentialsRequest("u1", "name", "pw", "key"), "Test", "ResidentImport", "<Residents/>", " Id=\"7\"").ToString();

        Assert.Equal("<?xml version=\"1.0\" encoding=\"UTF-8\"?><PayLeaseRequest><Credentials><UserID>u1</UserID><Username>name</Username>"
            + "<Password>pw</Password><ApiKey>key</ApiKey></Credentials><Mode>Test</Mode><Action Type=\"ResidentImport\" Id=\"7\"><Residents/></Action></PayLeaseRequest>", xml);
    }

    private static DataTable Table(params string[] columns)
    {
        var t = new DataTable();
        foreach (var c in columns) t.Columns.Add(c);
        return t;
    }

    [Fact]
    public void Resident_row_becomes_resident_xml()
    {
        var t = Table("ResidentID", "FirstName", "LastName", "StreetAddress", "City", "State", "PostalCode", "Phone", "Amount", "Hold", "Unit", "SecondaryResidentID", "GenerateRegistrationUrl");
        // Phone is DBNull and becomes an empty element, the true and false texts are written
        // upper-case, and PropertyID has no column yet still appears as an empty element.
        t.Rows.Add("R1", "Ann", "Lee", "1 Main", "Town", "FL", "33000", DBNull.Value, "12.50", "true", "4B", "", "false");

        var xml = new Resident(t.Rows[0]).ToString();

        Assert.Equal("<Resident><ResidentID>R1</ResidentID><PropertyID></PropertyID><FirstName>Ann</FirstName><LastName>Lee</LastName><StreetAddress>1 Main</StreetAddress>"
            + "<City>Town</City><State>FL</State><PostalCode>33000</PostalCode><Phone></Phone><Amount>12.50</Amount><Hold>TRUE</Hold><Unit>4B</Unit>"
            + "<SecondaryResidentID></SecondaryResidentID><GenerateRegistrationUrl>FALSE</GenerateRegistrationUrl></Resident>", xml);
    }

    [Fact]
    public void Bank_accounts_are_loaded_for_that_resident_only()
    {
        var ids = Table("ResidentID");
        ids.Rows.Add("R1");
        var accounts = Table("ResidentID", "BankName", "RoutingNumber", "AccountNumber", "AccountType", "CreatedDate", "BankAccounts_Id");
        accounts.Rows.Add("R1", "First", "111", "A1", "Checking", "2024-03-05", "9");
        accounts.Rows.Add("R2", "Other", "222", "A2", "Savings", DBNull.Value, "10");
        accounts.Rows.Add("R1", "Second", "333", "A3", "Savings", DBNull.Value, "11");

        var resident = new Resident(ids.Rows[0], true);
        resident.LoadBankAccounts(accounts);
        // Loading twice and still expecting two accounts shows that a second load replaces the
        // list rather than appending, and the R2 row is skipped.
        resident.LoadBankAccounts(accounts);

        Assert.Equal(new[] { "A1", "A3" }, resident.BankAccounts.Select(b => b.AccountNumber));
        // A parsable CreatedDate is read into a DateTime, while DBNull leaves DateTime.MinValue.
        Assert.Equal(new DateTime(2024, 3, 5), resident.BankAccounts[0].CreatedDate);
        Assert.Equal(DateTime.MinValue, resident.BankAccounts[1].CreatedDate);
    }

    [Theory]
    [InlineData(1, "Success")]
    [InlineData(8, "Error")]
    [InlineData(10, null)]
    public void Error_codes_are_looked_up_by_number(int code, string status)
    {
        // A code with no entry gives null, so the null-conditional yields null instead of
        // throwing.
        Assert.Equal(status, ErrorCodes.GetErrorCode(code)?.Status);
    }

    [Fact]
    public void Property_row_becomes_property_xml_with_current_values()
    {
        var t = Table("PropertyReferenceID", "PropertyName", "Address", "City", "State", "PostalCode");
        t.Rows.Add("P1", "Smith & Sons", "1 Main", "Town", "FL", "33000");
        var p = new Property(t.Rows[0]);

        Assert.Contains("<PropertyName>Smith &amp; Sons</PropertyName><StreetAddress>1 Main</StreetAddress><City>Town</City>", p.ToString());
        // Changing City after construction shows up in ToString, so the XML is built when ToString
        // is called.
        p.City = "Newtown";
        Assert.Contains("<City>Newtown</City>", p.ToString());
    }

    [Fact]
    public void Resident_and_credentials_text_is_escaped_and_amount_written_with_a_point()
    {
        var culture = System.Threading.Thread.CurrentThread.CurrentCulture;
        // German culture writes decimals with a comma, which makes the point assertion meaningful;
        // the finally block restores the original culture so later tests on this thread are
        // unaffected.
        System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
        try
        {
            var xml = new Resident { ResidentID = "R1", LastName = "Lee & Co", Amount = 12.5m }.ToString();
            Assert.Contains("<LastName>Lee &amp; Co</LastName>", xml);
            Assert.Contains("<Amount>12.5</Amount>", xml);
        }
        finally
        {
            System.Threading.Thread.CurrentThread.CurrentCulture = culture;
        }
        var request = new PayLeaseRequest(new CredentialsRequest("u1", "name", "a<b&c", "key"), "Test", "ResidentImport", "<Residents/>").ToString();
        // Credential text is escaped too, so less-than and ampersand become entity references.
        Assert.Contains("<Password>a&lt;b&amp;c</Password>", request);
    }
}
