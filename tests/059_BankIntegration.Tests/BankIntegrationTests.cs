/*
 * Checks the bank integration factory, which picks a connector class by partner ID and refuses
 * unknown or null partners. It also checks two helpers: lockbox external IDs padded with zeros to
 * ten digits, and the check-image converter's refusal of text that is not an image.
 */
using System;
using System.IO;
using BankIntegration;
using BankIntegration.Models;
using BankIntegrationPartner = Integrations.Banking.BankIntegrationPartner;
using Xunit;

public class BankIntegrationTests
{
    [Theory]
    [InlineData(1, "MelriBexIntegratedBank")]
    [InlineData(2, "MutualPay")]
    public void Factory_builds_the_partner_connector(int partnerId, string type)
    {
        var partner = new BankIntegrationPartner { IntegrationPartnerID = partnerId, BaseUrl = "http://localhost/", ClientId = "c", ClientSecret = "s" };

        Assert.Equal(type, BankIntegrationFactory.GetIntegratedBank(partner).GetType().Name);
    }

    [Fact]
    public void Factory_refuses_unknown_partners()
    {
        // The message for an unknown partner names its ID in the form (ID: 9).
        Assert.Contains("(ID: 9)", Assert.Throws<NotImplementedException>(() => BankIntegrationFactory.GetIntegratedBank(new BankIntegrationPartner { IntegrationPartnerID = 9 })).Message);
        Assert.Throws<ArgumentNullException>(() => BankIntegrationFactory.GetIntegratedBank(null));
    }

    [Theory]
    [InlineData(4521L, "0000004521")]
    [InlineData(12345678901L, "12345678901")]
    public void External_id_is_padded_to_ten_digits(long id, string expected)
    {
        // An ID of eleven digits is longer than the width, so it is kept whole rather than cut.
        Assert.Equal(expected, new LockboxRecord { ExternalId = id }.GetExternalId());
    }

    [Theory]
    [InlineData("", typeof(ArgumentNullException))]
    [InlineData("not base64!", typeof(InvalidDataException))]
    public void Check_image_text_that_is_no_image_is_refused(string text, Type error)
    {
        // Empty text fails as a null argument, and text that is not valid Base64 fails as invalid
        // data.
        Assert.IsType(error, Record.Exception(() => CheckImage.ConvertToBitmap(text)));
    }
}
