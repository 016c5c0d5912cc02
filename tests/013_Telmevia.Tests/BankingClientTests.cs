/*
 * Tests the banking integration clients against a LocalHost server that records each request and
 * answers with a fixed reply. The BisClient tests check the request path, escaping, headers, reply
 * parsing, error messages and amount formatting. TokenClientTests check how TruistClient and
 * BankUnitedClient read their settings from the partner's semicolon-separated BaseUrl, and which
 * token requests they send. They also check that VelberelClient rethrows a failure together with
 * the bank's reply.
 */
using System;
using System.Linq;
using System.Text;
using System.Threading.Tasks;
using Caliber.BankingIntegration.Clients;
using Caliber.BankingIntegration.Models;
using Integrations;
using Newtonsoft.Json.Linq;
using Tests;
using Xunit;

public class BisClientTests
{
    /// <summary>
    /// The user-and-password credential becomes Basic authorization, and the single-value one
    /// becomes the Token header. "BankX" goes into the BankName header and into error messages.
    /// </summary>
    private static BisClient Client(LocalHost host) =>
        new BisClient(host.Url, "BankX", new ApiCredential("bis", "pw"), new ApiCredential("bank-token"));

    [Fact]
    public async Task Balance_request_carries_path_headers_and_parses_reply()
    {
        using (var host = new LocalHost(r => LocalHost.Reply(200, "{\"AvailableBalance\":10.5,\"LedgerBalance\":12}")))
        {
            // The account number is trimmed and its slash escaped as %2F in the path. The account
            // type becomes a query parameter, while the management code and customer id travel as
            // JSON in the BankAdditionalParameters header.
            var balance = await Client(host).GetBalanceAsync(new BalanceRequest { AccountNumber = " 12/34 ", AccountType = "DDA", ManagementCode = "M1", CustomerId = "7" });

            Assert.Equal(10.5m, balance.AvailableBalance);
            var r = host.Requests.Single();
            Assert.Equal("/Accounts/12%2F34/balance?accountType=DDA", r.Path);
            Assert.Equal("BankX", r.Headers["BankName"]);
            Assert.Equal("Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes("bis:pw")), r.Headers["Authorization"]);
            Assert.Equal("bank-token", r.Headers["Token"]);
            var extra = JObject.Parse(r.Headers["BankAdditionalParameters"]);
            Assert.Equal("M1", (string)extra["managementCode"]);
            Assert.Equal("7", (string)extra["customerId"]);
        }
    }

    [Theory]
    [InlineData("55", 500, "bank down")]
    [InlineData("55", 200, "AvailableBalance")] // a reply without AvailableBalance is refused
    [InlineData("  ", 200, "Account number is required")]
    public async Task Balance_failures_name_the_bank(string account, int status, string expected)
    {
        using (var host = new LocalHost(r => LocalHost.Reply(status, status == 200 ? "{\"LedgerBalance\":1}" : "bank down")))
        {
            var ex = await Assert.ThrowsAsync<Exception>(() => Client(host).GetBalanceAsync(new BalanceRequest { AccountNumber = account }));
            Assert.StartsWith("Error getting balance from BankX.", ex.Message);
            Assert.Contains(expected, ex.Message);
        }
    }

    [Fact]
    public async Task Stop_payment_posts_amount_as_currency_text()
    {
        using (var host = new LocalHost(r => LocalHost.Reply(200, "{\"BankKey\":\"K9\"}")))
        {
            // The stop-payment path uses lowercase "accounts", unlike the balance path, and the
            // request is a POST.
            var reply = await Client(host).StopPayment(new StopPaymentRequest { BankAccountNumber = "123", CheckNumber = "1001", Amount = 12.5m });

            Assert.Equal("K9", reply.BankKey);
            var r = host.Requests.Single();
            Assert.Equal("POST /accounts/123/StopPayment", r.Method + " " + r.Path);
            // The amount 12.5 is sent as text with two decimals, "12.50".
            Assert.Equal("12.50", (string)JObject.Parse(r.Body)["Amount"]);
        }
    }

    [Fact]
    public async Task Stop_payment_amount_keeps_its_decimal_point_on_a_comma_culture()
    {
        var culture = System.Threading.Thread.CurrentThread.CurrentCulture;
        // A culture whose decimal separator is a comma still gives a point, with no thousands
        // grouping, so 1234.5 is sent as "1234.50".
        System.Threading.Thread.CurrentThread.CurrentCulture = new System.Globalization.CultureInfo("de-DE");
        try
        {
            using (var host = new LocalHost(r => LocalHost.Reply(200, "{\"BankKey\":\"K9\"}")))
            {
                await Client(host).StopPayment(new StopPaymentRequest { BankAccountNumber = "123", CheckNumber = "1001", Amount = 1234.5m });

                Assert.Equal("1234.50", (string)JObject.Parse(host.Requests.Single().Body)["Amount"]);
            }
        }
        finally
        {
            System.Threading.Thread.CurrentThread.CurrentCulture = culture;
        }
    }

    [Fact]
    public async Task Transactions_are_asked_for_by_day_and_page_and_come_back_as_one_page()
    {
        var page = "{\"PageIndex\":2,\"PageSize\":100,\"TotalCount\":1,\"Data\":[{\"Date\":\"2024-03-05T00:00:00\",\"Description\":\"Dues\",\"CheckNumber\":\"77\",\"Amount\":5.25}]}";
        using (var host = new LocalHost(r => LocalHost.Reply(200, page)))
        {
            // FromDate's time of day is dropped and only the day is sent. PageSize is not set on
            // the request, and it goes out as 100.
            var pages = await Client(host).GetTransactionsAsync(new PendingTransactionsRequest
            { AccountNumber = "9", FromDate = new DateTime(2024, 3, 1, 15, 0, 0), ToDate = new DateTime(2024, 3, 5), PageIndex = 2 });

            Assert.Equal("/Accounts/9/Transactions?fromDate=2024-03-01&toDate=2024-03-05&pageIndex=2&pageSize=100", host.Requests.Single().Path);
            // The reply comes back as a list holding one page, with its data rows parsed.
            var only = pages.Single();
            Assert.Equal(2, only.PageIndex);
            Assert.Equal(5.25m, only.Data.Single().Amount);
        }
    }
}

public class TokenClientTests
{
    [Theory]
    [InlineData("https://bank/;oauth/authorize?redirect_uri=https%3A%2F%2Fapp%2Fcb;;", "https://bank/oauth/authorize?redirect_uri=https%3A%2F%2Fapp%2Fcb&client_id=c%201", "https://app/cb", "authorization_code", "refresh_token")]
    [InlineData("https://bank/;authorize;code;refresh", "https://bank/authorize?client_id=c%201", null, "code", "refresh")]
    [InlineData(null, null, null, "authorization_code", "refresh_token")]
    public void Truist_settings_are_read_from_the_partner_base_url(string baseUrl, string authorizeUrl, string redirectUri, string grantAuthorization, string grantRefresh)
    {
        var client = new TruistClient(new IntegrationPartner { BaseUrl = baseUrl, ClientId = "c 1" });

        Assert.Equal(authorizeUrl, client.AuthorizeUrl);
        Assert.Equal(redirectUri, client.RedirectUri);
        Assert.Equal(grantAuthorization, client.GrantTypeAuthorization);
        Assert.Equal(grantRefresh, client.GrantTypeRefresh);
    }

