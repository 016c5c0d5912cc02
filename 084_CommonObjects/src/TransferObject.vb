' Turns data rows into parent and child payment objects for selection in a grid. Each
' ParentTransferObject takes client, payee and account fields from one row, and each
' ChildTransferObject takes one payment's date, amount, ID and invoice number. A parent's
' ChildRows holds DataGridViewRow items whose Tag carries a ChildTransferObject, and Total reads
' those tags, so rows must be tagged before totals are read.
Imports System.Windows.Forms
Imports AlmeVo.xNullFunctions
Public Class ParentTransferObject

    Private mClientName As String = ""
    Private mClientID As Integer = 0
    Private mPayee As String = ""
    Private mPayeeID As Integer = 0
    Private mPaymentID As Integer = 0
    Private mCombinePayments As Boolean = True
    Private mPayeeType As Integer = 0
    ''' <summary>
    ''' Holds grid rows rather than child objects; Total converts each row's Tag to
    ''' ChildTransferObject, so every item must be a DataGridViewRow tagged that way.
    ''' </summary>
    Private mARChildRows As ArrayList
    Private mSelected As Boolean = True
    Private mHiddenExpenseGLAccountID As Integer = 0
    Private mClientCDAPGLAccountID As Integer = 0
    Private mBankAccountNumber As String = ""
    Private mAccountNumber As String = ""
    Private mRoutingNumber As String = ""

    ''' <summary>
    ''' Every column read without a check below must exist in the row's table, or the DataRow
    ''' indexer throws; only the bank fields are optional and keep their empty-string defaults when
    ''' absent.
    ''' </summary>
    Sub New(ByVal dr As DataRow)
        mClientName = sNull(dr("ClientName"), vbNullString, True)
        mClientID = iNull(dr("ClientID"), vbNullString, True)
        mPayee = sNull(dr("Payee"), vbNullString, True)
        mPayeeID = iNull(dr("PayeeID"), vbNullString, True)
        mPayeeType = iNull(dr("PayeeType"), vbNullString, True)
        mClientCDAPGLAccountID = iNull(dr("AccountID"), vbNullString, True)
        mPaymentID = iNull(dr("Paymentid"), vbNullString, True)
        mCombinePayments = bNull(dr("CombinePayments"), vbNullString, True)
        ' A fresh empty list, so Total returns 0 until tagged rows are added.
        mARChildRows = New ArrayList
        If dr.Table.Columns.Contains("BankAccountNumber") = True Then
            mBankAccountNumber = sNull(dr("BankAccountNumber"), vbNullString, True)
        End If

        ' AccountNumber is read from the same BankAccountNumber column, so both start equal and
        ' differ only after a setter changes one.
        If dr.Table.Columns.Contains("BankAccountNumber") = True Then
            mAccountNumber = sNull(dr("BankAccountNumber"), vbNullString, True)
        End If

        If dr.Table.Columns.Contains("RoutingNumber") = True Then
            mRoutingNumber = sNull(dr("RoutingNumber"), vbNullString, True)
        End If

    End Sub

    Public Property Selected As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal value As Boolean)
            mSelected = value
        End Set
    End Property

    Public Property ChildRows As ArrayList
        Get
            Return mARChildRows
        End Get
        Set(ByVal value As ArrayList)
            mARChildRows = value
        End Set
    End Property


    Public ReadOnly Property ClientID As Integer
        Get
            Return mClientID
        End Get
    End Property

    Public ReadOnly Property ClientName() As String
        Get
            Return mClientName
        End Get
    End Property

    Public ReadOnly Property Payee() As String
        Get
            Return mPayee
        End Get
    End Property
    Public ReadOnly Property PayeeID1() As Integer
        Get
            Return mPayeeID
        End Get
    End Property

    Public ReadOnly Property CombinePayments() As Boolean
        Get
            Return mCombinePayments
        End Get
    End Property

    Public ReadOnly Property PayeeType As Integer
        Get
            Return mPayeeType
        End Get
    End Property

    Public Property HiddenExpenseGLAccountID As Integer
        Get
            Return mHiddenExpenseGLAccountID
        End Get
        Set(ByVal value As Integer)
            mHiddenExpenseGLAccountID = value
        End Set
    End Property

    Public Property ClientCDAPGLAccountID As Integer
        Get
            Return mClientCDAPGLAccountID
        End Get
        Set(ByVal value As Integer)
            mClientCDAPGLAccountID = value
        End Set
    End Property

    ''' <summary>
    ''' Adds Amount for selected children only, using the implicit Total return variable: with
    ''' tagged amounts 100.00 (selected), 25.50 (cleared) and 10.00 (selected) the result is 110.00;
    ''' an empty list gives 0.
    ''' </summary>
    Public Function Total() As Decimal
        Total = 0
        For Each row As DataGridViewRow In mARChildRows
            ' The Tag is converted implicitly; a Tag of another type fails the conversion, and an
            ' untagged row leaves cto as Nothing, which throws on the Selected check.
            Dim cto As ChildTransferObject = row.Tag
            If cto.Selected Then
                Total += cto.Amount
            End If
        Next
    End Function

    Public Function TotalDisplay() As String
        ' FormatCurrency applies the current culture's currency symbol with two decimals, e.g. 110
        ' becomes $110.00 under an en-US culture.
        Return FormatCurrency(Total(), 2).ToString()
    End Function

    Public Property BankAccountNumber() As String
        Get
            Return mBankAccountNumber
        End Get
        Set(ByVal Value As String)
            mBankAccountNumber = Value
        End Set
    End Property

    Public Property AccountNumber() As String
        Get
            Return mAccountNumber
        End Get
        Set(ByVal value As String)
            mAccountNumber = value
        End Set
    End Property

    Public Property RoutingNumber() As String
        Get
            Return mRoutingNumber
        End Get
        Set(ByVal value As String)
            mRoutingNumber = value
        End Set
    End Property

End Class


''' <summary>
''' One payment row; its Selected flag decides whether its Amount counts in the parent's Total.
''' </summary>
Public Class ChildTransferObject
    Private mPaymentDate As Date
    Private mAmount As Decimal = 0
    Private mPaymentID As Integer = 0
    Private mSelected As Boolean = True
    Private mInvoiceNumber As String = ""

    Sub New(ByVal dr As DataRow)
        mPaymentDate = dNull(dr("PaymentDate"), vbNullString, True)
        mAmount = decNull(dr("Amount"), vbNullString, True)
        mPaymentID = iNull(dr("PaymentID"), vbNullString, True)
        mInvoiceNumber = sNull(dr("InvoiceNumber"), vbNullString, True)
    End Sub

    ''' <summary>
    ''' The only writable member, so the selection can change after construction while the payment
    ''' values cannot.
    ''' </summary>
    Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property

    ReadOnly Property InvoiceNumber() As String
        Get
            Return mInvoiceNumber
        End Get
    End Property

    ReadOnly Property PaymentDate() As Date
        Get
            Return mPaymentDate
        End Get
    End Property

    ReadOnly Property Amount() As Decimal
        Get
            Return mAmount
        End Get
    End Property

    ReadOnly Property PaymentID() As Integer
        Get
            Return mPaymentID
        End Get
    End Property

End Class
