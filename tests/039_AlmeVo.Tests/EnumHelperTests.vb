' Checks the enum helpers that read a named value from a member's custom attribute and that turn a
' member name into display text.
Imports Xunit
Imports AlmeVo

Public Class EnumHelperTests

    ''' <summary>
    ''' Name matching ignores case. A name that doesn't match, a member without the value, or an
    ''' undefined number such as 99 gives Nothing, but a Nothing name still reads MutualPay's value.
    ''' </summary>
    <Theory>
    <InlineData(Enums.PaymentTypes.ACH, "ApValue", "128")>
    <InlineData(Enums.PaymentTypes.API, "apvalue", "8192")>
    <InlineData(Enums.PaymentTypes.MutualPay, Nothing, "2048")>
    <InlineData(Enums.PaymentTypes.ACH, "Other", Nothing)>
    <InlineData(Enums.PaymentTypes.Online, "ApValue", Nothing)>
    <InlineData(99, "ApValue", Nothing)>
    Public Sub GetValueFromCustomAttribute_ReadsNamedValue(value As Enums.PaymentTypes, name As String, expected As String)
        Assert.Equal(expected, GetValueFromCustomAttribute(value, name))
    End Sub

    <Theory>
    <InlineData("CashiersCheck", "Cashier's Check")>
    <InlineData("Check", "Check")>
    Public Sub GetNameFromEnum_GivesDisplayText(name As String, expected As String)
        Assert.Equal(expected, Enums.GetNameFromEnum(name))
    End Sub

End Class
