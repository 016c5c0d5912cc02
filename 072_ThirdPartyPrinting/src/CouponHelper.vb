''' <summary>
''' The coupon pages of one account collected for one PDF to mail: the client, the account, the
''' recipient's address, the pages (PDFItems) and, once written, the PDF's path (Filename).
''' </summary>
Public Class CouponHelper
    Public Sub New()
    End Sub

    Public Sub New(clientID As Integer, accountNumber As String, recipientAddress As CommonClasses.Address)
        Me.ClientID = clientID
        Me.AccountNumber = accountNumber
        Me.RecipientAddress = recipientAddress
    End Sub

    Public Property ClientID As Integer
    Public Property AccountNumber As String = ""
    Public Property RecipientAddress As CommonClasses.Address
    Public Property PDFItems As New ArrayList
    ''' <summary>The written PDF; empty until the pages are written.</summary>
    Public Property Filename As String = ""
End Class
