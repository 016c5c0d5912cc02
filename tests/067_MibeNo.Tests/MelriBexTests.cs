/*
 * Tests the check-image client against a local HTTP host. The tests cover fetching both sides of a
 * check, reporting a missing image, refusing incomplete keys, and building query strings from
 * request objects.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Text;
using MibeNo;
using MibeNo.Helpers;
using MibeNo.Models;
using Tests;
using Xunit;

public class MelriBexTests
{
    /// <summary>
    /// Builds a PNG one pixel high and of the given width, as Base64, so each decoded side can be
    /// told apart by its width.
    /// </summary>
    private static string Png(int width)
    {
        using (var bmp = new Bitmap(width, 1))
        using (var ms = new MemoryStream())
        {
            bmp.Save(ms, ImageFormat.Png);
            return Convert.ToBase64String(ms.ToArray());
        }
    }

    [Fact]
    public void Check_image_is_asked_by_query_and_both_sides_decoded()
    {
        var reply = "{\"frontImage\":\"" + Png(3) + "\",\"backImage\":\"" + Png(2) + "\",\"fileType\":\"png\"}";
        using (var host = new LocalHost(r => LocalHost.Reply(200, reply)))
        {
            var image = new MelriBexIntegratedBank(host.Url).GetApCheckImage("P 1", "H", "123", new DateTime(2024, 3, 5), "1001");

            Assert.Equal(3, image.FrontOfCheck.Width);
            Assert.Equal(2, image.BackOfCheck.Width);
            // The keys go in the query string with the date as year-month-day and the space in the
            // PMC coupon escaped as %20.
            Assert.Equal("/ap/checkimage?bankAccountNumber=123&date=2024-03-05&checkNumber=1001&pmcCouponId=P%201&hoaCouponId=H", host.Requests.Single().Path);
        }
    }

    [Theory]
    [InlineData(200, "{\"frontImage\":\"x\"}")]  // one side only
    [InlineData(404, "")]
    public void Missing_image_is_reported_as_none(int status, string reply)
    {
        using (var host = new LocalHost(r => LocalHost.Reply(status, reply)))
        {
            // A reply with only the front side counts as no image, and so does a 404; either case
            // makes exactly one request.
            Assert.False(new MelriBexIntegratedBank(host.Url).HasApCheckImage("P", "H", "123", new DateTime(2024, 3, 5), "1001"));
            Assert.Single(host.Requests);
        }
    }

    [Fact]
    public void Check_image_needs_every_key()
    {
        // DateTime.MinValue counts as an unset date, so the call is refused.
        Assert.Throws<ArgumentException>(() => new MelriBexIntegratedBank("http://localhost/").GetApCheckImage("P", "H", "123", DateTime.MinValue, "1001"));
    }

    [Fact]
    public void Query_string_skips_unset_values_and_uses_json_names()
    {
        // Unset properties are left out, and names come from the JSON property names in camel
        // case.
        var query = new HttpHelper().BuildQueryString(new ApCheckApiRequest { PmcCouponId = "P", CheckNumber = "7" });

        Assert.Equal("?checkNumber=7&pmcCouponId=P", query);
    }

    [Fact]
    public void Query_string_skips_zero_and_false()
    {
        // Zero and false count as unset just like null, so only page=2 remains.
        Assert.Equal("?page=2", new HttpHelper().BuildQueryString(new { count = 0, page = 2, hold = false }));
    }

    [Fact]
    public void Query_string_escapes_values_and_extends_a_query_already_in_the_url()
    {
        var url = new StringBuilder("http://localhost/ap/checkimage?page=2");
        // Appends with & to the query already in the URL, escaping a space as %20 and & as %26.
        new HttpHelper().BuildQueryString(url, new ApCheckApiRequest { HoaCouponId = "Oak & Elm", CheckNumber = "7" });

        Assert.Equal("http://localhost/ap/checkimage?page=2&checkNumber=7&hoaCouponId=Oak%20%26%20Elm", url.ToString());
    }
}
