/*
 * Checks the payer resource's HTTP exchange: sign-in before data, form encoding of posted fields,
 * parsing of result and error documents, and retrying after a refused token. LocalHost answers the
 * sign-in path with a token and every other path with a fixed body and status. Its Requests list
 * lets the tests assert on order, paths, bodies and headers.
 */
using System.Linq;
using TALBERO.DataVault.Sdk;
using Tests;
using Xunit;

public class PayerResourceTests
{
    private const string Token = "<AuthResult><Status>Success</Status><Token>T1</Token></AuthResult>";

    private static LocalHost Host(string dataReply, int dataStatus = 200) => new LocalHost(r =>
        r.Path.EndsWith("/auth/token") ? LocalHost.Reply(200, Token, "application/xml") : LocalHost.Reply(dataStatus, dataReply, "application/xml"));

    /// <summary>
    /// The ampersand in the client id checks that form values are URL-encoded; it is expected as
    /// %26 in the sign-in body.
    /// </summary>
    private static PayerResource Payers(LocalHost host) => new PayerResource(new ApiTaskConfig { BaseUrl = host.Url, ClientID = "id&1", ClientSecret = "s" });

    [Fact]
    public void List_signs_in_then_reads_the_payers()
    {
        using (var host = Host("<Result><Count>1</Count><Data><Payer><AccountNumber>A-1</AccountNumber><FullName>Ann Lee</FullName><AmountDue>12.5</AmountDue></Payer></Data></Result>"))
        {
            var result = Payers(host).List();

            Assert.True(result.Succeeded && result.HasData);
            Assert.Equal("Ann Lee", result.Data.Single().FullName);
            Assert.Equal(12.5m, result.Data.Single().AmountDue);
            // Only two requests are expected, so a successful list signs in once and makes a
            // single data call.
            Assert.Equal(new[] { "POST /v1/auth/token", "GET /v1/payer/list" }, host.Requests.Select(r => r.Method + " " + r.Path));
            Assert.Equal("client_id=id%261&client_secret=s", host.Requests[0].Body);
            Assert.Equal("Bearer T1", host.Requests[1].Headers["Authorization"]);
        }
    }

    [Fact]
    public void Add_posts_every_payer_field()
    {
        using (var host = Host("<Result><Count>1</Count><Data><Payer><FullName>Ann Lee</FullName></Payer></Data></Result>"))
        {
            var result = Payers(host).Add(new NewPayer { CompanyID = "C1", FullName = "Ann Lee", AmountDue = 12.5m, HoldIndicator = HoldIndicator.Hold });

            Assert.Equal("Ann Lee", result.Data.FullName);
            var post = host.Requests.Last();
            Assert.Equal("/v1/payer/upsert", post.Path);
            // Unset string fields still appear with empty values, and the space in the name is
            // written as a plus sign, as form encoding does.
            Assert.StartsWith("CompanyID=C1&AssociationID=&AccountNumber=&LastName=&FirstName=&FullName=Ann+Lee&AmountDue=12.5&", post.Body);
            Assert.EndsWith("&HoldIndicator=HOLD", post.Body);
        }
    }

    [Fact]
    public void Error_reply_is_handed_back()
    {
        using (var host = Host("<Error><ErrorCode>12</ErrorCode><ErrorMessage>No payers</ErrorMessage></Error>", 400))
        {
            var result = Payers(host).List();

            Assert.False(result.Succeeded);
            // A 400 status with an Error document gives a failed result whose code and message
            // come from that document.
            Assert.Equal(12, result.Error.ErrorCode);
            Assert.Equal("No payers", result.Error.ErrorMessage);
        }
    }

    [Fact]
    public void Refused_token_is_renewed_at_most_three_times()
    {
        // Every data call gets 401. Six requests, three of them sign-ins, mean each of three
        // attempts signs in and then makes one data call before the result fails.
        using (var host = Host("", 401))
        {
            var result = Payers(host).List();

            Assert.False(result.Succeeded);
            Assert.Equal(6, host.Requests.Count);
            Assert.Equal(3, host.Requests.Count(r => r.Path == "/v1/auth/token"));
        }
    }
}
