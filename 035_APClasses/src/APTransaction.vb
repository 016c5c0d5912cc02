' Turns accounts-payable invoices and payments into general ledger entries, posts them, and later
' reverses or voids them. A constructor binds one invoice or one payment to its own data
' connection and loads the client's GL description settings. A Get...Tokens method then groups
' entries by cost center into CostCenterTransaction objects in arCCTransactions, all stamped with
' the single confirmation token held in mTokenID. The matching Post or Reverse method reads that
' list, adds the balancing entries, posts each transaction, confirms the token and writes it back
' through stored procedures, so GetInvoiceTokens must precede PostInvoice, GetReverseInvoiceTokens
' must precede ReversePostedInvoice, and GetPaymentTokens must precede PostPayment on the same
' instance. The void methods instead reload stored entries, flip their sides and post them under a
' token the caller passes in, such as one obtained from GetNewToken.
Imports System.Globalization
Imports System.Reflection
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports LoggingService
Imports Serilog

''' <summary>
''' Holds state between the build step and the post step, so one instance is meant to serve one
''' invoice or one payment through both calls. It implements IDisposable because it creates and owns
''' the lDT connection object, which Dispose releases.
''' </summary>
Public Class APTransaction
    Implements IDisposable


#Region " Class Level Declarations "

    'Class level variables to hold the passed in objects
    Private mInvoice As Invoice
    ''' <summary>
    ''' Only one of mInvoice and mPayment is filled by the constructor that was used. Invoice
    ''' methods read mInvoice and payment methods read mPayment, although the public Invoice and
    ''' Payment properties let a caller replace either afterwards.
    ''' </summary>
    Private mPayment As Payment

    'This is a holder for CostCenterTransactions
    Private arCCTransactions As New ArrayList

    'Class level declarations
    Private SQL As String = ""
    ''' <summary>
    ''' Receives a CostCenterToken only while mTokenID is still 0, so once a token has been fetched,
    ''' later cost centers add nothing here. The TokenID property reports its first element.
    ''' </summary>
    Private arTokens As New ArrayList
    ''' <summary>
    ''' Collects a PostingException, holding the entries and the message, whenever VoidPayment or
    ''' VoidInvoice fails to post its reversing entries.
    ''' </summary>
    Private mExceptions As New ArrayList
    ''' <summary>
    ''' Shared confirmation token; 0 means none has been fetched yet. Every CostCenterTransaction
    ''' created and every payment GL entry built here takes this value. Get...Tokens never resets
    ''' it, so repeat calls on one instance reuse the same token. VoidPayment, VoidInvoice and
    ''' GetNewToken have parameters with the same name, which hide this field inside those methods.
    ''' </summary>
    Private mTokenID As Integer = 0
    ''' <summary>
    ''' Posting date and action date used by ReversePostedInvoice. It starts as the day the instance
    ''' was created; set RevPostingDate before reversing to use another day.
    ''' </summary>
    Private mRevPostingDate As Date = Date.Today
    ''' <summary>
    ''' Built in the constructor from the client's setting string. Its Include... flags decide how
    ''' cash-basis expense descriptions are assembled in GetPaymentTokens and whether PostPayment
    ''' appends invoice amounts.
    ''' </summary>
    Private mAPGLSetting As Common_Objects.CashAPGLPostSettings = Nothing
    ''' <summary>
    ''' When True, PostInvoice and PostPayment join the long descriptions of all built entries into
    ''' one string and stamp it onto the posted entries.
    ''' </summary>
    Private mAppendLonDesc As Boolean = False

    'Data connection object
    Private lDT As CaliberData.Data

    ''' <summary>
    ''' Passed to each AppliedPaymentAP and to the ClearPayment call. WriteTokenIDToInvoice and
    ''' ReversePayment take the user from lDT.GetUsrRefID() instead.
    ''' </summary>
    Private mUserID As Integer

    ''' <summary>
    ''' Per-type logger created at the end of each constructor. GetPaymentTokens writes its progress
    ''' and warnings through it.
    ''' </summary>
    Private _logger As ILogger

#End Region

#Region " Properties "

    ''' <summary>
    ''' Replacing the invoice does not clear arCCTransactions. Transactions built from the previous
    ''' invoice remain until the next GetInvoiceTokens or GetReverseInvoiceTokens call clears the
    ''' list.
    ''' </summary>
    Public Property Invoice() As Invoice
        Get
            Return mInvoice
        End Get
        Set(ByVal Value As Invoice)
            mInvoice = Value
        End Set
    End Property

    Public Property Payment() As Payment
        Get
            Return mPayment
        End Get
        Set(ByVal Value As Payment)
            mPayment = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the token of the first CostCenterToken recorded, or 0 when no token has been
    ''' requested yet. Because every cost center shares mTokenID, this is the token the posting
    ''' used.
    ''' </summary>
    Public ReadOnly Property TokenID() As Integer
        Get
            If arTokens.Count > 0 Then
                ' Assigning to the property name sets the value the getter returns.
                TokenID = CType(arTokens(0), CostCenterToken).TokenID
            Else
                TokenID = 0
            End If
        End Get
    End Property

#End Region


#Region " Class Constructors "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor that accepts an AP Invoice as a parameter
    ''' </summary>
    ''' <param name="Inv"></param>
    ''' -----------------------------------------------------------------------------
    Sub New(ByRef Inv As Invoice, cnString As String, wsURLStr As String, cnType As AlmeVo.Enums.ConnectionTypes, UserID As Integer)
        'Create the DBMS function from the passed in connection string
        Dim Key As String = ""


        'Create the data object
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        ' lDT has to exist before the settings query below, because that query runs through it.
        mUserID = UserID

        'Set invoice based on input parameter
        mInvoice = Inv

        Dim strSettingsString As String = ""

        ' The settings procedure is keyed on the invoice's ClientID, so Inv must be non-null at
        ' this point. The ID is concatenated into the EXEC text through xNullFunctions.iNull.
        Key = "EXEC [GetClientCashAPGLPostSetting] " & xNullFunctions.iNull(mInvoice.ClientID)

        ' SelectScalarString fills strSettingsString by reference. The text read is handed
        ' unchanged to CashAPGLPostSettings, which supplies the Include... flags.
        lDT.SelectScalarString(Key, strSettingsString, "")
        mAPGLSetting = New Common_Objects.CashAPGLPostSettings(strSettingsString)

        Key = "SELECT APAppendLongDesc FROM MgmtCoSettings"

        ' This flag is read through Common_Objects.Globals.DT rather than lDT, and it is written
        ' straight into mAppendLonDesc.
        Common_Objects.Globals.DT.SelectScalarObject(Key, mAppendLonDesc, "b", "")

        ' The logger is created last, so nothing above it may log.
        _logger = LogService.GetLogger(Me.GetType())

    End Sub

    ''' <summary>
    ''' Mirrors the invoice constructor, but it keys the client settings on the payment's ClientID
    ''' and leaves mInvoice as Nothing.
    ''' </summary>
    Sub New(ByRef pmt As Payment, cnString As String, wsURLStr As String, cnType As AlmeVo.Enums.ConnectionTypes, UserID As Integer)
        'Create the DBMS function from the passed in connection string
        Dim Key As String = ""

        'Create the data object
        lDT = New CaliberData.Data(cnString, wsURLStr, cnType)
        mUserID = UserID

        mPayment = pmt

        Dim strSettingsString As String = ""

        Key = "EXEC [GetClientCashAPGLPostSetting] " & xNullFunctions.iNull(mPayment.ClientID)

        lDT.SelectScalarString(Key, strSettingsString, "")
        mAPGLSetting = New Common_Objects.CashAPGLPostSettings(strSettingsString)

        Key = "SELECT APAppendLongDesc FROM MgmtCoSettings"

        Common_Objects.Globals.DT.SelectScalarObject(Key, mAppendLonDesc, "b", "")

        _logger = LogService.GetLogger(Me.GetType())

    End Sub

#End Region