    [Fact]
    public void Truist_refresh_sends_client_credentials_and_reads_tokens()
    {
        using (var host = new LocalHost(r => LocalHost.Reply(200, "{\"access_token\":\"A\",\"refresh_token\":\"R2\",\"refresh_token_expires_in\":\"3600\"}")))
        {
            // The suffix ";a;g;rt" makes "rt" the refresh grant type, and GetTokenAsync gets R1 as
            // the refresh token to send.
            var token = new TruistClient(new IntegrationPartner { BaseUrl = host.Url + ";a;g;rt", ClientId = "id", ClientSecret = "s" }).GetTokenAsync("R1");

            // The refresh-token lifetime is kept as text, not parsed into a number.
            Assert.Equal(new[] { "A", "R2", "3600" }, new[] { token.AccessToken, token.RefreshToken, token.RefreshTokenTTL });
            var r = host.Requests.Single();
            Assert.Equal("/token", r.Path);
            // The client id and secret go in Basic authorization, and the form body carries the
            // refresh token followed by the grant type.
            Assert.Equal("Basic " + Convert.ToBase64String(Encoding.ASCII.GetBytes("id:s")), r.Headers["Authorization"]);
            Assert.Equal("refresh_token=R1&grant_type=rt", r.Body);
        }
    }

    [Theory]
    [InlineData("", "grant_type=refresh&state=s1&scope=openid&redirect_uri=https%3A%2F%2Fapp&client_id=c&client_secret=sec&refresh_token=stored")]
    [InlineData("abc", "grant_type=auth&state=s1&scope=openid&redirect_uri=https%3A%2F%2Fapp&client_id=c&client_secret=sec&code=abc")]
    public void Bank_united_exchanges_a_code_or_refreshes_the_stored_token(string code, string body)
    {
        using (var host = new LocalHost(r => LocalHost.Reply(200, "{\"access_token\":\"A\"}")))
        {
            var partner = new IntegrationPartner { BaseUrl = host.Url + ";x?state=s1&redirect_uri=https%3A%2F%2Fapp&client_id=c;auth;refresh", ClientSecret = "sec", Token = "stored" };

            Assert.Equal("A", new BankUnitedClient(partner).GetTokenAsync(code).AccessToken);
            Assert.Equal(body, host.Requests.Single().Body);
        }
    }

    [Fact]
    public void Token_failures_are_rethrown_with_the_bank_reply()
    {
        using (var host = new LocalHost(r => LocalHost.Reply(401, "bad client")))
        {
            var ex = Assert.Throws<Exception>(() => new VelberelClient(new IntegrationPartner { BaseUrl = host.Url }).GetTokenAsync());
            // A 401 reply surfaces as an Exception whose message ends with the reply body.
            Assert.EndsWith("Exception: bad client", ex.Message);
        }
    }
}
