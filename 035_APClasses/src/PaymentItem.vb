' Groups the invoice records owed to one payee and turns them into a payment: Amount nets their
' remaining balances, Row formats them for display, and CreateInvoices builds Invoice objects with
' line items loaded from the database. Records enter through AddToInvoiceArray or the Invoices
' property, and every one must be an InvoiceViewerRecord. Reading Amount or Row sorts the list and
' can lower a credit's RemainingBalance and InvoiceAmount. CreateInvoices copies InvoiceAmount, so
' reading Amount first changes the amounts it produces. PayeeAddress and CreateInvoices query
' through a data access object built in the constructor and released by Dispose.
#Region "Imports"
Imports Microsoft.VisualBasic
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports Common_Objects
Imports System.Collections.Generic
Imports System.Reflection
#End Region

Public Class PaymentItem
    Implements System.IDisposable

#Region "Properties"
#Region "Declarations"
    Private mPayeeName As String
    Private mPayeeType As Enums.ObjectTypes
    Private mPayeeID As Integer
    ''' <summary>
    ''' Cache for PayeeAddress; it is filled on first read and not refreshed when PayeeType or
    ''' PayeeID change afterwards.
    ''' </summary>
    Private mPayeeAddress As Address
    Private mInvoices As ArrayList = New ArrayList
    Private mCombined As Boolean
    Private lDT As CaliberData.Data
    Private mUserID As Integer
    ''' <summary>
    ''' Set only by callers; it is separate from the netted total that Amount computes.
    ''' </summary>
    Private mInvoiceAmount As Decimal = 0.00
    Private disposedValue As Boolean
#End Region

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
        Set(ByVal Value As enums.ObjectTypes)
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
            ' Queries by payee type and ID and uses only the first returned row, since both Exit
            ' For statements leave the loop after it.
            If mPayeeAddress Is Nothing Then
                Dim ds As New DataSet
                Dim strErrorMessage As String = ""
                Dim strSQL As String = ""
                strSQL = "EXEC GetPayeeAddress " & xNullFunctions.iNull(mPayeeType, 1, True) & ", " & xNullFunctions.iNull(mPayeeID, 1, True)

                lDT.SelectFill(strSQL, "PA", ds, strErrorMessage)
                For Each dr As DataRow In ds.Tables("PA").Rows
                    mPayeeAddress = New Address("", xNullFunctions.sNull(dr("Address1"), 0, True), xNullFunctions.sNull(dr("Address2"), 0, True), xNullFunctions.sNull(dr("City"), 0, True), _
                                                xNullFunctions.sNull(dr("State"), 0, True), xNullFunctions.sNull(dr("Zip"), 0, True), xNullFunctions.sNull(dr("Country"), 0, True))
                    ' UnitNumber is read only when the result has that column.
                    If dr.Table.Columns.Contains("UnitNumber") Then
                        mPayeeAddress.UnitNumber = xNullFunctions.sNull(dr("UnitNumber"), 0, True)
                    End If
                    If mPayeeType = Enums.ObjectTypes.PropertyCompany Then
                        If xNullFunctions.sNull(dr("RemitAddress1"), 0, True) <> "" Then
                            mPayeeAddress = New Address("", xNullFunctions.sNull(dr("RemitAddress1"), 0, True), xNullFunctions.sNull(dr("RemitAddress2"), 0, True), xNullFunctions.sNull(dr("RemitCity"), 0, True), _
                                                        xNullFunctions.sNull(dr("RemitState"), 0, True), xNullFunctions.sNull(dr("RemitZip"), 0, True), xNullFunctions.sNull(dr("RemitCountry"), 0, True))
                            Exit For
                        End If
                    End If
                    Exit For
                Next
            End If
            Return mPayeeAddress
        End Get
    End Property

    Public Property InvoiceAmount() As Decimal
        Get
            Return mInvoiceAmount
        End Get
        Set(ByVal Value As Decimal)
            mInvoiceAmount = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list rather than a copy, so changes made outside show up in Amount, Row and
    ''' CreateInvoices.
    ''' </summary>
    Public Property Invoices() As ArrayList
        Get
            Return mInvoices
        End Get
        Set(ByVal Value As ArrayList)
            mInvoices = Value
        End Set
    End Property

    ''' <summary>
    ''' Default property. Nets the invoice balances into one payment amount and changes the invoices
    ''' it reads. When an invoice, usually a credit, would take the running total below zero, its
    ''' RemainingBalance and InvoiceAmount are cut to the negated total so it cancels the total
    ''' exactly. Later invoices are still counted after the total reaches zero.
    ''' </summary>
    Default ReadOnly Property Amount(ByVal bSort As Boolean) As Decimal
        Get
            Dim deAmount As Decimal
            deAmount = 0
            ' Sorting groups each client's invoices with higher balances first, so credits come
            ' after the positive balances they net against. For one client, balances -30 and 50
            ' sort to 50, -30 and net to 20. Unsorted, the leading credit would be cut to 0 and
            ' the result would be 50. Sort errors are swallowed, and the list is then netted in
            ' its current order.
            If bSort Then
                Dim lvSort As New InvoiceSorter
                Try
                    mInvoices.Sort(lvSort)
                Catch ex As Exception

                End Try
            End If
            For Each lInvoice As Common_Objects.InvoiceViewerRecord In mInvoices
                ' For example, balances 100, 40 and -200 give 100, then 140. The credit is cut to
                ' -140 and the result is 0. A leading credit of -50 is set to 0, and a leading
                ' zero balance adds nothing.
                If deAmount + lInvoice.RemainingBalance < 0 Then
                    lInvoice.RemainingBalance = deAmount * -1
                    ' InvoiceAmount follows the cut balance so that CreateInvoices later builds
                    ' this invoice for the reduced amount.
                    lInvoice.InvoiceAmount = lInvoice.RemainingBalance
                    deAmount = 0
                Else
                    deAmount += lInvoice.RemainingBalance
                End If
            Next
            Return deAmount
        End Get
    End Property
#End Region

    Public Sub New(ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As enums.ConnectionTypes, ByVal UserID As Integer)
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID
    End Sub

    ''' <summary>
    ''' Appends without checking for duplicates, so a record added twice is counted twice by Amount.
    ''' </summary>
    Public Sub AddToInvoiceArray(ByVal inv As Common_Objects.InvoiceViewerRecord)
        LoggingService.MethodTimeLogger.Enter(GetType(PaymentItem).GetMethod("AddToInvoiceArray", New Type() {GetType(Common_Objects.InvoiceViewerRecord)}), "AP.Classes", New Object() {inv}, False)
        Dim s As Stopwatch = Stopwatch.StartNew()
        Try
            ' A new list is created only when Invoices was set to Nothing, so a list passed in
            ' through Invoices receives the additions.
            If mInvoices Is Nothing Then
                mInvoices = New ArrayList
            End If
            mInvoices.Add(inv)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(PaymentItem).GetMethod("AddToInvoiceArray", New Type() {GetType(Common_Objects.InvoiceViewerRecord)}), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(PaymentItem).GetMethod("AddToInvoiceArray", New Type() {GetType(Common_Objects.InvoiceViewerRecord)}), s.ElapsedMilliseconds, "AP.Classes")
        End Try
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
    ''' Builds the display row of payee name, invoice numbers and formatted total. Reading it calls
    ''' Amount(True), which sorts the list and may cut credit balances.
    ''' </summary>
    Public ReadOnly Property Row() As Object()
        Get
            Dim strInvoices As String = ""
            For Each lInvoice As Common_Objects.InvoiceViewerRecord In mInvoices
                ' Joins the invoice numbers one per line: A1 and A2 give A1, a new line, then A2,
                ' and an empty list gives an empty string. The join runs before Amount(True)
                ' sorts, so on a first read the numbers appear in insertion order.
                If strInvoices = "" Then
                    strInvoices = lInvoice.InvoiceNumber
                Else
                    strInvoices &= vbNewLine & lInvoice.InvoiceNumber
                End If
            Next
            Return New [Object]() {mPayeeName, strInvoices, FormatCurrency(Amount(True))}
        End Get
    End Property

    ''' <summary>
    ''' Builds one Invoice per record in the list's current order, copying the record's fields and
    ''' loading its line items. The records themselves are not changed.
    ''' </summary>
    Public Function CreateInvoices() As ArrayList
        LoggingService.MethodTimeLogger.Enter(GetType(PaymentItem).GetMethod("CreateInvoices", New Type() {}), "AP.Classes", False)
        Dim s As Stopwatch = Stopwatch.StartNew()
        Try
            Dim lInvoices As New ArrayList
            Dim strSQL As String = ""
            For Each lItem As Common_Objects.InvoiceViewerRecord In mInvoices
                Dim lInv As New Invoice(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)
                Dim ds As New DataSet
                Dim strError As String = ""
                lInv.APAccountID = lItem.APAccountID
                lInv.InvoiceNumber = lItem.InvoiceNumber
                lInv.InvoiceID = lItem.InvoiceID
                lInv.InvoiceDate = lItem.InvoiceDate
                ' Takes InvoiceAmount rather than RemainingBalance, so a credit cut by an earlier
                ' read of Amount carries its reduced value here.
                lInv.Amount = lItem.InvoiceAmount
                lInv.APBasis = lItem.APBasis
                lInv.PaymentGLAccountID1 = lItem.BankAccountID
                lInv.PaymentCCID = lItem.BankAccountCCID
                lInv.ClientID = lItem.ClientID
                lInv.PayeeID = lItem.PayeeID
                lInv.PayeeName = lItem.PayeeName
                lInv.PayeeType = lItem.PayeeType

                ' strSQL is rebuilt for each invoice, and a fresh DataSet on each pass keeps the
                ' line items of different invoices apart.
                strSQL = "EXEC GetLineItemsWithBalances " & xNullFunctions.iNull(lItem.InvoiceID, 1, True)

                lDT.SelectFill(strSQL, "LI", ds, strError)
                For Each dr As DataRow In ds.Tables("LI").Rows
                    Dim lLine As New InvoiceLineItem(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID, dr)
                    ' Each line is set to pay its full remaining balance as returned by the query,
                    ' independent of the Amount copied above.
                    lLine.PaymentAmount = lLine.RemainingBalance
                    lInv.LineItems.Add(lLine)
                Next
                lInvoices.Add(lInv)
            Next
            Return lInvoices
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(PaymentItem).GetMethod("CreateInvoices", New Type() {}), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(PaymentItem).GetMethod("CreateInvoices", New Type() {}), s.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Function

    ''' <summary>
    ''' Releases lDT on the first call with disposing True, and later calls do nothing. Errors from
    ''' releasing lDT are swallowed so the flag is still set.
    ''' </summary>
    Protected Overridable Sub Dispose(disposing As Boolean)
        LoggingService.MethodTimeLogger.Enter(GetType(PaymentItem).GetMethod("Dispose", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), "AP.Classes", New Object() {disposing}, False)
        Dim s As Stopwatch = Stopwatch.StartNew()
        Try
            If Not Me.disposedValue Then
                If disposing Then
                    ' dispose managed state (managed objects).
                    Try
                        If Not lDT Is Nothing Then lDT.Dispose()
                    Catch ex As Exception

                    End Try
                End If
            End If
            Me.disposedValue = True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(PaymentItem).GetMethod("Dispose", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(PaymentItem).GetMethod("Dispose", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing), s.ElapsedMilliseconds, "AP.Classes")
        End Try
    End Sub

#Region " IDisposable Support "
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Comparer that Amount uses to order the invoice records before netting.
    ''' </summary>
    Private Class InvoiceSorter : Implements IComparer
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Orders by client code, or by client name when the code is empty. Within a client, two
        ''' positive balances are ordered by invoice number, and any remaining tie puts the higher
        ''' balance first. Any error, such as an item that is not an InvoiceViewerRecord, makes the
        ''' pair compare as equal.
        ''' </summary>
        Public Function Compare(ByVal xo As Object, ByVal yo As Object) As Integer Implements System.Collections.IComparer.Compare
            Try
                Dim lstResult As Integer = 0
                Dim lx As Common_Objects.InvoiceViewerRecord = CType(xo, Common_Objects.InvoiceViewerRecord)
                Dim ly As Common_Objects.InvoiceViewerRecord = CType(yo, Common_Objects.InvoiceViewerRecord)

                lstResult = String.Compare(IIf(lx.ClientCode = "", lx.ClientName, lx.ClientCode), IIf(ly.ClientCode = "", ly.ClientName, ly.ClientCode))
                ' Invoice numbers are compared only when both balances are positive, so a credit
                ' is never ordered by number. Balances 100 and -50 for one client skip this step,
                ' and the balance test then puts 100 first.
                If lstResult = 0 And lx.RemainingBalance > 0 And ly.RemainingBalance > 0 Then
                    lstResult = String.Compare(lx.InvoiceNumber, ly.InvoiceNumber)
                End If
                If lstResult = 0 Then
                    If lx.RemainingBalance > ly.RemainingBalance Then
                        lstResult = -1
                    ElseIf lx.RemainingBalance < ly.RemainingBalance Then
                        lstResult = 1
                    Else
                        lstResult = 0
                    End If
                End If
                Return lstResult
            Catch ex As Exception
                Return 0
            End Try
        End Function
    End Class
End Class
