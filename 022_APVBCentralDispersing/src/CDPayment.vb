Imports AlmeVo.xNullFunctions

''' <summary>
''' A central disbursing payment waiting to go out or posted (a row of [LoadPendingCDPayments]): one check
''' to a payee, paid from AccountID, with the invoices it pays (ChildItems, rows of
''' [LoadPendingCDPaymentDetails] whose CDInvoiceID is its ID). Selected is the pick in the payment lists,
''' on until the user clears it.
''' </summary>
Public Class CDPayment
    Public Sub New(dr As DataRow)
        ID = iNull(Col(dr, "CDInvoiceID", "ID"))
        CheckPayeeName = sNull(Col(dr, "PayeeName", "CheckPayeeName"))
        Amount = decNull(Col(dr, "Amount"))
        PayeeID = iNull(Col(dr, "PayeeID"))
        PayeeType = CType(iNull(Col(dr, "PayeeType")), AlmeVo.Enums.ObjectTypes)
        AccountID = iNull(Col(dr, "AccountID"))
        GLTransactionID = iNull(Col(dr, "GLTransactionID"))
    End Sub

    ''' <summary>The first of the columns the row holds (Nothing when it holds none).</summary>
    Friend Shared Function Col(dr As DataRow, ParamArray names() As String) As Object
        For Each n In names
            If dr.Table.Columns.Contains(n) Then Return dr(n)
        Next
        Return Nothing
    End Function

    Public Property ID As Integer
    Public Property CheckPayeeName As String
    Public Property Amount As Decimal
    Public ReadOnly Property AmountDisplay As String
        Get
            Return FormatCurrency(Amount)
        End Get
    End Property
    Public Property PayeeID As Integer
    Public Property PayeeType As AlmeVo.Enums.ObjectTypes
    Public Property AccountID As Integer
    Public Property GLTransactionID As Integer
    Public Property Selected As Boolean = True
    Public Property ChildItems As New ArrayList
End Class

''' <summary>One invoice a central disbursing payment pays (a row of [LoadPendingCDPaymentDetails]).</summary>
Public Class CDPaymentItem
    Public Sub New(dr As DataRow)
        PaymentID = iNull(CDPayment.Col(dr, "PaymentID", "InvoiceID"))
        Amount = decNull(CDPayment.Col(dr, "Amount"))
        ClientID = iNull(CDPayment.Col(dr, "ClientID"))
        ClientName = sNull(CDPayment.Col(dr, "ClientName"))
        ClientCode = sNull(CDPayment.Col(dr, "ClientCode"))
        InvoiceNumber = sNull(CDPayment.Col(dr, "InvoiceNumber"))
        ExpenseGLAccountID = iNull(CDPayment.Col(dr, "ExpenseGLAccountID"))
    End Sub

    ''' <summary>The invoice paid (the payment application's invoice).</summary>
    Public Property PaymentID As Integer
    Public Property Amount As Decimal
    Public Property ClientID As Integer
    Public Property ClientName As String
    Public Property ClientCode As String
    Public Property InvoiceNumber As String
    Public Property ExpenseGLAccountID As Integer
End Class
