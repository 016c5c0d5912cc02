' Table-driven checks of shared helpers: currency rounding per option, account masking under a
' global setting, matching a payment's account against an account plus suffix, the month prefix of
' billing text, integer list parsing, and the campaign chosen for a coupon type.
Imports Common_Objects
Imports Xunit

Public Class MoneyTests
    ''' <summary>
    ''' Halves round up: 12.50 gives 13 but -12.50 gives -12. Rounding down goes toward negative, so
    ''' -12.30 gives -13. Without rounding, 10.125 keeps two places as 10.12.
    ''' </summary>
    <Theory>
    <InlineData(BillingRecord.RoundingOptions.DoNotRound, "10.125", "10.12")>
    <InlineData(BillingRecord.RoundingOptions.RoundToNearestDollar, "12.50", "13")>
    <InlineData(BillingRecord.RoundingOptions.RoundToNearestDollar, "-12.50", "-12")>
    <InlineData(BillingRecord.RoundingOptions.RoundUpToWholeDollar, "12.01", "13")>
    <InlineData(BillingRecord.RoundingOptions.RoundUpToWholeDollar, "12.00", "12")>
    <InlineData(BillingRecord.RoundingOptions.RoundDownToWholeDollar, "-12.30", "-13")>
    Public Sub RoundCurrency_AppliesTheRoundingOption(opt As BillingRecord.RoundingOptions, amount As String, expected As String)
        ' Invariant parsing keeps the decimal point meaning the same on every machine.
        Dim inv = Globalization.CultureInfo.InvariantCulture
        Assert.Equal(Decimal.Parse(expected, inv), Globals.RoundCurrency(opt, Decimal.Parse(amount, inv)))
    End Sub
End Class

Public Class AccountNumberTests
    <Theory>
    <InlineData(True, "123456789", "*****6789")>
    <InlineData(True, "1234", "1234")>
    <InlineData(False, "123456789", "123456789")>
    Public Sub ValidateToShowLast4Digits_MasksOnlyWhenTheSettingIsOn(showLast4 As Boolean, account As String, expected As String)
        ' The setting is shared static state, so it is restored after each case.
        Dim before = Globals.gOnlyShowLast4Digits
        Try
            Globals.gOnlyShowLast4Digits = showLast4
            Assert.Equal(expected, Globals.ValidateToShowLast4Digits(account))
        Finally
            Globals.gOnlyShowLast4Digits = before
        End Try
    End Sub

    ''' <summary>
    ''' "ab127" matches account "AB12" with suffix 7 regardless of letter case; a bare "AB12"
    ''' matches only for the default account, and "ab128" never matches.
    ''' </summary>
    <Theory>
    <InlineData("ab127", False, True)>
    <InlineData("AB12", True, True)>
    <InlineData("AB12", False, False)>
    <InlineData("ab128", True, False)>
    Public Sub MatchWithCynoViaAccountNumbers_NeedsTheTAcctSuffixUnlessDefault(paymentAccount As String, isDefault As Boolean, expected As Boolean)
        Dim payments As New List(Of ScheduledPayments) From {New ScheduledPayments With {.accountNumber = paymentAccount}}
        Assert.Equal(expected, Globals.MatchWithCynoViaAccountNumbers("AB12", 7, isDefault, payments))
    End Sub
End Class

Public Class DateAndListTests
    <Fact>
    Public Sub GetPrefix_NamesTheMonthAndYear()
        ' The day is ignored, and only the month name and year lead the prefix.
        Assert.Equal("March 2024 - ", BillingRecord.GetPrefix(New Date(2024, 3, 15)))
    End Sub

    <Fact>
    Public Sub IntLists_DropEntriesThatDoNotParse()
        ' "x" is dropped and " 3" still parses, and the result joins without spaces.
        Assert.Equal("1,3", CommonFunctions.IntListToString(CommonFunctions.StringToIntList("1,x, 3")))
    End Sub

    <Theory>
    <InlineData(AlmeVo.Enums.CouponTypes.Earn, AlmeVo.Enums.QrCampaigns.SDNP)>
    <InlineData(AlmeVo.Enums.CouponTypes.SouthData, AlmeVo.Enums.QrCampaigns.Coupon)>
    Public Sub GetCampaignByCouponFormat_SendsRewardCouponsToSdnp(coupon As AlmeVo.Enums.CouponTypes, expected As AlmeVo.Enums.QrCampaigns)
        Assert.Equal(expected, QRGenerator.GetCampaignByCouponFormat(coupon))
    End Sub
End Class