#Region " Invoice Worker Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets an APTransaction for the Invoice
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <param name="eMsg"></param>
    ''' <returns></returns>
    Public Function GetInvoiceTokens(ByRef eMsg As String) As Boolean
        ' Each method looks itself up by reflection for the timing logger. The type array must
        ' match the signature exactly, with ByRef parameters given through MakeByRefType, or
        ' GetMethod finds no matching overload, so change both together.
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("GetInvoiceTokens", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {eMsg}, False)
        ' The stopwatch spans the whole Try block, and Finally logs the elapsed time on every
        ' exit, including an early Return False and a rethrown exception.
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try


            ' eMsg is cleared first because the loop below treats any non-empty eMsg after a
            ' cost-center lookup as a failure to get a token.
            eMsg = ""

            'Clear current list of transactions
            arCCTransactions.Clear()

            'Process the invoice if it is accrual based
            If mInvoice.APBasis = AlmeVo.Enums.AccountingBasis.Accrual Then

                'Let's make sure that we have a connection before we begin posting
                If mInvoice Is Nothing Or lDT Is Nothing Then

                    ' Builds one readable sentence from whichever parts are missing. With no
                    ' invoice and no connection it reads "There is a problem with this
                    ' transaction.  The invoice is missing or invalid, and a connection to the
                    ' database could not be established."; with only the connection missing, the
                    ' second sentence starts "A connection".
                    eMsg = "There is a problem with this transaction.  "

                    If mInvoice Is Nothing Then eMsg &= "The invoice is missing or invalid"

                    If lDT Is Nothing Then
                        If mInvoice Is Nothing Then
                            eMsg &= ", and a"
                        Else
                            eMsg &= "A"
                        End If
                        eMsg &= " connection to the database could not be established."
                    Else
                        eMsg &= "."
                    End If

                    Return False

                End If

                ' Every line item with the same CostCenterID lands in one CostCenterTransaction,
                ' and lTransaction.Amount accumulates the net amount that PostInvoice later
                ' credits to A/P.
                For Each lnItem As InvoiceLineItem In mInvoice.LineItems

                    ' Deleted line items produce no entries and do not change any transaction
                    ' amount.
                    If lnItem.State <> AlmeVo.Enums.ObjectStates.Deleted Then

                        'If the line item is a vendor credit and is linked to a credit memo
                        'that has been applied and posted to the GL, then we will
                        'skip this line item
                        Dim VendCredHasBeenApplied As Boolean = False

                        ' A vendor-credit line whose linked credit memo is already posted to the
                        ' GL is skipped entirely. This keeps the credit from being booked a second
                        ' time. An unlinked vendor credit, or one linked to an unposted memo, is
                        ' still processed.
                        If lnItem.VendorCredit AndAlso lnItem.VendorCreditLineItemApplication IsNot Nothing Then
                            If lnItem.VendorCreditLineItemApplication.CreditMemo.PostedToGL Then
                                VendCredHasBeenApplied = True
                            End If
                        End If

                        If Not VendCredHasBeenApplied Then

                            Dim gl As New GeneralLedgerEntry

                            ' The first call for this instance fetches the shared token, and any
                            ' later cost center reuses it. The lookup returns an existing
                            ' transaction when the cost center was already seen on an earlier
                            ' line.
                            Dim lTransaction = GetCostCenterTransactionArraylist(lnItem.CostCenterID, arTokens, eMsg)

                            lTransaction.VendorCredit = lnItem.VendorCredit

                            ' A non-empty eMsg here comes from the token fetch. The method stops,
                            ' and arCCTransactions may already hold transactions for earlier
                            ' lines.
                            If eMsg <> "" Then Return False

                            'Expense Transaction
                            gl.AccountID = lnItem.ExpenseGLAccountID
                            gl.Amount = lnItem.Amount
                            gl.ClientID = mInvoice.ClientID
                            gl.CostCenterID = lnItem.CostCenterID
                            ' A normal expense line is a debit, and a vendor credit reverses it
                            ' into a credit on the same expense account.
                            gl.Debit = IIf(lnItem.VendorCredit, False, True)
                            ' Empty parts are dropped, for example "Payee, Invoice #:  123;
                            ' Freight", or just "Payee" when both the invoice number and the line
                            ' description are blank. The two spaces after the colon are part of
                            ' the text.
                            gl.Description = mInvoice.PayeeName & IIf(mInvoice.InvoiceNumber = "", "", ", Invoice #:  " & mInvoice.InvoiceNumber) & IIf(lnItem.Description = "", "", "; " & lnItem.Description)
                            gl.LongDescription = lnItem.LongDescription
                            gl.PostingDate = lnItem.PostingDate
                            gl.Source = GeneralLedgerEntry.GLSources.APInvoice
                            gl.TransactionID = lTransaction.TokenID
                            ' SourceID carries the line item ID. After posting, PostInvoice writes
                            ' the GL transaction ID back to each entry with SourceID > 0.
                            gl.SourceID = lnItem.LineItemID

                            lTransaction.GLEntries.Add(gl)

                            ' The transaction amount is the running net. Regular lines add their
                            ' amount and vendor-credit lines subtract it.
                            If lnItem.VendorCredit Then
                                lTransaction.Amount -= gl.Amount
                            Else
                                lTransaction.Amount += gl.Amount
                            End If


                            'A/P Transaction
                            If lnItem.VendorCredit Then

                                ' For a vendor credit, a second entry debits the invoice's A/P
                                ' account by the same amount. This offsets the expense credit
                                ' inside the line itself.
                                gl = New GeneralLedgerEntry
                                gl.AccountID = mInvoice.APAccountID
                                gl.Amount = lnItem.Amount
                                gl.ClientID = mInvoice.ClientID
                                gl.CostCenterID = lnItem.CostCenterID
                                ' This branch only runs for vendor credits, so the entry is always
                                ' a debit.
                                gl.Debit = IIf(lnItem.VendorCredit, True, False)
                                gl.Description = mInvoice.PayeeName & IIf(mInvoice.InvoiceNumber = "", "", ", Invoice #:  " & mInvoice.InvoiceNumber) & IIf(lnItem.Description = "", "", "; " & lnItem.Description)
                                gl.LongDescription = lnItem.LongDescription
                                gl.PostingDate = lnItem.PostingDate
                                gl.Source = GeneralLedgerEntry.GLSources.APInvoice
                                gl.TransactionID = lTransaction.TokenID
                                gl.SourceID = lnItem.LineItemID

                                lTransaction.GLEntries.Add(gl)

                                ' Adding the amount back cancels the earlier subtraction, so a
                                ' vendor-credit line nets to zero in Amount. Example: a 100
                                ' regular line and a 30 credit line on one cost center give Amount
                                ' = 100 - 30 + 30 = 100, and PostInvoice credits A/P 100. That
                                ' balances expense DR 100 / CR 30 against A/P DR 30 / CR 100.
                                lTransaction.Amount += gl.Amount

                            End If

                        End If

                    End If


                Next

            End If

            ' True is also returned for a non-accrual invoice, which builds nothing. PostInvoice
            ' then posts nothing for it either.
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Posts the Invoice to the GL
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <param name="eMsg"></param>
    ''' <returns></returns>
    Public Function PostInvoice(ByRef eMsg As String) As Boolean
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("PostInvoice", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            ' Works only on the transactions GetInvoiceTokens left in arCCTransactions. If that
            ' list is empty, the loop posts nothing and the method still returns True.
            If mInvoice.APBasis = AlmeVo.Enums.AccountingBasis.Accrual Then

                'Let's make sure that we have a connection before we begin posting
                If mInvoice Is Nothing Or lDT Is Nothing Then

                    eMsg = "There is a problem with this transaction.  "

                    If mInvoice Is Nothing Then eMsg &= "The invoice is missing or invalid"

                    If lDT Is Nothing Then
                        If mInvoice Is Nothing Then
                            eMsg &= ", and a"
                        Else
                            eMsg &= "A"
                        End If
                        eMsg &= " connection to the database could not be established."
                    Else
                        eMsg &= "."
                    End If

                    Return False

                End If

                ' Joins long descriptions in entry order. Nothing goes before the first one, a
                ' space follows text that already ends in ";", "; " precedes a non-empty one, and
                ' empty ones add nothing. Example: "A;", "", "B" gives "A; B".
                Dim sLongDesc As String = ""

                If mAppendLonDesc Then
                    For Each lTrans As CostCenterTransaction In arCCTransactions
                        For Each gle As GeneralLedgerEntry In lTrans.GLEntries
                            sLongDesc = sLongDesc & IIf(sLongDesc = "", "", IIf(sLongDesc.Trim.EndsWith(";"), " ", IIf(gle.LongDescription = "", "", "; "))) & gle.LongDescription
                        Next
                    Next
                End If

                ' Each cost center is posted as a separate transaction, all under the same token.
                ' A failure on a later cost center returns False without undoing the ones already
                ' posted.
                For Each lTransaction As CostCenterTransaction In arCCTransactions

                    Dim gl As New GeneralLedgerEntry

                    '*** A/P Transaction ***
                    gl.AccountID = mInvoice.APAccountID
                    'in case of "retain payment cc" set option, the CC ID is retain in payment CC id not in Invoice CC id
                    gl.Amount = lTransaction.Amount
                    gl.ClientID = mInvoice.ClientID
                    gl.CostCenterID = lTransaction.CostCenterID
                    ' The A/P credit goes to the invoice's PaymentCCID. When that is -1, it stays
                    ' on the transaction's own cost center, so the assignment above only survives
                    ' in that case.
                    gl.CostCenterID = mInvoice.PaymentCCID
                    If mInvoice.PaymentCCID = -1 Then gl.CostCenterID = lTransaction.CostCenterID
                    Dim lineItemDesc = ""
                    ' Every A/P credit, on any cost center, uses the long description of the first
                    ' line item in the collection, whether or not that item is deleted. Example:
                    ' "Payee; Office supplies, Invoice #:  123".
                    If mInvoice.LineItems.Count > 0 Then lineItemDesc = CType(mInvoice.LineItems(0), InvoiceLineItem).LongDescription
                    gl.Debit = False
                    gl.Description = mInvoice.PayeeName & "; " & lineItemDesc & IIf(mInvoice.InvoiceNumber = "", "", ", Invoice #:  " & mInvoice.InvoiceNumber)
                    gl.PostingDate = mInvoice.PostingDate
                    gl.Source = GeneralLedgerEntry.GLSources.APInvoice
                    ' This credit equals the net Amount gathered from the lines, which is what
                    ' balances the transaction's debits and credits.
                    gl.TransactionID = lTransaction.TokenID
                    gl.LongDescription = sLongDesc

                    lTransaction.GLEntries.Add(gl)

                    ' Post fills eMsg when it fails, and the method returns at once.
                    If lTransaction.Post(eMsg) Then

                        ' The token is confirmed after each successful post, before any
                        ' write-back. A failed confirmation stops the remaining cost centers.
                        If Not Common_Objects.Globals.DT.ValidateAndConfirmToken(lTransaction.TokenID, False, eMsg) Then Return False

                        'If the post was successful, we will set the GL Transaction ID in the invoice line item table
                        For Each lGLEntry As GeneralLedgerEntry In lTransaction.GLEntries

                            ' Only entries built from line items carry a SourceID. The A/P credit
                            ' added above sets none, so no update is issued for it.
                            If lGLEntry.SourceID > 0 Then

                                SQL = "EXEC UpdateLineItemWithGLTransID " & xNullFunctions.iNull(lGLEntry.SourceID) & ", " & xNullFunctions.iNull(lTransaction.TokenID)

                                If Not lDT.ExecuteSQL(SQL, eMsg) Then Return False

                            End If

                        Next

                        ' The same invoice, token and Posted action are written once for each
                        ' cost-center transaction, dated with the invoice's posting date and the
                        ' user from lDT.GetUsrRefID().
                        Dim llParams() As OleDb.OleDbParameter = New ArrayList From {
                            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mInvoice.InvoiceID, "@InvoiceID"),
                            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, lTransaction.TokenID, "@GLTransactionID"),
                            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.Enums.InvoiceActionTypes.Posted, "@ActionType"),
                            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mInvoice.PostingDate, "@ActionDate"),
                            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, lDT.GetUsrRefID(), "@UserID")
                            }.ToArray(GetType(OleDb.OleDbParameter))

                        Dim bSuccess As Boolean = lDT.ExecuteSP("[WriteTokenIDToInvoice]", llParams, eMsg)

                        If Not bSuccess Then Return False

                    Else

                        'If the transaction was a no go, then we will exit this sub
                        Return False

                    End If

                Next

            End If

            'Return success
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets an APTransaction for the Invoice to reverse it
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <param name="eMsg"></param>
    ''' <returns></returns>
    Public Function GetReverseInvoiceTokens(ByRef eMsg As String) As Boolean
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("GetReverseInvoiceTokens", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            eMsg = ""

            'Clear current list of transactions
            arCCTransactions.Clear()

            'Process the invoice if it is accrual based
            If mInvoice.APBasis = AlmeVo.Enums.AccountingBasis.Accrual Then

                'Let's make sure that we have a connection before we begin posting
                If mInvoice Is Nothing Or lDT Is Nothing Then

                    eMsg = "There is a problem with this transaction.  "

                    If mInvoice Is Nothing Then eMsg &= "The invoice is missing or invalid"

                    If lDT Is Nothing Then
                        If mInvoice Is Nothing Then
                            eMsg &= ", and a"
                        Else
                            eMsg &= "A"
                        End If
                        eMsg &= " connection to the database could not be established."
                    Else
                        eMsg &= "."
                    End If

                    Return False

                End If

                ' Creating the PaymentCCID transaction first makes it element 0 of
                ' arCCTransactions, which is the only one ReversePostedInvoice posts. An error
                ' left in eMsg here is still caught by the check in the loop, because the lookups
                ' that follow do not clear eMsg.
                GetCostCenterTransactionArraylist(mInvoice.PaymentCCID, arTokens, eMsg)

                ' Unlike GetInvoiceTokens, this loop keeps deleted lines and does not skip applied
                ' vendor credits.
                For Each lnItem As InvoiceLineItem In mInvoice.LineItems

                    Dim gl As New GeneralLedgerEntry

                    Dim lTransaction = GetCostCenterTransactionArraylist(lnItem.CostCenterID, arTokens, eMsg)

                    If eMsg <> "" Then Return False

                    'Expense Transaction
                    gl.AccountID = lnItem.ExpenseGLAccountID
                    gl.Amount = lnItem.Amount
                    gl.ClientID = mInvoice.ClientID
                    gl.CostCenterID = lnItem.CostCenterID
                    ' The sides are the reverse of GetInvoiceTokens: a vendor credit becomes a
                    ' debit and a regular line becomes a credit.
                    gl.Debit = IIf(lnItem.VendorCredit, True, False)
                    ' The invoice number is always included here, even when it is blank, for
                    ' example "[REVERSAL] - Payee, Invoice #:  123".
                    gl.Description = "[REVERSAL] - " & mInvoice.PayeeName & ", Invoice #:  " & mInvoice.InvoiceNumber
                    gl.PostingDate = lnItem.PostingDate
                    gl.Source = GeneralLedgerEntry.GLSources.APInvoice
                    gl.TransactionID = lTransaction.TokenID
                    gl.SourceID = lnItem.LineItemID

                    lTransaction.GLEntries.Add(gl)

                    If lnItem.VendorCredit Then
                        lTransaction.Amount -= gl.Amount
                    Else
                        lTransaction.Amount += gl.Amount
                    End If

                Next

            End If

            ' The entries built for element 0 are cleared by ReversePostedInvoice before it loads
            ' the stored ones. Only that transaction's object and token are carried forward.
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Posts the reversal of the Invoice to the GL
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    ''' <param name="eMsg"></param>
    ''' <returns></returns>
    Public Function ReversePostedInvoice(ByRef eMsg As String) As Boolean
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("ReversePostedInvoice", New Type() {GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try


            'If the invoice is accrual based
            If mInvoice.APBasis = AlmeVo.Enums.AccountingBasis.Accrual Then

                'Let's make sure that we have a connection before we begin posting
                If mInvoice Is Nothing Or lDT Is Nothing Then

                    eMsg = "There is a problem with this transaction.  "

                    If mInvoice Is Nothing Then eMsg &= "The invoice is missing or invalid"

                    If lDT Is Nothing Then
                        If mInvoice Is Nothing Then
                            eMsg &= ", and a"
                        Else
                            eMsg &= "A"
                        End If
                        eMsg &= " connection to the database could not be established."
                    Else
                        eMsg &= "."
                    End If

                    Return False

                End If

                Dim ds As New DataSet

                ' Loads the entries previously posted for this invoice. These stored rows are what
                ' gets reversed, not the entries built in memory.
                SQL = "EXEC [LoadInvoiceReversalGLEntries] " & xNullFunctions.iNull(mInvoice.InvoiceID)

                ' The rows are placed in a table named "GL" inside ds.
                lDT.SelectFill(SQL, "GL", ds, eMsg)

                ' Requires GetReverseInvoiceTokens to have run first. With an empty list, this
                ' index throws ArgumentOutOfRangeException, which the handler below logs and
                ' rethrows.
                Dim Transaction As CostCenterTransaction = arCCTransactions(0)

                ' Discards the entries built by GetReverseInvoiceTokens so that only the reversed
                ' stored entries are posted.
                Transaction.GLEntries.Clear()

                ' An empty filter keeps every row, and the rows are ordered by TransactionID,
                ' highest first.
                For Each r As DataRow In ds.Tables("GL").Select("", "TransactionID DESC")

                    Dim gl As New GeneralLedgerEntry(r)

                    ' Each stored row becomes a new entry: GLID 0, the opposite side, dated
                    ' mRevPostingDate, and carrying this transaction's token. Amount, account,
                    ' cost center and SourceID come from the row.
                    gl.Debit = Not gl.Debit
                    gl.GLID = 0
                    gl.PostingDate = mRevPostingDate
                    gl.TransactionID = Transaction.TokenID
                    gl.Description = "[REVERSAL] - " & mInvoice.PayeeName & ", Invoice #:  " & mInvoice.InvoiceNumber

                    Transaction.GLEntries.Add(gl)

                Next

                If Transaction.Post(eMsg) Then

                    If Not Common_Objects.Globals.DT.ValidateAndConfirmToken(Transaction.TokenID, False, eMsg) Then Return False

                    'If the post was successful, we will clear the GL Transaction ID in the invoice line item table
                    For Each lGLEntry As GeneralLedgerEntry In Transaction.GLEntries

                        ' SourceID values come from the stored rows. Each line item that has one
                        ' has its GL transaction link cleared.
                        If lGLEntry.SourceID > 0 Then

                            SQL = "EXEC ReverseLineItemGLTransID " & xNullFunctions.iNull(lGLEntry.SourceID)

                            If Not lDT.ExecuteSQL(SQL, eMsg) Then Return False

                        End If

                    Next

                    ' Records the reversal against the invoice with the Reversed action, dated
                    ' mRevPostingDate rather than the invoice's posting date.
                    Dim llParams() As OleDb.OleDbParameter = New ArrayList From {
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mInvoice.InvoiceID, "@InvoiceID"),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Transaction.TokenID, "@GLTransactionID"),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.Enums.InvoiceActionTypes.Reversed, "@ActionType"),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mRevPostingDate, "@ActionDate"),
                        AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, lDT.GetUsrRefID(), "@UserID")
                            }.ToArray(GetType(OleDb.OleDbParameter))

                    Dim bSuccess As Boolean = lDT.ExecuteSP("[WriteTokenIDToInvoice]", llParams, eMsg)

                    If Not bSuccess Then Return False

                Else

                    'If the transaction was a no go, then we will exit this sub
                    Return False

                End If

            End If

            'Return success
            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

    ''' <summary>
    ''' Set this before calling ReversePostedInvoice, which reads the date.
    ''' </summary>
    Public Property RevPostingDate() As Date
        Get
            Return mRevPostingDate
        End Get
        Set(ByVal Value As Date)
            mRevPostingDate = Value
        End Set
    End Property

