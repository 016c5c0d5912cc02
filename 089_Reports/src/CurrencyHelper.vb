''' <summary>
''' Turns a decimal into currency text: condensed mode rounds to whole units and puts negatives in
''' parentheses, and otherwise the culture's currency format with two decimals is used.
''' </summary>
Public Class CurrencyHelper
    Public Shared Function IFormatCurrency(ByVal value As Decimal, ByVal useCondensedCurrencyFormatting As Boolean) As String

        If useCondensedCurrencyFormatting Then
            'Do custom formatting
            Dim formattedValue As String = value.ToString("#,0")
            If value < 0 Then
                ' Negatives become "(1,235)".
                formattedValue = "(" & formattedValue.Replace("-", "") & ")"
            End If
            Return formattedValue
        Else
            Return FormatCurrency(value, 2)
        End If
    End Function
End Class
