/*
 * Drives the payable and check resources against a LocalHost that answers the sign-in path with a
 * token document and every other path with one fixed reply. Each test calls both the synchronous
 * and the async form of a method and checks that both reach the server the same way.
 */
using System.Linq;
using System.Threading.Tasks;
using TALBERO.DataVault.Sdk;
using Tests;
using Xunit;

public class PayableAndCheckResourceTests
{
    private const string Token = "<AuthResult><Status>Success</Status><Token>T1</Token></AuthResult>";

    /// <summary>
    /// Requests are told apart only by how the path ends, so any path ending in /auth/token gets
    /// the token and all others get the data reply.
    /// </summary>
    private static LocalHost Host(string dataReply, string dataType) => new LocalHost(r =>
        r.Path.EndsWith("/auth/token") ? LocalHost.Reply(200, Token, "application/xml") : LocalHost.Reply(200, dataReply, dataType));

    private static ApiTaskConfig Config(LocalHost host) => new ApiTaskConfig { BaseUrl = host.Url, ClientID = "id", ClientSecret = "s" };

    [Fact]
    public async Task Token_with_template_sends_the_payment_number_under_its_own_key()
    {
        using (var host = Host("<Result><Count>0</Count></Result>", "application/xml"))
        {
            var payables = new PayableResource(Config(host));
            var request = new NewPayableTransactionWithTemplate { PaymentNumber = 4711, Amount = 12.5m };

            payables.TokenWithTemplate(request);
            await payables.TokenWithTemplateAsync(request);

            // Token posts are found by a path ending in /token while leaving out the sign-in path,
            // which ends the same way; a count of two means one post per call.
            var posts = host.Requests.Where(r => r.Path.EndsWith("/token") && !r.Path.EndsWith("/auth/token")).ToList();
            Assert.Equal(2, posts.Count);
            Assert.All(posts, p => Assert.EndsWith("&PaymentNumber=4711", p.Body));
            Assert.All(posts, p => Assert.DoesNotContain("PayeeNumber", p.Body));
        }
    }

    [Fact]
    public async Task Check_image_comes_with_its_content_type_from_both_calls()
    {
        using (var host = Host("PNGDATA", "image/png"))
        {
            var checks = new CheckResource(Config(host));

            var image = checks.File(5);
            var imageAsync = await checks.FileAsync(5);

            Assert.True(image.Succeeded && imageAsync.Succeeded);
            Assert.Equal("PNGDATA", System.Text.Encoding.ASCII.GetString(imageAsync.File));
            Assert.Equal("image/png", image.FileType);
            Assert.Equal("image/png", imageAsync.FileType);
        }
    }
}
