' Builds a three-level structure for paying invoices. A ClientAccountCollection holds
' AccountPaymentCollection objects in Accounts. Each of those holds PaymentItem objects in
' PaymentItems, and each PaymentItem holds InvoiceViewerRecord entries in Invoices. Totals roll
' upward: ClientAccountCollection.Amount sums each account's Amount, and each account's Amount
' sums PaymentItem.Amount(True). Every class opens its own CaliberData.Data from the settings
' given to its constructor, uses it for lazy stored-procedure lookups that keep only the first
' returned row, and disposes it in Dispose. Reading any Amount can sort invoice lists and rewrite
' credit amounts in place, so totals read before CreateInvoices change the invoices it builds.
Imports AlmeVo
Imports CaliberData
Imports CommonClasses
Public Class PaymentItem
    Implements IDisposable

    Private mPayeeName As String
    Private mPayeeType As Enums.ObjectTypes
    Private mPayeeID As Integer
    Private mPayeeAddress As Address
    ''' <summary>
    ''' Amount, Row and CreateInvoices each cast every element to
    ''' Common_Objects.InvoiceViewerRecord, so only those records may be added here or through
    ''' Invoices.
    ''' </summary>
    Private mInvoices As ArrayList = New ArrayList
    Private mCombined As Boolean
    ''' <summary>
    ''' Created by the constructor and disposed in Dispose; every query in this class runs through
    ''' it, and its connection settings are copied into each Invoice and line item that
    ''' CreateInvoices builds.
    ''' </summary>
    Private lDT As CaliberData.Data
    ''' <summary>
    ''' Passed on to every APClasses.Invoice and InvoiceLineItem that CreateInvoices creates.
    ''' </summary>
    Private mUserID As Integer
    ''' <summary>
    ''' Kept apart from the invoice list; the Amount property neither reads nor updates it.
    ''' </summary>
    Private mInvoiceAmount As Decimal = 0


    Public Property Payee() As String
        Get
            Return mPayeeName
        End Get
        Set(ByVal Value As String)
            mPayeeName = Value
        End Set
    End Property
    Public Property PayeeType() As Enums.ObjectTypes
        Get
            Return mPayeeType
        End Get
        Set(ByVal Value As Enums.ObjectTypes)
            mPayeeType = Value
        End Set
    End Property
    Public Property PayeeID() As Integer
        Get
            Return mPayeeID
        End Get
        Set(ByVal Value As Integer)
            mPayeeID = Value
        End Set
    End Property
    Public ReadOnly Property PayeeAddress() As Address
        Get
            ' The address is cached after the first successful load, and only the first returned
            ' row is used. If no row comes back, it stays Nothing and the query runs again on the
            ' next access.
            If mPayeeAddress Is Nothing Then
                Dim ds As New System.Data.DataSet
                Dim sError As String = ""
                Dim sSQL As String = ""
                sSQL = "EXEC GetPayeeAddress " & xNullFunctions.iNull(mPayeeType) & ", " & xNullFunctions.iNull(mPayeeID)
                lDT.SelectFill(sSQL, "PA", ds, sError)
                For Each dr As DataRow In ds.Tables("PA").Rows
                    mPayeeAddress = New Address("", xNullFunctions.sNull(dr("Address1")), xNullFunctions.sNull(dr("Address2")), xNullFunctions.sNull(dr("City")), xNullFunctions.sNull(dr("State")), xNullFunctions.sNull(dr("Zip")), xNullFunctions.sNull(dr("Country")))
                    ' UnitNumber is optional in the result set and is set only when that column is
                    ' present.
                    If dr.Table.Columns.Contains("UnitNumber") Then mPayeeAddress.UnitNumber = xNullFunctions.sNull(dr("UnitNumber"))
                    ' For an Insurer with a non-empty RemitAddress1, the remit address replaces
                    ' the main address entirely.
                    If mPayeeType = Enums.ObjectTypes.Insurer AndAlso xNullFunctions.sNull(dr("RemitAddress1")) <> "" Then
                        mPayeeAddress = New Address("", xNullFunctions.sNull(dr("RemitAddress1")), xNullFunctions.sNull(dr("RemitAddress2")), xNullFunctions.sNull(dr("RemitCity")), xNullFunctions.sNull(dr("RemitState")), xNullFunctions.sNull(dr("RemitZip")), xNullFunctions.sNull(dr("RemitCountry")))
                    End If
                    Exit For
                Next
            End If
            Return mPayeeAddress
        End Get
    End Property
    Public Property InvoiceAmount() As Decimal
        Get
            Return Me.mInvoiceAmount
        End Get
        Set(ByVal Value As Decimal)
            Me.mInvoiceAmount = Value
        End Set
    End Property
    Public Property Invoices() As ArrayList
        Get
            Return mInvoices
        End Get
        Set(ByVal Value As ArrayList)
            mInvoices = Value
        End Set
    End Property

    ''' <summary>
    ''' Orders records by client, then by invoice number, then by larger remaining balance first.
    ''' This places a client's invoices ahead of its credits, which matters because Amount lets a
    ''' credit offset only the total built up before it.
    ''' </summary>
    Private Class InvoiceSorter
        Implements IComparer

        Public Function Compare(ByVal xo As Object, ByVal yo As Object) As Integer Implements System.Collections.IComparer.Compare
            Try
                Dim resultVal As Integer = 0
                Dim inv1 As Common_Objects.InvoiceViewerRecord = xo
                Dim inv2 As Common_Objects.InvoiceViewerRecord = yo

                ' ClientName stands in for ClientCode when the code is empty.
                resultVal = String.Compare(IIf(inv1.ClientCode = "", inv1.ClientName, inv1.ClientCode), IIf(inv2.ClientCode = "", inv2.ClientName, inv2.ClientCode))
                ' Invoice numbers are compared only when both balances are positive. Two records
                ' of the same client where either is a credit go straight to the balance
                ' comparison.
                If resultVal = 0 And inv1.RemainingBalance > 0 And inv2.RemainingBalance > 0 Then
                    resultVal = String.Compare(inv1.InvoiceNumber, inv2.InvoiceNumber)
                End If

                ' Larger balance sorts first. Example: same client with balances 100 and -50 gives
                ' -1, so 100 comes before the credit.
                If resultVal = 0 Then
                    If inv1.RemainingBalance > inv2.RemainingBalance Then
                        resultVal = -1
                    ElseIf inv1.RemainingBalance < inv2.RemainingBalance Then
                        resultVal = 1
                    Else
                        resultVal = 0
                    End If
                End If

                Return resultVal
            Catch ex As Exception
                Return 0
            End Try

        End Function

    End Class

    ''' <summary>
    ''' This is the default property, so oItem(True) in AccountPaymentCollection reaches it. It
    ''' sums remaining balances in list order, and each credit offsets only what has built up
    ''' before it. A credit that would push the running total below zero is cut to cancel it
    ''' exactly, and that record's RemainingBalance and InvoiceAmount are overwritten. Example:
    ''' 100 then -150 gives the credit -100 and a result of 0. Later invoices still count.
    ''' </summary>
    Default Public ReadOnly Property Amount(ByVal bSort As Boolean) As Decimal
        Get
            Dim amt As Decimal = 0
            ' The sort reorders mInvoices itself, and that order persists. If the sort fails, the
            ' error is swallowed and the list keeps whatever order it had.
            If bSort Then
                Dim osort As InvoiceSorter = New InvoiceSorter
                Try
                    mInvoices.Sort(osort)
                Catch ex As Exception
                End Try
            End If
            For Each inv As Common_Objects.InvoiceViewerRecord In mInvoices
                If (amt + inv.RemainingBalance) < 0 Then
                    ' This writes into the stored record, so Row, a later Amount call and
                    ' CreateInvoices all see the reduced credit. Example: a -30 credit that comes
                    ' first, with amt still 0, becomes 0.
                    inv.RemainingBalance = amt * -1
                    inv.InvoiceAmount = inv.RemainingBalance
                    amt = 0
                Else
                    amt = amt + inv.RemainingBalance
                End If
            Next

            Return amt
        End Get
    End Property

    ''' <summary>
    ''' Each instance owns a separate Data object built from these connection settings. UserID is
    ''' kept only for the objects CreateInvoices makes.
    ''' </summary>
    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub


    ''' <summary>
    ''' A new list is made only when Invoices was set to Nothing, so a list given through
    ''' Invoices is the one appended to.
    ''' </summary>
    Public Sub AddToInvoiceArray(ByVal inv As Common_Objects.InvoiceViewerRecord)
        If mInvoices Is Nothing Then
            mInvoices = New ArrayList
        End If
        mInvoices.Add(inv)
    End Sub
    Public Property Combined() As Boolean
        Get
            Return mCombined
        End Get
        Set(ByVal Value As Boolean)
            mCombined = Value
        End Set
    End Property
    ''' <summary>
    ''' Produces a display row: payee name, invoice numbers and the formatted total.
    ''' </summary>
    ReadOnly Property Row() As Object()
        Get
            Dim InvoiceNumbers As String = ""
            ' Invoice numbers are joined with line breaks, giving one number per line in a single
            ' cell.
            For Each inv As Common_Objects.InvoiceViewerRecord In mInvoices
                If InvoiceNumbers = "" Then
                    InvoiceNumbers = inv.InvoiceNumber
                Else
                    InvoiceNumbers = InvoiceNumbers & vbNewLine & inv.InvoiceNumber

                End If

            Next

            ' Reading Row calls Amount(True), which sorts mInvoices and may rewrite credit records
            ' as a side effect. FormatCurrency formats using the current culture.
            Row = New Object() {mPayeeName, InvoiceNumbers, FormatCurrency(Me.Amount(True))}

        End Get
    End Property
    ''' <summary>
    ''' Builds one APClasses.Invoice per held record, in the list's current order, and loads each
    ''' invoice's line items from the database.
    ''' </summary>
    Public Function CreateInvoices() As ArrayList
        Dim retArr As New ArrayList
        Dim sSQL As String = ""
        For Each inv As Common_Objects.InvoiceViewerRecord In mInvoices
            Dim aInv As APClasses.Invoice = New APClasses.Invoice(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
            ' A fresh DataSet for each invoice keeps the "LI" rows of one invoice from mixing into
            ' the next.
            Dim ds As New DataSet()
            Dim sError As String = ""
            aInv.APAccountID = inv.APAccountID
            aInv.InvoiceNumber = inv.InvoiceNumber
            aInv.InvoiceID = inv.InvoiceID
            aInv.InvoiceDate = inv.InvoiceDate
            ' Uses InvoiceAmount, which Amount may already have cut down for a credit that
            ' exceeded the running total.
            aInv.Amount = inv.InvoiceAmount
            aInv.APBasis = inv.APBasis
            ' The record's bank account and its CC ID become the invoice's payment GL account and
            ' payment CC.
            aInv.PaymentGLAccountID1 = inv.BankAccountID
            aInv.PaymentCCID = inv.BankAccountCCID
            aInv.ClientID = inv.ClientID
            aInv.PayeeID = inv.PayeeID
            aInv.PayeeName = inv.PayeeName
            aInv.PayeeType = inv.PayeeType


            sSQL = "EXEC GetLineItemsWithBalances " & xNullFunctions.iNull(inv.InvoiceID)
            lDT.SelectFill(sSQL, "LI", ds, sError)
            For Each dr As DataRow In ds.Tables("LI").Rows
                Dim li As New APClasses.InvoiceLineItem(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID, dr)
                ' Each line item is set to pay its whole remaining balance.
                li.PaymentAmount = li.RemainingBalance
                aInv.LineItems.Add(li)
            Next

            retArr.Add(aInv)
        Next

        Return retArr
    End Function


#Region "IDisposable"

    ''' <summary>
    ''' Disposes lDT once and swallows any error from doing so. disposedValue is set even when
    ''' disposing is False.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If lDT IsNot Nothing Then
                        lDT.Dispose()
                    End If

                Catch ex As Exception

                End Try

            End If
        End If
        Me.disposedValue = True
    End Sub
    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class


