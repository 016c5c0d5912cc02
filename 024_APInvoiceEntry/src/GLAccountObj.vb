''' <summary>
''' A GL account as the account lookups (frmReclassExpense, InvoiceEntryGridLookup) list it: the account's
''' ID (ValueMember "ID") and its "number - name" text (DisplayMember "Account").
''' </summary>
Public Class GLAccountObj
    Public Sub New(iID As Integer, sAccount As String)
        ID = iID
        Account = sAccount
    End Sub

    Public Property ID As Integer
    Public Property Account As String

    Public Overrides Function ToString() As String
        Return Account
    End Function
End Class