#End Region

#Region " Payment Worker Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Gets an A/P Transaction for the Payment
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function GetPaymentTokens(ByRef DT As CaliberData.Data, ByRef eMsg As String, Optional detailLog As Boolean = False) As Boolean
        ' The type array includes the Boolean of the optional parameter, because reflection sees
        ' optional parameters as ordinary ones.
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("GetPaymentTokens", New Type() {GetType(CaliberData.Data).MakeByRefType(), GetType(String).MakeByRefType(), GetType(Boolean)})
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {DT, eMsg, detailLog}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try

            'Ensure that we have a connection to the db and an invoice object
            If mPayment Is Nothing Or lDT Is Nothing Then

                'At least one of the objects is missing or invalid, so
                'we will raise an error
                eMsg = "There is a problem with this transaction.  "

                If mPayment Is Nothing Then eMsg &= "The invoice is missing or invalid"

                If lDT Is Nothing Then

                    If mInvoice Is Nothing Then
                        eMsg &= ", and a"
                    Else
                        eMsg &= "A"
                    End If

                    eMsg &= " connection to the database could not be established."

                Else

                    eMsg &= "."

                End If

                Return False

            Else

                ' detailLog only gates the Information traces. The warnings, and the insert log
                ' before each save, are always written.
                If detailLog Then _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Information($"Entering 'GetPaymentTokens' method for PaymentId: {xNullFunctions.iNull(Me.mPayment.PaymentID, 0)}")

                eMsg = ""

                'Clear current list of transactions
                arCCTransactions.Clear()

                'Clear current list of applied payments
                mPayment.AppliedPayments.Clear()

                ' Pool of regular line payment amounts, used to cap vendor credits when the
                ' payment itself is zero.
                Dim zeroAmtDollarAmt As Decimal = 0

                If detailLog Then _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Information($"Verifying payment amount for PaymentId: {mPayment.PaymentID}.")

                ' For a zero-amount payment, vendor credits may not exceed the regular amounts
                ' across all invoices. Example: regular lines of 50 and credits of 30 then 40. The
                ' pool drops to 20 after the 30, and the 40 credit is cut to 20. Any later credit
                ' is cut to 0.
                If mPayment.Amount = 0 Then

                    For Each lInv As Invoice In mPayment.Invoices

                        For Each lnItem As InvoiceLineItem In lInv.LineItems

                            If Not lnItem.VendorCredit Then zeroAmtDollarAmt += lnItem.PaymentAmount

                        Next

                    Next

                    For Each lInv As Invoice In mPayment.Invoices

                        For Each lnItem As InvoiceLineItem In lInv.LineItems

                            If lnItem.VendorCredit Then

                                If zeroAmtDollarAmt - lnItem.PaymentAmount < 0 Then

                                    ' The credit is cut to what is left in the pool, and its
                                    ' applied amount follows, leaving the pool at zero.
                                    lnItem.PaymentAmount = zeroAmtDollarAmt
                                    lnItem.AmountApplied = lnItem.PaymentAmount

                                    zeroAmtDollarAmt = zeroAmtDollarAmt - lnItem.PaymentAmount
                                Else

                                    zeroAmtDollarAmt = zeroAmtDollarAmt - lnItem.PaymentAmount

                                End If


                            End If

                        Next

                    Next


                End If


                zeroAmtDollarAmt = 0

                '*** Invoice Transactions ***
                'Look at the invoice(s) and gather line item transactions
                For Each inv As Invoice In mPayment.Invoices

                    If detailLog Then _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Information($"Processing InvoiceId: {inv.InvoiceID}, for PaymentId: {mPayment.PaymentID}.")

                    Dim totalInvoiceAmt As Decimal = 0
                    Dim totalVendorCreditAmt As Decimal = 0
                    Dim totalDollarAmt As Decimal = 0

                    ' Both branches set AmountApplied, Amount and RemainingBalance to the line's
                    ' PaymentAmount. From here on, each line's Amount is what this payment pays on
                    ' it, not the original invoice amount.
                    For Each lnItem As InvoiceLineItem In inv.LineItems

                        If lnItem.VendorCredit Then

                            totalInvoiceAmt -= lnItem.PaymentAmount
                            totalVendorCreditAmt += lnItem.PaymentAmount

                            lnItem.AmountApplied = lnItem.PaymentAmount
                            lnItem.Amount = lnItem.PaymentAmount
                            lnItem.RemainingBalance = lnItem.PaymentAmount

                        Else

                            totalInvoiceAmt += lnItem.PaymentAmount
                            totalDollarAmt += lnItem.PaymentAmount

                            lnItem.AmountApplied = lnItem.PaymentAmount
                            lnItem.Amount = lnItem.PaymentAmount
                            lnItem.RemainingBalance = lnItem.PaymentAmount

                        End If

                    Next

                    If detailLog Then _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Information($"Line items amount validation finished for InvoiceId: {inv.InvoiceID} and PaymentId: {mPayment.PaymentID}")

                    'Now create the transaction for this invoice
                    For Each lnItem As InvoiceLineItem In inv.LineItems

                        Dim costCenterId = lnItem.CostCenterID

                        If detailLog Then _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Information($"Attempting to get CostCenterTransaction for ccID: {costCenterId} and PaymentId: {mPayment.PaymentID}")

                        ' Lines are grouped by their own cost center. The first lookup of the
                        ' instance fetches the shared token into mTokenID.
                        Dim lTransaction As CostCenterTransaction = GetCostCenterTransactionArraylist(lnItem.CostCenterID, arTokens, eMsg)

                        If eMsg <> "" Then
                            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Warning($"Failed to get or create CostCenterTransaction for ccID: {costCenterId}, PaymentId: {mPayment.PaymentID} and lineItemId: {lnItem.LineItemID}. Error: {eMsg}")
                            Return False
                        End If

                        If lTransaction Is Nothing Then
                            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Warning($"Failed to get or create CostCenterTransaction for ccID: {costCenterId}, PaymentId: {mPayment.PaymentID} and lineItemId: {lnItem.LineItemID}. The returned object is null.")
                        End If

                        If detailLog Then _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Information($"Got CostCenterTransaction with TokenID: {lTransaction.TokenID} for ccID: {costCenterId}, PaymentId: {mPayment.PaymentID} and lineItemId: {lnItem.LineItemID}.")

                        ' A transaction keeps the A/P account of the first invoice that reached
                        ' it.
                        If lTransaction.APAccountID = 0 Then lTransaction.APAccountID = inv.APAccountID

                        ' Each invoice number is recorded once per transaction. Its amount is
                        ' added at the same time, so both lists stay aligned by index for
                        ' InvoiceNumbersString and InvoiceAmountsString.
                        If Not lTransaction.InvoiceNumbers.Contains(inv.InvoiceNumber) Then
                            lTransaction.InvoiceNumbers.Add(inv.InvoiceNumber)
                            lTransaction.InvoiceAmounts.Add(inv.Amount)
                        End If


                        ' One applied-payment record is created per line item, on the same
                        ' connection settings as lDT and with this instance's user.
                        Dim ap As New AppliedPaymentAP(lDT.ConnectionString, lDT.URL, lDT.ConnectionType, mUserID)

                        If detailLog Then _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Information($"Getting 'AppliedPaymentAP' params for PaymentId: {mPayment.PaymentID} and lineItemId: {lnItem.LineItemID}.")

                        With ap
                            .Amount = lnItem.PaymentAmount
                            .GLTransactionID = lTransaction.TokenID
                            .InvoiceID = inv.InvoiceID
                            .LineItemID = lnItem.LineItemID
                            .PaymentGLAccount = mPayment.PaymentGLAccountID1
                            .CostCenterID = mPayment.PaymentCCID
                            ' PaymentCCID of -1 leaves the record on the line's own cost center;
                            ' any other value moves it to the payment's cost center.
                            If mPayment.PaymentCCID = -1 Then .CostCenterID = lnItem.CostCenterID
                            .PaymentID = mPayment.PaymentID
                            .VendorCredit = lnItem.VendorCredit
                            ' The line description wins when it is present, otherwise payee plus
                            ' invoice number is used. The payment type is then appended, for
                            ' example "Payee, Invoice #:  123, Check #: 1001". Manual checks use
                            ' CheckNumber, and other check types and unknown types use
                            ' PostedCheckNumber.
                            .Desc = IIf(lnItem.Description <> "", lnItem.Description, mPayment.PayeeName & IIf(inv.InvoiceNumber = "", "", ", Invoice #:  " & inv.InvoiceNumber))
                            Select Case mPayment.PaymentType1
                                Case AlmeVo.Enums.PaymentTypes.ACH
                                    .Desc &= ", ACH"
                                Case AlmeVo.Enums.PaymentTypes.API
                                    .Desc &= ", API Payment"
                                Case AlmeVo.Enums.PaymentTypes.Cash
                                    .Desc &= ", Cash"
                                Case AlmeVo.Enums.PaymentTypes.CashiersCheck
                                    .Desc &= ", Cashiers Check"
                                Case AlmeVo.Enums.PaymentTypes.CentralDisbursing
                                    .Desc &= ", Central Disbursing"
                                Case AlmeVo.Enums.PaymentTypes.MutualPay
                                    .Desc &= ", Mutual Pay"
                                Case AlmeVo.Enums.PaymentTypes.Check
                                    .Desc &= ", Check #: " & mPayment.PostedCheckNumber
                                Case AlmeVo.Enums.PaymentTypes.CreditCard
                                    .Desc &= ", Credit Card"
                                Case AlmeVo.Enums.PaymentTypes.ManualCheck
                                    .Desc &= ", Manual Check #: " & mPayment.CheckNumber
                                Case AlmeVo.Enums.PaymentTypes.MoneyOrder
                                    .Desc &= ", Money Order"
                                Case AlmeVo.Enums.PaymentTypes.OnLine
                                    .Desc &= ", Online"
                                Case AlmeVo.Enums.PaymentTypes.Paypal
                                    .Desc &= ", PayPal"
                                Case AlmeVo.Enums.PaymentTypes.PostingBatchCheck
                                    .Desc &= ", Check #: " & mPayment.PostedCheckNumber
                                Case AlmeVo.Enums.PaymentTypes.WireTransfer
                                    .Desc &= ", Wire Transfer"
                                Case Else
                                    .Desc &= ", Check #: " & mPayment.PostedCheckNumber
                            End Select

                        End With

                        _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Information($"Inserting 'AppliedPaymentAP' for PaymentId {xNullFunctions.iNull(mPayment.PaymentID, 0)}, InvoiceId {xNullFunctions.iNull(inv.InvoiceID, 0)} and GLTransactionId {xNullFunctions.iNull(lTransaction.TokenID, 0)}.")

                        ' Each record is saved before any GL entry exists. A failed save returns
                        ' False, and records saved for earlier lines remain saved.
                        If Not ap.Save(eMsg) Then
                            _logger.ForContext("MethodName", System.Reflection.MethodBase.GetCurrentMethod().Name).ForContext("EventName", "SavePayment").Warning($"Failed attempt to insert 'AppliedPaymentAP' for PaymentId {xNullFunctions.iNull(mPayment.PaymentID, 0)}, InvoiceId {xNullFunctions.iNull(inv.InvoiceID, 0)} and GLTransactionId {xNullFunctions.iNull(lTransaction.TokenID, 0)}. Reason {eMsg}")
                            Return False
                        End If

                        ' AppliedPayments was cleared at the start, so after this loop it holds
                        ' exactly the records saved in this call, and PostPayment reads them.
                        mPayment.AddAppliedPayment(ap)

                        ' Cash basis books the expense at payment time. Accrual basis instead
                        ' debits A/P, since the expense was booked when the invoice was posted.
                        If mPayment.APBasis = AlmeVo.Enums.AccountingBasis.Cash Then

                            Dim gl As New GeneralLedgerEntry

                            With gl
                                'Expense Transaction
                                .AccountID = lnItem.ExpenseGLAccountID
                                .Amount = lnItem.PaymentAmount
                                .ClientID = mPayment.ClientID
                                .CostCenterID = lnItem.CostCenterID
                                ' A regular line debits expense, and a vendor credit credits it.
                                .Debit = IIf(lnItem.VendorCredit, False, True)


                                ' Built only from the parts the client settings switch on, joined
                                ' with ", ". Example with the payment string, payee, check number
                                ' and invoice number on: "Payment: Payee, Check #: 1001, Invoice
                                ' #: 123".
                                Dim Description As String = ""

                                If mAPGLSetting.IncludePaymentString Then Description = "Payment: "

                                If mAPGLSetting.IncludePayee Then Description &= mPayment.PayeeName

                                If mAPGLSetting.IncludeCheckNumber Then

                                    ' Non-check payment types put a word after "Check #: ", such
                                    ' as "Check #: ACH".
                                    Description &= IIf(Description = "", "", ", ") & "Check #: "

                                    Select Case mPayment.PaymentType1

                                        Case AlmeVo.Enums.PaymentTypes.ACH
                                            Description &= "ACH"
                                        Case AlmeVo.Enums.PaymentTypes.API
                                            Description &= "API Payment"
                                        Case AlmeVo.Enums.PaymentTypes.Cash
                                            Description &= "Cash"
                                        Case AlmeVo.Enums.PaymentTypes.CashiersCheck
                                            Description &= "Cashiers Check"
                                        Case AlmeVo.Enums.PaymentTypes.CentralDisbursing
                                            Description &= "Central Disbursing"
                                        Case AlmeVo.Enums.PaymentTypes.MutualPay
                                            Description &= "Mutual Pay"
                                        Case AlmeVo.Enums.PaymentTypes.Check
                                            Description &= mPayment.PostedCheckNumber
                                        Case AlmeVo.Enums.PaymentTypes.CreditCard
                                            Description &= "Credit Card"
                                        Case AlmeVo.Enums.PaymentTypes.ManualCheck
                                            Description &= mPayment.CheckNumber
                                        Case AlmeVo.Enums.PaymentTypes.MoneyOrder
                                            Description &= "Money Order"
                                        Case AlmeVo.Enums.PaymentTypes.OnLine
                                            Description &= "On-Line"
                                        Case AlmeVo.Enums.PaymentTypes.Paypal
                                            Description &= "PayPal"
                                        Case AlmeVo.Enums.PaymentTypes.PostingBatchCheck
                                            Description &= mPayment.PostedCheckNumber
                                        Case AlmeVo.Enums.PaymentTypes.WireTransfer
                                            Description &= "Wire Transfer"
                                        Case Else
                                            Description &= mPayment.PostedCheckNumber
                                    End Select

                                End If

                                If mAPGLSetting.IncludeInvoiceNumber Then

                                    Description &= IIf(Description = "", "", ", ") & "Invoice #: " & inv.InvoiceNumber

                                    If mAPGLSetting.IncludeInvoiceAmount Then

                                        ' FormatCurrency follows the current culture. Spaces are
                                        ' removed from its output, so an amount reads like
                                        ' "$1,234.56".
                                        Description &= IIf(Description = "", "", ", ") & "Invoice Amount: " & FormatCurrency(inv.Amount).Replace(" ", "")

                                    End If

                                End If

                                If mAPGLSetting.IncludeLineItemDesc Then

                                    ' The ", " separator is added only when both the text so far
                                    ' and the line description are non-empty.
                                    Description &= IIf(Description = "", "", IIf(lnItem.Description = "", "", ", ")) & lnItem.Description

                                End If

                                .Description = Description
                                .LongDescription = lnItem.LongDescription
                                .PostingDate = mPayment.PaymentDate
                                .Source = GeneralLedgerEntry.GLSources.APInvoice
                                ' Carries the shared token held in mTokenID.
                                .TransactionID = mTokenID
                            End With

                            If Not lTransaction.GLEntries.Contains(gl) Then
                                lTransaction.GLEntries.Add(gl)
                            End If

                        Else

                            ' An accrual vendor credit is netted against a debit already on the
                            ' invoice's A/P account in this transaction, instead of getting its
                            ' own entry.
                            If lnItem.VendorCredit Then

                                Dim fgl As GeneralLedgerEntry = Nothing

                                For Each glEntry As GeneralLedgerEntry In lTransaction.GLEntries

                                    ' The first debit on that A/P account is used. This can be an
                                    ' entry created for an earlier regular line of any invoice
                                    ' that shares the transaction.
                                    If glEntry.AccountID = inv.APAccountID And glEntry.Debit = True Then
                                        fgl = glEntry
                                        Exit For
                                    End If

                                Next

                                ' When no such debit exists yet, a zero-amount A/P debit is
                                ' created to absorb the credit. Example: if the 30 credit comes
                                ' before any regular line, this entry ends at -30, and a later
                                ' regular line of 100 adds its own separate debit.
                                If fgl Is Nothing Then

                                    fgl = New GeneralLedgerEntry

                                    With fgl

                                        'A/P Transaction
                                        .AccountID = inv.APAccountID
                                        .Amount = 0
                                        .ClientID = mPayment.ClientID
                                        .CostCenterID = inv.PaymentCCID
                                        ' The cost center is chosen the same way as for the
                                        ' applied payment: the invoice's PaymentCCID, or the
                                        ' line's cost center when that is -1.
                                        If inv.PaymentCCID = -1 Then .CostCenterID = lnItem.CostCenterID
                                        .Debit = True
                                        .Description = mPayment.PayeeName & IIf(inv.InvoiceNumber = "", "", ", Invoice #:  " & inv.InvoiceNumber)

                                        'Append paymentType into Description
                                        Select Case mPayment.PaymentType1

                                            Case AlmeVo.Enums.PaymentTypes.ACH
                                                .Description &= ", ACH"
                                            Case AlmeVo.Enums.PaymentTypes.API
                                                .Description &= ", API Payment"
                                            Case AlmeVo.Enums.PaymentTypes.Cash
                                                .Description &= ", Cash"
                                            Case AlmeVo.Enums.PaymentTypes.CashiersCheck
                                                .Description &= ", Cashiers Check"
                                            Case AlmeVo.Enums.PaymentTypes.CentralDisbursing
                                                .Description &= ", Central Disbursing"
                                            Case AlmeVo.Enums.PaymentTypes.Check
                                                .Description &= ", Check #: " & mPayment.PostedCheckNumber
                                            Case AlmeVo.Enums.PaymentTypes.CreditCard
                                                .Description &= ", Credit Card"
                                            Case AlmeVo.Enums.PaymentTypes.ManualCheck
                                                .Description &= ", Manual Check #: " & mPayment.CheckNumber
                                            Case AlmeVo.Enums.PaymentTypes.MoneyOrder
                                                .Description &= ", Money Order"
                                            Case AlmeVo.Enums.PaymentTypes.OnLine
                                                .Description &= ", Online"
                                            Case AlmeVo.Enums.PaymentTypes.Paypal
                                                .Description &= ", PayPal"
                                            Case AlmeVo.Enums.PaymentTypes.PostingBatchCheck
                                                .Description &= ", Check #: " & mPayment.PostedCheckNumber
                                            Case AlmeVo.Enums.PaymentTypes.WireTransfer
                                                .Description &= ", Wire Transfer"
                                            Case Else
                                                .Description &= ", Check #: " & mPayment.PostedCheckNumber
                                        End Select
                                        .PostingDate = mPayment.PaymentDate
                                        .Source = GeneralLedgerEntry.GLSources.APInvoice
                                        .TransactionID = mTokenID

                                    End With

                                    If Not lTransaction.GLEntries.Contains(fgl) Then
                                        lTransaction.GLEntries.Add(fgl)
                                    End If

                                End If

                                ' Example: a regular 100 line has already made an A/P debit of
                                ' 100; a 30 vendor credit reduces it to 70.
                                fgl.Amount -= lnItem.PaymentAmount

                            Else

                                ' A regular accrual line debits the invoice's A/P account by its
                                ' payment amount. The IIf always yields True here because this
                                ' branch excludes vendor credits.
                                Dim gl As New GeneralLedgerEntry

                                'A/P Transaction
                                gl.AccountID = inv.APAccountID
                                gl.Amount = lnItem.PaymentAmount
                                gl.ClientID = mPayment.ClientID
                                gl.CostCenterID = inv.PaymentCCID
                                If inv.PaymentCCID = -1 Then gl.CostCenterID = lnItem.CostCenterID
                                gl.Debit = IIf(lnItem.VendorCredit, False, True)
                                gl.Description = mPayment.PayeeName & IIf(inv.InvoiceNumber = "", "", ", Invoice #:  " & inv.InvoiceNumber)

                                'Append paymentType into Description
                                Select Case mPayment.PaymentType1

                                    Case AlmeVo.Enums.PaymentTypes.ACH
                                        gl.Description &= ", ACH"
                                    Case AlmeVo.Enums.PaymentTypes.API
                                        gl.Description &= ", API Payment"
                                    Case AlmeVo.Enums.PaymentTypes.Cash
                                        gl.Description &= ", Cash"
                                    Case AlmeVo.Enums.PaymentTypes.CashiersCheck
                                        gl.Description &= ", Cashiers Check"
                                    Case AlmeVo.Enums.PaymentTypes.CentralDisbursing
                                        gl.Description &= ", Central Disbursing"
                                    Case AlmeVo.Enums.PaymentTypes.MutualPay
                                        gl.Description &= ", Mutual Pay"
                                    Case AlmeVo.Enums.PaymentTypes.Check
                                        gl.Description &= ", Check #: " & mPayment.PostedCheckNumber
                                    Case AlmeVo.Enums.PaymentTypes.CreditCard
                                        gl.Description &= ", Credit Card"
                                    Case AlmeVo.Enums.PaymentTypes.ManualCheck
                                        gl.Description &= ", Manual Check #: " & mPayment.CheckNumber
                                    Case AlmeVo.Enums.PaymentTypes.MoneyOrder
                                        gl.Description &= ", Money Order"
                                    Case AlmeVo.Enums.PaymentTypes.OnLine
                                        gl.Description &= ", Online"
                                    Case AlmeVo.Enums.PaymentTypes.Paypal
                                        gl.Description &= ", PayPal"
                                    Case AlmeVo.Enums.PaymentTypes.PostingBatchCheck
                                        gl.Description &= ", Check #: " & mPayment.PostedCheckNumber
                                    Case AlmeVo.Enums.PaymentTypes.WireTransfer
                                        gl.Description &= ", Wire Transfer"
                                    Case Else
                                        gl.Description &= ", Check #: " & mPayment.PostedCheckNumber
                                End Select


                                gl.LongDescription = lnItem.LongDescription
                                gl.PostingDate = mPayment.PaymentDate
                                gl.Source = GeneralLedgerEntry.GLSources.APInvoice
                                gl.TransactionID = mTokenID

                                If Not lTransaction.GLEntries.Contains(gl) Then
                                    lTransaction.GLEntries.Add(gl)
                                End If

                            End If

                        End If

                        ' The transaction keeps the net paid. Example: 100 regular and 30 credit
                        ' on one cost center leave Amount at 70.
                        If lnItem.VendorCredit Then
                            lTransaction.Amount -= lnItem.PaymentAmount
                        Else
                            lTransaction.Amount += lnItem.PaymentAmount
                        End If

                    Next

                Next

                Return True

            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Posts the Payment to the GL
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function PostPayment(ByRef eMsg As String, x As Integer) As Boolean
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("PostPayment", New Type() {GetType(String).MakeByRefType(), GetType(Integer)})
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {eMsg, x}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim cLongDscrptn As String
            cLongDscrptn = ""

            'Ensure that we have a connection to the db and an invoice object
            If mPayment Is Nothing Or lDT Is Nothing Then

                'At least one of the objects is missing or invalid, so
                'we will raise an error
                eMsg = "There is a problem with this transaction.  "

                If mPayment Is Nothing Then eMsg &= "The payment is missing or invalid"

                If lDT Is Nothing Then

                    If mInvoice Is Nothing Then
                        eMsg &= ", and a"
                    Else
                        eMsg &= "A"
                    End If

                    eMsg &= " connection to the database could not be established."

                Else

                    eMsg &= "."

                End If

                Return False

            Else

                'The Master Transaction which will contain all of the cost center txs
                Dim mTrans As CostCenterTransaction = Nothing

                ' sLongDesc is joined with the same separator rules as in PostInvoice, across
                ' every transaction built by GetPaymentTokens.
                Dim sLongDesc As String = ""
                Dim sDesc As String = ""

                If mAppendLonDesc Then

                    For Each lTrans As CostCenterTransaction In arCCTransactions

                        For Each gle As GeneralLedgerEntry In lTrans.GLEntries
                            sLongDesc = sLongDesc & IIf(sLongDesc = "", "", IIf(sLongDesc.Trim.EndsWith(";"), " ", IIf(gle.LongDescription = "", "", "; "))) & gle.LongDescription
                        Next

                    Next

                End If

                ' The same suffix is used for every rewritten description below. Mutual Pay and
                ' Central Disbursing get no suffix here, and CreditMemoApplied gets its own.
                ' Example: ", Check #: 1001".
                Select Case mPayment.PaymentType1

                    Case AlmeVo.Enums.PaymentTypes.ACH
                        sDesc = ", ACH"
                    Case AlmeVo.Enums.PaymentTypes.API
                        sDesc = ", API Payment"
                    Case AlmeVo.Enums.PaymentTypes.Cash
                        sDesc = ", Cash"
                    Case AlmeVo.Enums.PaymentTypes.CashiersCheck
                        sDesc = ", Cashiers Check"
                    Case AlmeVo.Enums.PaymentTypes.Check
                        sDesc = ", Check #: " & mPayment.PostedCheckNumber.ToString
                    Case AlmeVo.Enums.PaymentTypes.CreditCard
                        sDesc = ", Credit Card"
                    Case AlmeVo.Enums.PaymentTypes.CreditMemoApplied
                        sDesc = ", Credit Memo Applied"
                    Case AlmeVo.Enums.PaymentTypes.ManualCheck
                        sDesc = ", Manual Payment"
                    Case AlmeVo.Enums.PaymentTypes.MoneyOrder
                        sDesc = ", Money Order"
                    Case AlmeVo.Enums.PaymentTypes.OnLine
                        sDesc = ", On-Line Payment"
                    Case AlmeVo.Enums.PaymentTypes.Paypal
                        sDesc = ", PayPal"
                    Case AlmeVo.Enums.PaymentTypes.PostingBatchCheck
                        sDesc = ", Check #: " & mPayment.PostedCheckNumber.ToString
                    Case AlmeVo.Enums.PaymentTypes.WireTransfer
                        sDesc = ", Wire Transfer"
                    Case AlmeVo.Enums.PaymentTypes.MutualPay, AlmeVo.Enums.PaymentTypes.CentralDisbursing
                    Case Else
                        sDesc = ", Check #: " & mPayment.PostedCheckNumber.ToString

                End Select

                'Lets parse the Costcenter loop to get the Invoice numbers attched with payment
                Dim sInvoiceNumbrs As String = ""
                Dim sInvoicesAmounts As String = ""
                Dim iTokenID As Integer = 0

                ' The first transaction becomes the master, and the entries of every other
                ' transaction are copied into it, so one post covers every cost center. iTokenID
                ' and the invoice strings keep the last transaction's values after the loop.
                For Each oCCTrans As CostCenterTransaction In arCCTransactions
                    If mTrans Is Nothing Then mTrans = oCCTrans
                    Dim tGLEntry As New GeneralLedgerEntry

                    iTokenID = oCCTrans.TokenID
                    sInvoiceNumbrs = oCCTrans.InvoiceNumbersString
                    sInvoicesAmounts = oCCTrans.InvoiceAmountsString

                    ' This is a reference comparison, so only the master object itself is skipped.
                    If Not oCCTrans Is mTrans Then
                        For Each gle As GeneralLedgerEntry In oCCTrans.GLEntries
                            mTrans.GLEntries.Add(gle)
                        Next
                    End If
                Next

                'First, run through all apPayments to post the debits for accrual
                '  basis.  For cash basis, we will just collect the info we will
                '  need for the credit when processing accrual basis; we will process
                '  the cash credits last so we can clear out the amount remaining 
                '  from the Amount Applied section and get the last transaction
                'Collect any vendor credits in this collection first.  We will
                '  run thru a second time to apply the cash payment
                Dim APCredits As New ArrayList

                ' Each regular applied payment credits the payment GL account, typically the bank
                ' side, for the amount applied to its line. Vendor-credit applied payments are
                ' held back for netting.
                For Each appliedpmt As AppliedPaymentAP In mPayment.AppliedPayments

                    Dim gl As New GeneralLedgerEntry

                    If Not appliedpmt.VendorCredit Then

                        ' The cost center comes from the applied payment's invoice. It stays 0
                        ' when no invoice matches, and PaymentCCID of -1 falls back to the applied
                        ' payment's own cost center.
                        Dim ivcid = 0
                        For Each inv As Invoice In mPayment.Invoices

                            If appliedpmt.InvoiceID = inv.InvoiceID Then
                                ivcid = inv.PaymentCCID
                                Exit For
                            End If

                        Next

                        'AP Transaction
                        gl.AccountID = mPayment.PaymentGLAccountID1
                        gl.Amount = appliedpmt.Amount
                        gl.ClientID = mPayment.ClientID
                        gl.CostCenterID = ivcid
                        If ivcid = -1 Then gl.CostCenterID = appliedpmt.CostCenterID
                        gl.Debit = False
                        ' Example: "Payment: Payee, Check #: 1001, Invoice #: " followed by the
                        ' last transaction's InvoiceNumbersString.
                        gl.Description = "Payment: " & mPayment.PayeeName & sDesc & ", " & "Invoice #: " & sInvoiceNumbrs
                        If mPayment.APBasis = AlmeVo.Enums.AccountingBasis.Cash And mAPGLSetting.IncludeInvoiceAmount Then
                            gl.Description = gl.Description & ", " & "Invoice Amount: " & sInvoicesAmounts
                        End If
                        gl.PostingDate = mPayment.PaymentDate
                        gl.Source = GeneralLedgerEntry.GLSources.APInvoice
                        gl.TransactionID = iTokenID

                        mTrans.GLEntries.Add(gl)

                    Else

                        APCredits.Add(appliedpmt)

                    End If

                Next

                ' Each vendor credit reduces the payment-account credits on the same cost center
                ' in entry order. Example: credits of 50 and 40 and a vendor credit of 70. The
                ' first credit goes to 0 and leaves 20, then the second drops to 20. The in-memory
                ' Amount of the applied payment is reduced as it is used up.
                For Each ap As AppliedPaymentAP In APCredits

                    For Each gle As GeneralLedgerEntry In mTrans.GLEntries

                        ' Only credit entries on the same payment account and cost center can
                        ' absorb a vendor credit.
                        If gle.AccountID = ap.PaymentGLAccount And gle.CostCenterID = ap.CostCenterID And gle.Debit = False Then

                            If gle.Amount > ap.Amount Then
                                gle.Amount = gle.Amount - ap.Amount
                                ap.Amount = 0
                                Exit For
                            Else
                                ap.Amount = ap.Amount - gle.Amount
                                gle.Amount = 0
                            End If

                        End If

                    Next

                    ' Any part of the vendor credit left over is booked as a debit on the payment
                    ' account. On cash basis it keeps the description built for that applied
                    ' payment.
                    If ap.Amount > 0 Then

                        Dim gl As New GeneralLedgerEntry

                        'A/P Transaction
                        gl.AccountID = ap.PaymentGLAccount
                        gl.Amount = ap.Amount
                        gl.ClientID = mPayment.ClientID
                        gl.CostCenterID = ap.CostCenterID
                        gl.Debit = True
                        gl.Description = IIf(mPayment.APBasis = AlmeVo.Enums.AccountingBasis.Cash, ap.Desc, "Payment: " & mPayment.PayeeName & sDesc & ", " & "Invoice #: " & sInvoiceNumbrs)
                        If mPayment.APBasis = AlmeVo.Enums.AccountingBasis.Cash And mAPGLSetting.IncludeInvoiceAmount Then
                            gl.Description = gl.Description & ", " & "Invoice Amount: " & sInvoicesAmounts
                        End If

                        gl.PostingDate = mPayment.PaymentDate
                        gl.Source = GeneralLedgerEntry.GLSources.APInvoice
                        gl.TransactionID = mTokenID

                        mTrans.GLEntries.Add(gl)

                    End If

                Next

                'OK, now let's run thru and condense debits and credits.
                '  Debit always goes first in array

                'Add the debits
                Dim arGLEntries As New ArrayList
                'First, let's create the array of GL entries which will include
                '  consolidated DR and CR entries
                'Create a top entry for the credit
                Dim topCreditEntry As GeneralLedgerEntry = Nothing

                ' Entries that share account, cost center and side are merged into one, so each
                ' combination appears once in the posted transaction.
                For Each gl As GeneralLedgerEntry In mTrans.GLEntries

                    Dim DRCRFound As Boolean = False

                    'Line item description should not be appended to the payment amount on Account 101 GL account
                    If Not (mPayment.APBasis = AlmeVo.Enums.AccountingBasis.Cash And gl.Debit = True) Then

                        gl.Description = "Payment: " & mPayment.PayeeName & sDesc & ", " & "Invoice #: " & sInvoiceNumbrs
                        If mPayment.APBasis = AlmeVo.Enums.AccountingBasis.Cash And mAPGLSetting.IncludeInvoiceAmount Then
                            gl.Description = gl.Description & ", " & "Invoice Amount: " & sInvoicesAmounts
                        End If
                    End If


                    For Each GLCon As GeneralLedgerEntry In arGLEntries

                        ' The merge key is account, cost center and side. Amounts are summed into
                        ' the first entry seen for that key.
                        If GLCon.AccountID = gl.AccountID And GLCon.CostCenterID = gl.CostCenterID And GLCon.Debit = gl.Debit Then

                            GLCon.Amount += gl.Amount

                            ' For merged cash-basis debits, only the comma-separated pieces of the
                            ' new description not already present are appended. Example: "Payment:
                            ' P, Check #: 1001, Invoice #: 7" merged with "Payment: P, Check #:
                            ' 1001, Invoice #: 8" becomes "Payment: P, Check #: 1001, Invoice #:
                            ' 7, Invoice #: 8".
                            If mPayment.APBasis = AlmeVo.Enums.AccountingBasis.Cash AndAlso gl.Debit = True Then

                                'Appending Line Item Description into GL Entry Description
                                Dim tGLEntry_desc() = gl.Description.Split(",")
                                Dim cGLCon_desc() = GLCon.Description.Split(",")
                                Dim del_desc As String = ""
                                Dim new_desc As String = ""
                                Dim flag As Boolean = False

                                For i = 0 To tGLEntry_desc.Length - 1
                                    flag = False
                                    For j = 0 To cGLCon_desc.Length - 1
                                        ' Pieces are compared exactly, including their leading
                                        ' spaces, so a piece that differs only by spacing is
                                        ' treated as new.
                                        If cGLCon_desc(j) = tGLEntry_desc(i) Then
                                            del_desc = del_desc & tGLEntry_desc(i)
                                            flag = True
                                        End If
                                    Next
                                    If flag = False Then
                                        ' A bare "Invoice #:" piece, left when the invoice number
                                        ' is blank, is dropped rather than appended.
                                        If tGLEntry_desc(i).Trim = "Invoice #:" Then
                                            Continue For
                                        End If
                                        new_desc = new_desc & (IIf(new_desc = "", "", IIf(new_desc.EndsWith(","), "", ", ")) & tGLEntry_desc(i).Trim)
                                    End If
                                Next

                                new_desc = new_desc.Trim
                                'Appending Line Item Long Description into GL Entry Description
                                GLCon.Description = GLCon.Description & (IIf(GLCon.Description = "", "", IIf(new_desc = "", "", ", ")) & new_desc)
                                ' The long descriptions of merged entries are joined with "; ",
                                ' and empty ones add no separator.
                                GLCon.LongDescription = GLCon.LongDescription & (IIf(GLCon.LongDescription = "", "", IIf(gl.LongDescription = "", "", "; ")) & gl.LongDescription)
                            End If

                            DRCRFound = True
                            Exit For

                        End If

                    Next

                    ' A new key keeps the entry object itself. topCreditEntry ends as the last
                    ' credit that started a new group.
                    If Not DRCRFound Then
                        arGLEntries.Add(gl)

                        'Hold a reference for the top credit entry
                        'We have to do this because it is brought in first by the cash basis code, so
                        'it is in the collection at the top; we want it at the end for the displayed checks
                        If Not gl.Debit Then topCreditEntry = gl

                    End If


                Next

                ' That credit is removed and re-added so it sits after all other entries in the
                ' posted list.
                If topCreditEntry IsNot Nothing Then

                    'Get rid of this item
                    arGLEntries.Remove(topCreditEntry)

                    'Add it back in to the end of the series of GL entries
                    arGLEntries.Add(topCreditEntry)

                End If

                ' With the setting on, accrual posts put the combined long description on every
                ' entry, while cash posts put it only on credits and leave the expense debits
                ' their own.
                If mAppendLonDesc Then
                    If mPayment.APBasis = AlmeVo.Enums.AccountingBasis.Accrual Then
                        For Each gl2 As GeneralLedgerEntry In arGLEntries
                            'Appending Line Item Long Description into GL Entry Long Description
                            gl2.LongDescription = sLongDesc
                        Next
                    Else
                        For Each gl2 As GeneralLedgerEntry In arGLEntries
                            'Appending Line Item Long Description into GL Entry Long Description for CR entries only
                            If Not gl2.Debit Then gl2.LongDescription = sLongDesc
                        Next
                    End If
                End If

                ' The condensed list replaces the master's entries, so only merged entries are
                ' posted.
                mTrans.GLEntries = arGLEntries

                'OK, we have new entries to post
                If mTrans.Post(eMsg) Then

                    ' If the token cannot be confirmed after posting, ClearPayment runs with the
                    ' payment ID and mUserID, and the method reports failure.
                    If Not Common_Objects.Globals.DT.ValidateAndConfirmToken(mTrans.TokenID, False, eMsg) Then
                        Dim sClearSQL As String = "EXEC [ClearPayment] " & xNullFunctions.iNull(mPayment.PaymentID) & ", " & xNullFunctions.iNull(mUserID)
                        Common_Objects.Globals.DT.ExecuteSQL(sClearSQL, eMsg)
                        Return False
                    End If

                    'For payment type of check, lets get positive pay information if the settings
                    'for the checking account are set for positive pay
                    If mPayment.PaymentType1 = AlmeVo.Enums.PaymentTypes.Check Or mPayment.PaymentType1 = AlmeVo.Enums.PaymentTypes.ManualCheck Then
                        ' Positive-pay reporting runs only for Check and Manual Check payments
                        ' whose GL account CommonFunctions.BankIsQUAVENO reports as enabled.
                        If CommonFunctions.BankIsQUAVENO(mPayment.PaymentGLAccountID1, True) Then
                            Dim QUAVENOToken As String = ""
                            Dim OrgID As String = ""
                            Dim User As String = ""


                            ' Fills the token, organization and user strings by reference for the
                            ' payment GL account.
                            CommonFunctions.GetPPBIAPIInfo(1, mPayment.PaymentGLAccountID1,
                                                            QUAVENOToken, OrgID, User)

                            'Make sure QUAVENO token, userid, and org id were returned before attempting
                            'to post postive pay info
                            If OrgID <> "" And User <> "" Then

                                ' Only OrgID and User are checked before the integration object is
                                ' built.
                                Dim oPositivePayIntegration As New QUAVENO.Integration(QUAVENOToken, OrgID, User)
                                Dim oPositivePayEntry As New Common_Objects.PositivePayEntry
                                CommonFunctions.GetQUAVENOBankInfo(mPayment.PaymentGLAccountID1,
                                                               oPositivePayEntry.ABANumber,
                                                               oPositivePayEntry.AccountNumber)
                                ' The whole payment amount and the posted check number are
                                ' reported as an issued check that is not void.
                                oPositivePayEntry.CheckAmount = mPayment.Amount
                                oPositivePayEntry.CheckNumber = mPayment.PostedCheckNumber
                                oPositivePayEntry.IssueDate = mPayment.PaymentDate
                                oPositivePayEntry.IsVoid = False
                                oPositivePayEntry.PayeeDescription = mPayment.PayeeName

                                ' The payment is marked only when the send succeeds. A failed send
                                ' does not change the True result, although eMsg may hold its
                                ' message.
                                If oPositivePayIntegration.SendPositivePayEntry(oPositivePayEntry, eMsg) Then
                                    mPayment.SetQUAVENOPosPay2()
                                End If

                            End If

                        End If
                    End If

                    Return True

                Else

                    ' Post has already filled eMsg with the reason.
                    Return False

                End If

            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Voids the Payment in the GL
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function VoidPayment(ByVal PostingDate As Date, ByVal mTokenID As Integer, ByRef eMsg As String) As Boolean
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("VoidPayment", New Type() {GetType(Date), GetType(Integer), GetType(String).MakeByRefType()})
        ' mTokenID here is the parameter and hides the field. The caller must supply the token the
        ' reversing entries are posted under.
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {PostingDate, mTokenID, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try


            'Ensure that we have a connection to the db and an invoice object
            If mPayment Is Nothing Or lDT Is Nothing Then

                'At least one of the objects is missing or invalid, so
                'we will raise an error
                eMsg = "There is a problem with this transaction.  "

                If mPayment Is Nothing Then eMsg &= "The payment is missing or invalid"

                If lDT Is Nothing Then

                    If mPayment Is Nothing Then
                        eMsg &= ", and a"
                    Else
                        eMsg &= "A"
                    End If

                    eMsg &= " connection to the database could not be established."

                Else

                    eMsg &= "."

                End If

                Return False

            Else

                Dim ds As New DataSet
                Dim arGLEntries As New ArrayList

                ' The reversal is built from the payment's stored GL entries, not from anything
                ' built in memory.
                SQL = "EXEC LoadPaymentGLEntries " & xNullFunctions.iNull(mPayment.PaymentID)

                lDT.SelectFill(SQL, "GL", ds, eMsg)

                For Each r As DataRow In ds.Tables("GL").Rows

                    Dim gl As New GeneralLedgerEntry(r)

                    'Switch sides
                    gl.Debit = Not gl.Debit
                    ' GLID 0 makes each reversing entry a new row rather than an update of the
                    ' original.
                    gl.GLID = 0

                    ' An original entry dated after the void date keeps its own day, with the time
                    ' removed. Otherwise the void date is used, so a reversal is never dated
                    ' before the entry it reverses.
                    If New Date(gl.PostingDate.Year, gl.PostingDate.Month, gl.PostingDate.Day, 0, 0, 0) > PostingDate Then
                        gl.PostingDate = New Date(gl.PostingDate.Year, gl.PostingDate.Month, gl.PostingDate.Day, 0, 0, 0)
                    Else
                        gl.PostingDate = PostingDate
                    End If


                    gl.TransactionID = mTokenID
                    ' The original description is kept behind a "[VOID] - " prefix. The reversing
                    ' entry starts unreconciled whatever the original's state was.
                    gl.Description = "[VOID] - " & gl.Description
                    gl.Reconciled = False

                    arGLEntries.Add(gl)

                Next

                If arGLEntries.Count > 0 Then

                    ' ReversePayment runs before the reversing entries are posted. If the posting
                    ' then fails, that call has already been made.
                    SQL = "EXEC ReversePayment " & xNullFunctions.iNull(mPayment.PaymentID) & ", " & xNullFunctions.iNull(mTokenID) & ", " & xNullFunctions.iNull(lDT.GetUsrRefID)

                    If Not lDT.ExecuteSQL(SQL, eMsg) Then

                        Return False

                    Else

                        'OK, we have new entries to post
                        Dim PostException As Boolean = False

                        ' An exception from PostGLEntries is treated like a False return: its
                        ' message goes to eMsg, and the entries are kept in mExceptions.
                        Try
                            If Not lDT.PostGLEntries(arGLEntries, eMsg) Then PostException = True
                        Catch ex As Exception
                            PostException = True
                            eMsg = ex.Message
                        End Try

                        If PostException Then

                            mExceptions.Add(New PostingException(arGLEntries, PostingException.PostingTransactionTypes.GL, eMsg))

                            Return False

                        Else

                            ' The token is confirmed only after the entries have posted without
                            ' error.
                            If Not Common_Objects.Globals.DT.ValidateAndConfirmToken(mTokenID, False, eMsg) Then Return False

                            'For payment type of check, send the void to positive pay if the
                            'checking account is set for positive pay
                            If mPayment.PaymentType1 = AlmeVo.Enums.PaymentTypes.Check Or mPayment.PaymentType1 = AlmeVo.Enums.PaymentTypes.ManualCheck Then
                                ' A void is reported to positive pay under the same conditions as
                                ' the original issue, but it uses CheckNumber instead of
                                ' PostedCheckNumber and marks the entry void.
                                If CommonFunctions.BankIsQUAVENO(mPayment.PaymentGLAccountID1, True) Then
                                    Dim QUAVENOToken As String = ""
                                    Dim OrgID As String = ""
                                    Dim User As String = ""

                                    CommonFunctions.GetPPBIAPIInfo(1, mPayment.PaymentGLAccountID1,
                                                                    QUAVENOToken, OrgID, User)

                                    'Make sure QUAVENO token, userid, and org id were returned before attempting
                                    'to post postive pay info
                                    If OrgID <> "" And User <> "" Then

                                        Dim oPositivePayIntegration As New QUAVENO.Integration(QUAVENOToken, OrgID, User)
                                        Dim oPositivePayEntry As New Common_Objects.PositivePayEntry
                                        CommonFunctions.GetQUAVENOBankInfo(mPayment.PaymentGLAccountID1,
                                                                        oPositivePayEntry.ABANumber,
                                                                        oPositivePayEntry.AccountNumber)
                                        oPositivePayEntry.CheckAmount = mPayment.Amount
                                        oPositivePayEntry.CheckNumber = mPayment.CheckNumber
                                        oPositivePayEntry.IssueDate = mPayment.PaymentDate
                                        oPositivePayEntry.IsVoid = True
                                        oPositivePayEntry.PayeeDescription = mPayment.PayeeName

                                        If oPositivePayIntegration.SendPositivePayEntry(oPositivePayEntry, eMsg) Then
                                            ' The positive-pay flag is set only after a successful
                                            ' send, and the result of that update is not checked.
                                            SQL = "EXEC [SetQUAVENOPosPay] " & xNullFunctions.iNull(mPayment.PaymentID) & ", " & xNullFunctions.bNull(True)
                                            Common_Objects.Globals.DT.ExecuteSQL(SQL, "")
                                        End If

                                    End If

                                End If
                            End If


                            'If the checking account is Avid, invoke Avid API to void the payment
                            If mPayment.PaymentType1 = AlmeVo.Enums.PaymentTypes.Avid AndAlso mPayment.AvidVoidable Then
                                ' The API constructor reports setup problems through eMsg, and the
                                ' void is not attempted when it sets one.
                                Dim avidApi As Common_Objects.Avid.AvidApi = New Common_Objects.Avid.AvidApi(eMsg)
                                If eMsg <> "" Then Return False

                                ' .Result blocks until the asynchronous void finishes. A faulted
                                ' task throws an AggregateException, which the outer handler logs
                                ' and rethrows.
                                Dim success As Boolean = avidApi.VoidAvidPaymentAsync(mPayment.PaymentID).Result
                                If Not success Then
                                    eMsg = "An error ocurred voiding the payment in Avid. You must contact Avid support at support@avidxchange.com"
                                    Return False
                                End If
                            End If

                            Return True

                        End If

                    End If

                Else

                    ' A payment with no stored GL entries counts as voided without calling
                    ' ReversePayment or any outside service.
                    Return True

                End If

            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

#End Region

#Region " Void Invoice "

    ''' <summary>
    ''' mTokenID is a ByRef parameter that hides the field. The reversing entries are stamped with
    ''' the caller's token.
    ''' </summary>
    Public Function VoidInvoice(ByVal PostingDate As Date, ByRef mTokenID As Integer, ByRef eMsg As String) As Boolean
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("VoidInvoice", New Type() {GetType(Date), GetType(Integer).MakeByRefType(), GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {PostingDate, mTokenID, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If mInvoice Is Nothing Or lDT Is Nothing Then

                'At least one of the objects is missing or invalid, so
                'we will raise an error
                eMsg = "There is a problem with this transaction.  "

                If mInvoice Is Nothing Then eMsg &= "The invoice is missing or invalid"

                If lDT Is Nothing Then

                    If mInvoice Is Nothing Then
                        eMsg &= ", and a"
                    Else
                        eMsg &= "A"
                    End If

                    eMsg &= " connection to the database could not be established."

                Else

                    eMsg &= "."

                End If

                Return False

            Else

                Dim ds As New DataSet
                Dim arGLEntries As New ArrayList

                SQL = "EXEC LoadInvoiceGLEntries " & xNullFunctions.iNull(mInvoice.InvoiceID)

                lDT.SelectFill(SQL, "GL", ds, eMsg)

                For Each r As DataRow In ds.Tables("GL").Rows

                    ' Rows tied to a vendor credit (non-zero VendorCreditID, with null treated as
                    ' 0) are not voided with the invoice.
                    If xNullFunctions.iNull(r.Item("VendorCreditID"), 0) = 0 Then
                        Dim gl As New GeneralLedgerEntry(r)

                        'Switch sides
                        gl.Debit = Not gl.Debit
                        gl.GLID = 0
                        ' Unlike VoidPayment, every reversing entry takes the given posting date,
                        ' whatever the original date was.
                        gl.PostingDate = PostingDate
                        gl.TransactionID = mTokenID
                        gl.Description = "[VOID] - " & gl.Description

                        arGLEntries.Add(gl)
                    End If

                Next

                If arGLEntries.Count > 0 Then

                    'OK, we have new entries to post
                    Dim PostException As Boolean = False

                    Try
                        ' Failure handling matches VoidPayment: a False return or an exception is
                        ' recorded in mExceptions and reported through eMsg.
                        If Not lDT.PostGLEntries(arGLEntries, eMsg) Then PostException = True
                    Catch ex As Exception
                        PostException = True
                        eMsg = ex.Message
                    End Try

                    If PostException Then

                        mExceptions.Add(New PostingException(arGLEntries, PostingException.PostingTransactionTypes.GL, eMsg))

                        Return False

                    Else

                        If Not Common_Objects.Globals.DT.ValidateAndConfirmToken(mTokenID, False, eMsg) Then Return False

                        Return True

                    End If

                Else

                    ' An invoice with no non-credit GL entries counts as voided without posting
                    ' anything.
                    Return True

                End If

            End If

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

#End Region

#Region " Get New Token "

    ''' <summary>
    ''' Fetches a fresh confirmation token into the caller's variable. When called from
    ''' GetCostCenterTransactionArraylist, that variable is the mTokenID field.
    ''' </summary>
    Public Function GetNewToken(ByRef mTokenID As Integer, ByRef eMsg As String) As Boolean
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("GetNewToken", New Type() {GetType(Integer).MakeByRefType(), GetType(String).MakeByRefType()})
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {mTokenID, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            SQL = "EXEC GetTransactionConfirmationToken"
            ' SelectScalarInteger works on a Long, so the value goes through a Long local.
            ' Assigning it back to the Integer throws OverflowException when it is out of Integer
            ' range.
            Dim longToken As Long = mTokenID
            ' The success flag from the query becomes the return value through the function name.
            ' eMsg carries the reason on failure.
            GetNewToken = lDT.SelectScalarInteger(SQL, longToken, eMsg)
            mTokenID = longToken
        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

#End Region

#Region " Cost Center Logic "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Takes a Cost Center ID and returns its CostCenterTransaction if it's found 
    '''   in the Transaction array; otherwise a new one is created and added to the array
    ''' </summary>
    ''' <param name="ccID">The CostCenterID we are looking up which has been passed in</param>
    ''' <param name="arTokens">
    ''' The token array that receives a new CostCenterToken when a new token is requested
    ''' </param>
    ''' <param name="eMsg">String; holds any error encountered</param>
    ''' <returns>
    ''' Returns the CostCenterTransaction for the cost center
    ''' </returns>
    ''' -----------------------------------------------------------------------------
    Private Function GetCostCenterTransactionArraylist(ByVal ccID As Integer, ByRef arTokens As ArrayList, ByRef eMsg As String) As CostCenterTransaction
        ' Private methods need NonPublic or Instance binding flags for reflection to find them.
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("GetCostCenterTransactionArraylist", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Integer), GetType(ArrayList).MakeByRefType(), GetType(String).MakeByRefType()}, Nothing)
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {ccID, arTokens, eMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            ' Linear search: the first transaction with a matching cost center is returned, so
            ' each cost center has at most one transaction per build.
            For i As Integer = 0 To arCCTransactions.Count - 1

                If CType(arCCTransactions(i), CostCenterTransaction).CostCenterID = ccID Then
                    Return CType(arCCTransactions(i), CostCenterTransaction)
                End If

            Next

            ' A new transaction is bound to this instance's lDT connection, which it uses when it
            ' posts.
            Dim newTrans As New CostCenterTransaction(lDT)
            Dim tok As CostCenterToken = Nothing

            newTrans.CostCenterID = ccID

            ' A token is fetched only once per instance. Every later cost center reuses mTokenID,
            ' so all transactions from one build share one token.
            If mTokenID = 0 Then

                tok = New CostCenterToken
                tok.CostCenterID = ccID

                ' The Boolean result is not checked here. Callers detect failure by testing eMsg
                ' after this method returns.
                GetNewToken(mTokenID, eMsg)

                tok.TokenID = mTokenID
                arTokens.Add(tok)

            End If

            newTrans.TokenID = mTokenID


            'new transaction to our array
            arCCTransactions.Add(newTrans)

            ' The element just added is returned, which is newTrans.
            Return arCCTransactions(arCCTransactions.Count - 1)

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

#End Region

#Region " IDisposable Support "

    ''' <summary>
    ''' Set once cleanup has run, so repeat Dispose calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("Dispose", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Boolean)}, Nothing)
        MethodTimeLogger.Enter(mb, "AP.Transactions", New Object() {disposing}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Not Me.disposedValue Then
                If disposing Then
                    Try
                        ' Errors while closing the connection are swallowed, and lDT is set to
                        ' Nothing so the object cannot be disposed twice.
                        If lDT IsNot Nothing Then lDT.Dispose() : lDT = Nothing
                    Catch ex As Exception

                    End Try
                End If

            End If
            ' Marked disposed even when called with disposing False, which skips releasing lDT.
            Me.disposedValue = True
        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Sub

    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose

        ' Do not change this line.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)

        ' Do not call Finalize when this object is disposed.

        GC.SuppressFinalize(Me)

    End Sub

#End Region

    Public Overrides Function ToString() As String
        Dim mb As MethodBase = GetType(APTransaction).GetMethod("ToString", New Type() {})
        MethodTimeLogger.Enter(mb, "AP.Transactions", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' If building the full description throws, for example while reading a property of the
            ' invoice or payment, the inner handler falls back to reporting only the token.
            Try
                Dim invDescription As String = "none"
                If mInvoice IsNot Nothing Then
                    ' Invariant culture keeps the IDs free of culture-specific digit grouping. A
                    ' blank invoice number shows as "(none)".
                    invDescription = "InvoiceID=" & mInvoice.InvoiceID.ToString(CultureInfo.InvariantCulture) &
                        " Number=" & If(String.IsNullOrEmpty(mInvoice.InvoiceNumber), "(none)", mInvoice.InvoiceNumber)
                End If
                Dim pmtDescription As String = "none"
                If mPayment IsNot Nothing Then
                    pmtDescription = "PaymentID=" & mPayment.PaymentID.ToString(CultureInfo.InvariantCulture) &
                        " Check#=" & mPayment.CheckNumber.ToString(CultureInfo.InvariantCulture)
                End If
                ' The reversal date is written as yyyy-MM-dd. Example: "APTransaction[TokenID=0,
                ' UserID=5, Invoice=none, Payment=PaymentID=9 Check#=1001, RevPostingDate=...]".
                Return String.Format(CultureInfo.InvariantCulture,
                             "APTransaction[TokenID={0}, UserID={1}, Invoice={2}, Payment={3}, RevPostingDate={4:yyyy-MM-dd}]",
                             mTokenID, mUserID, invDescription, pmtDescription, mRevPostingDate)
            Catch
                Return "APTransaction[TokenID=" & mTokenID.ToString() & "]"
            End Try

        Catch ex As Exception
            MethodTimeLogger.Fault(mb, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(mb, sw.ElapsedMilliseconds, "AP.Transactions")
        End Try

    End Function

End Class