''' <summary>
''' Groups a client's account payment collections and holds the client, accounting basis and payment
''' type for the run.
''' </summary>
Public Class ClientAccountCollection
    Implements IDisposable

    Private mClientID As Integer
    Private mClient As Common_Objects.Client
    Private mAccounts As ArrayList = New ArrayList
    Private mAPBasis As Enums.AccountingBasis
    Private mPaymentTypeID As Enums.PaymentTypes
    Private mCDInvoiceID As Integer = 0
    Private lDT As CaliberData.Data
    Private mUserID As Integer


    Public Property ClientID() As Integer
        Get
            ' While mClientID is 0, ClientID takes the loaded client's ID. Setting Client later
            ' does not change a non-zero mClientID.
            If mClient IsNot Nothing And mClientID = 0 Then
                mClientID = mClient.ClientID
            End If
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
            ' A positive ID loads the client only if none is loaded yet. Changing the ID after
            ' that keeps the client already loaded.
            If mClientID > 0 And mClient Is Nothing Then
                LoadClient()
            End If
        End Set
    End Property
    Public Property CDInvoiceID() As Integer
        Get
            Return mCDInvoiceID
        End Get
        Set(ByVal Value As Integer)
            mCDInvoiceID = Value
        End Set
    End Property
    Public Property Client() As Common_Objects.Client
        Get
            ' Unlike LoadClient, this getter runs the query even when mClientID is 0 and does not
            ' check SelectFill's result. Only the first row is used.
            If mClient Is Nothing Then
                Dim ds As New System.Data.DataSet
                Dim sError As String = ""
                Dim sSQL As String = ""
                sSQL = "EXEC LoadClient " & xNullFunctions.iNull(mClientID)
                lDT.SelectFill(sSQL, "C", ds, sError)
                For Each dr As DataRow In ds.Tables("C").Rows
                    mClient = New Common_Objects.Client(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                    Exit For
                Next
            End If
            Return mClient
        End Get
        Set(ByVal Value As Common_Objects.Client)
            mClient = Value
        End Set
    End Property

    Public Property Accounts() As ArrayList
        Get
            Return mAccounts
        End Get
        Set(ByVal Value As ArrayList)
            mAccounts = Value
        End Set
    End Property
    Public Property APBasis() As Enums.AccountingBasis
        Get
            Return mAPBasis
        End Get
        Set(ByVal Value As Enums.AccountingBasis)
            mAPBasis = Value
        End Set
    End Property
    ReadOnly Property Amount() As Decimal
        Get
            Dim retAmt As Decimal = 0
            ' Every element of Accounts must be an AccountPaymentCollection. Each one's Amount
            ' sorts its payment items' invoices and can rewrite their credits.
            For Each oAccount As AccountPaymentCollection In mAccounts
                retAmt += oAccount.Amount
            Next
            Return retAmt
        End Get
    End Property
    Public Property PaymentTypeID() As Enums.PaymentTypes
        Get
            Return mPaymentTypeID
        End Get
        Set(ByVal Value As Enums.PaymentTypes)
            mPaymentTypeID = Value
        End Set
    End Property


    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub



    Private Sub LoadClient()
        Dim ds As New System.Data.DataSet
        Dim sError As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadClient " & xNullFunctions.iNull(mClientID)
        ' The client is assigned only when SelectFill reports success and at least one row comes
        ' back.
        If lDT.SelectFill(sSQL, "C", ds, sError) Then
            For Each dr As DataRow In ds.Tables("C").Rows
                mClient = New Common_Objects.Client(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                Exit Sub
            Next
        End If
    End Sub


#Region "IDisposable"
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If lDT IsNot Nothing Then
                        lDT.Dispose()
                    End If

                Catch ex As Exception

                End Try

            End If
        End If
        Me.disposedValue = True
    End Sub
    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class

''' <summary>
''' Holds the payment items drawn against one GL account of a client. Account, bank and balance
''' details are loaded lazily by AccountID1 and ClientID.
''' </summary>
Public Class AccountPaymentCollection
    Implements IDisposable

    Private mClientID As Integer
    Private mAccountID1 As Integer
    Private mPaymentCCID As Integer = 0
    Private mAccountName As String
    Private mAccountBalance As Decimal
    Private mPaymentItems As ArrayList = New ArrayList
    Private mBank As Common_Objects.Bank
    Private mBankAccountNumber As String
    ''' <summary>
    ''' Stays at 1 Jan 2000 unless the caller sets it.
    ''' </summary>
    Private mMinimumPaymentDate As Date = New Date(2000, 1, 1)
    Private mAccount As Common_Objects.Account = Nothing
    Private lDT As CaliberData.Data
    Private mUserID As Integer

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal Value As Integer)
            mClientID = Value
        End Set
    End Property
    Public Property AccountID1() As Integer
        Get
            Return mAccountID1
        End Get
        Set(ByVal Value As Integer)
            mAccountID1 = Value
        End Set
    End Property
    Public Property PaymentCCID() As Integer
        Get
            Return mPaymentCCID
        End Get
        Set(ByVal value As Integer)
            mPaymentCCID = value
        End Set
    End Property

    Public Property MinimumPaymentDate() As Date
        Get
            Return mMinimumPaymentDate
        End Get
        Set(ByVal value As Date)
            mMinimumPaymentDate = value
        End Set
    End Property


    Public Property PaymentItems() As ArrayList
        Get
            Return mPaymentItems
        End Get
        Set(ByVal Value As ArrayList)
            mPaymentItems = Value
        End Set
    End Property

    Public ReadOnly Property Account() As Common_Objects.Account
        Get
            ' Loads the first LoadGLAccount row for AccountID1 and caches it. The Account is built
            ' without the user ID.
            If mAccount Is Nothing Then
                Dim ds As New System.Data.DataSet
                Dim sError As String = ""
                Dim sSQL As String = ""
                sSQL = "EXEC LoadGLAccount " & xNullFunctions.iNull(mAccountID1)
                If lDT.SelectFill(sSQL, "Accounts", ds, sError) Then
                    For Each dr As DataRow In ds.Tables("Accounts").Rows
                        mAccount = New Common_Objects.Account(dr, lDT.ConnectionString, lDT.URL, lDT.ConnectionType)
                        Exit For
                    Next
                End If
            End If
            Return mAccount
        End Get
    End Property

    Public ReadOnly Property AccountName() As String
        Get
            ' A single query fills both name and balance. The query runs again on any access while
            ' the name is empty.
            If mAccountName = "" Then
                Dim ds As New System.Data.DataSet
                Dim sError As String = ""
                Dim sSQL As String = ""
                sSQL = "EXEC GetAccountInfoWithBalance " & xNullFunctions.iNull(mClientID) & ", " & xNullFunctions.iNull(mAccountID1)
                lDT.SelectFill(sSQL, "AI", ds, sError)
                For Each dr As DataRow In ds.Tables("AI").Rows
                    mAccountName = xNullFunctions.sNull(dr("AccountName"))
                    mAccountBalance = xNullFunctions.decNull(dr("AccountBalance"))
                    Exit For
                Next
            End If
            Return mAccountName
        End Get
    End Property
    Public ReadOnly Property AccountBalance() As Decimal
        Get
            ' A zero balance counts as not loaded, so an account whose real balance is 0 queries
            ' on every access. That query also overwrites mAccountName.
            If mAccountBalance = 0 Then
                Dim ds As New System.Data.DataSet
                Dim sError As String = ""
                Dim sSQL As String = ""
                sSQL = "EXEC GetAccountInfoWithBalance " & xNullFunctions.iNull(mClientID) & ", " & xNullFunctions.iNull(mAccountID1)
                lDT.SelectFill(sSQL, "AI", ds, sError)
                For Each dr As DataRow In ds.Tables("AI").Rows
                    mAccountName = xNullFunctions.sNull(dr("AccountName"))
                    mAccountBalance = xNullFunctions.decNull(dr("AccountBalance"))
                    Exit For
                Next
            End If
            Return mAccountBalance
        End Get
    End Property
    Public ReadOnly Property Bank() As Common_Objects.Bank
        Get
            If mBank Is Nothing Then
                Dim ds As New System.Data.DataSet
                Dim sError As String = ""
                Dim sSQL As String = ""
                sSQL = "EXEC LoadBankFromAccountID " & xNullFunctions.iNull(mAccountID1)
                lDT.SelectFill(sSQL, "B", ds, sError)
                For Each dr As DataRow In ds.Tables("B").Rows()
                    mBank = New Common_Objects.Bank(dr)
                    Exit For
                Next
            End If
            Return mBank
        End Get
    End Property
    Public Readonly Property BankAccountNumber() As String
        Get
            ' The lookup runs again on any access while mBankAccountNumber is empty.
            If mBankAccountNumber = "" Then

                Dim sError As String = ""
                Dim sSQL As String = ""
                sSQL = "EXEC GetBankAccountNumber " & xNullFunctions.iNull(mAccountID1)
                lDT.SelectScalarString(sSQL, mBankAccountNumber, sError)

            End If
            Return mBankAccountNumber
        End Get
    End Property
    Public ReadOnly Property Amount() As Decimal
        Get
            Dim retAmt As Decimal = 0
            For Each oItem As PaymentItem In mPaymentItems
                ' oItem(True) reads PaymentItem's default Amount property with sorting on, so each
                ' item's invoices are reordered and credits may be cut. Every element must be a
                ' PaymentItem.
                retAmt += oItem(True)
            Next
            Return retAmt
        End Get
    End Property

    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub

#Region "IDisposable"
    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If lDT IsNot Nothing Then
                        lDT.Dispose()
                        ' Clearing lDT means a second Dispose call skips it even if disposedValue
                        ' were reset.
                        lDT = Nothing
                    End If

                Catch ex As Exception

                End Try

            End If
        End If
        Me.disposedValue = True
    End Sub
    Private disposedValue As Boolean

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
