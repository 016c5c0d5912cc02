' Groups the invoices handed in by the caller into client, bank account and payee payment items,
' shows the proposed payments as HTML in the embedded browser, then creates, posts and prints
' those payments when the user confirms. The Load handler builds the shared mClients grouping and
' the Make Payments handler walks it, so the grouping must exist before payments are made. When
' the data connection's new-AP flag is set, payments are first collected and validated as one
' batch through the invoice-entry object, then posted and printed. Otherwise each payment is saved
' and printed as it is built. The Print button backs up the browser's page-setup registry values,
' overrides them for the printout and writes them back afterwards.
Imports APApplicationLayer
Imports APFunctions
Imports APVBCheckPrinting
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports Caliber.Exceptions
Imports APForms

Public Class frmInvoicePaymentsNewAP
    ''' <summary>
    ''' Top of the grouping built in Load. It holds one ClientAccountCollection per distinct
    ''' ClientID and PaymentTypeID pair; each holds AccountPaymentCollections, and those hold
    ''' PaymentItems. btnMakePayments_Click reads the same objects.
    ''' </summary>
    Dim mClients As New ArrayList()
    ''' <summary>
    ''' This is the list object the caller passed in, not a copy, so the removals Load makes for
    ''' inactive GL accounts are visible to the caller.
    ''' </summary>
    Dim mInvoices As New ArrayList()
    ''' <summary>
    ''' Starts at 0. btnCancel_Click sets it to -1, and Load aborts when it finds -1.
    ''' </summary>
    Dim mOffendingInvoiceID As Integer = 0
    ''' <summary>
    ''' Load returns DialogResult.Abort when this is set. It is exposed through the OffendingInvoice
    ''' property.
    ''' </summary>
    Dim mOffendingInvoice As Common_Objects.InvoiceViewerRecord = Nothing
    ''' <summary>
    ''' Set in Load when any client group uses the voucher-check payment type. btnMakePayments_Click
    ''' then shows the pd1 print dialog before processing and stops if the user does not confirm.
    ''' </summary>
    Dim mBShowPrintDialog As Boolean = False
    ''' <summary>
    ''' Assigned only by the first constructor. The new-AP path calls GetPayment, ValidatePayment
    ''' and PostPayment on it, and raises an exception when it is Nothing.
    ''' </summary>
    Private _invoiceEntry As APApplicationLayer.APInvoiceEntry

    ''' <summary>
    ''' Registry key and the saved header, footer and margin values. tsbPrint_Click uses them to
    ''' restore the browser page setup after printing.
    ''' </summary>
    Dim rKEY As Microsoft.Win32.RegistryKey = Nothing
    Dim footer As String = ""
    Dim header As String = ""

    ''' <summary>
    ''' These defaults equal the margins tsbPrint_Click writes before printing, so a restore after a
    ''' failed read writes the same 0.75 values back.
    ''' </summary>
    Dim margin_bottom As Decimal = 0.75D
    Dim margin_left As Decimal = 0.75D
    Dim margin_right As Decimal = 0.75D
    Dim margin_top As Decimal = 0.75D
    ''' <summary>
    ''' Set only after the header and footer were read, so the restore step never writes back values
    ''' that were never read.
    ''' </summary>
    Dim bGotValue As Boolean = False

    ''' <summary>
    ''' Use this constructor when the new-AP process is on, because that path needs the
    ''' invoice-entry object for building, validating and posting payments.
    ''' </summary>
    Public Sub New(ByVal oInvoiceEntry As APInvoiceEntry, ByVal oInvoices As ArrayList)
        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mInvoices = oInvoices
        Me._invoiceEntry = oInvoiceEntry
    End Sub

    ''' <summary>
    ''' Leaves _invoiceEntry as Nothing. With the new-AP flag on, processing then fails with the
    ''' "application is null" message shown by the click handler.
    ''' </summary>
    Public Sub New(ByVal ar As ArrayList)
        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mInvoices = ar
    End Sub

    ''' <summary>
    ''' Exposes the invoice that makes Load abort. The caller can read it after the dialog returns
    ''' Abort.
    ''' </summary>
    Public ReadOnly Property OffendingInvoice() As Common_Objects.InvoiceViewerRecord
        Get
            Return mOffendingInvoice
        End Get
    End Property
    Public ReadOnly Property OffendingInvoiceID() As Integer
        Get
            Return mOffendingInvoiceID
        End Get
    End Property
    ''' <summary>
    ''' Turns mInvoices into the mClients tree, drops groups that cannot be paid, and renders the
    ''' preview. Each later handler depends on the tree built here.
    ''' </summary>
    Private Sub frmInvoicePayments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Pending Invoice Payments", New Object() {sender, e}, False)
        Dim methodTotalStopwatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' An already recorded offending invoice, or a prior Cancel (ID -1), ends the dialog
            ' with Abort before any grouping happens.
            If Not mOffendingInvoice Is Nothing Or mOffendingInvoiceID = -1 Then
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Exit Sub
            End If
            ' Invoices with an inactive GL account are collected here and removed only after the
            ' loop, because removing items from mInvoices inside its own For Each would break the
            ' enumeration.
            Dim invoiceCleanupArray As New ArrayList()
            Dim glHelper As New GLAccountHelper()

            ' Example: two invoices with the same client, payment type, bank account, payee ID and
            ' payee type, both with CombinePayments set, become one PaymentItem whose
            ' InvoiceAmount is the sum of both. If either invoice has CombinePayments False, each
            ' invoice gets its own PaymentItem.
            For Each A As Common_Objects.InvoiceViewerRecord In mInvoices
                'Check if GLAccount is inactive
                If glHelper.IsGLAccountInactive(A.BankAccountID) Then
                    invoiceCleanupArray.Add(A)
                    Continue For
                End If
                Dim cap As ClientAccountCollection = Nothing
                Dim apc As AccountPaymentCollection = Nothing
                Dim pI As PaymentItem = Nothing
                ' Linear search for an existing group keyed on client and payment type. A client
                ' with invoices under two payment types therefore ends up in two separate groups.
                For Each capj As ClientAccountCollection In mClients
                    If capj.ClientID = A.ClientID And A.PaymentTypeID = capj.PaymentTypeID Then
                        cap = capj
                        Exit For
                    End If
                Next
                If cap Is Nothing Then
                    ' A new group takes its Client object and APBasis from the first invoice that
                    ' creates it. Later invoices in the group do not change these values.
                    cap = New ClientAccountCollection(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    cap.Client = Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, A.ClientID)
                    cap.ClientID = A.ClientID
                    cap.APBasis = A.APBasis
                    cap.PaymentTypeID = A.PaymentTypeID
                    mClients.Add(cap)
                End If
                ' Within a group, accounts are matched on AccountID1 against the invoice's bank
                ' account. PaymentCCID comes from the first invoice seen for that account.
                For Each apcj As AccountPaymentCollection In cap.Accounts
                    If apcj.AccountID1 = A.BankAccountID Then
                        apc = apcj
                        Exit For
                    End If
                Next
                If apc Is Nothing Then
                    apc = New AccountPaymentCollection(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    apc.ClientID = A.ClientID
                    apc.AccountID1 = A.BankAccountID
                    apc.PaymentCCID = A.BankAccountCCID
                    cap.Accounts.Add(apc)
                End If
                ' Under cash basis, the account's MinimumPaymentDate is raised to the latest
                ' PostingDate among its invoices. It only ever increases as invoices are added.
                If A.APBasis = Enums.AccountingBasis.Cash And Not apc Is Nothing Then
                    If apc.MinimumPaymentDate < A.PostingDate Then apc.MinimumPaymentDate = A.PostingDate
                End If
                ' Only the payee fields and the two combine flags actually decide the match,
                ' because apc and cap were already chosen by the same account and client. An item
                ' created without combining is never reused.
                For Each pIj As PaymentItem In apc.PaymentItems
                    If pIj.PayeeID = A.PayeeID And pIj.PayeeType = A.PayeeType And apc.AccountID1 = A.BankAccountID And cap.ClientID = A.ClientID And pIj.Combined And A.CombinePayments Then
                        pI = pIj
                        Exit For
                    End If
                Next
                If pI Is Nothing Then
                    ' A new item starts with this invoice alone. Its InvoiceAmount is the
                    ' invoice's amount and its Combined flag decides whether later invoices may
                    ' join it.
                    pI = New PaymentItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    pI.Payee = A.PayeeName
                    pI.PayeeID = A.PayeeID
                    pI.PayeeType = A.PayeeType
                    pI.Invoices.Add(A)
                    pI.Combined = A.CombinePayments
                    pI.InvoiceAmount = A.InvoiceAmount
                    apc.PaymentItems.Add(pI)
                Else
                    ' A joined invoice adds its amount to the running total. Example: 100 then 250
                    ' gives an InvoiceAmount of 350 covering two invoices.
                    pI.InvoiceAmount += A.InvoiceAmount
                    pI.Invoices.Add(A)
                End If
            Next

            For Each A As Common_Objects.InvoiceViewerRecord In invoiceCleanupArray
                mInvoices.Remove(A)
            Next

            ' When every invoice was dropped for an inactive account, the user is told and the
            ' form is closed.
            If mInvoices.Count = 0 And invoiceCleanupArray.Count > 0 Then
                MsgBox("No valid invoices were detected to make payments (the GL Account is Inactive)", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Me.Close()
            End If
            ' A partial removal only informs the user; the remaining invoices continue to be
            ' processed.
            If (mInvoices.Count > 0) And ((invoiceCleanupArray.Count > 0)) Then
                MsgBox("Invalid invoices were detected to make payments and they were removed (the GL Account is Inactive)", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If


            ' The negative-check warning is shown at most once, however many groups are dropped.
            Dim bMsgWarned As Boolean = False
            Dim aRemove As ArrayList = New ArrayList()
            ' A group with a negative Amount is dropped. A group with a zero Amount is dropped
            ' only when none of its invoices has a positive RemainingBalance. Example: a
            ' zero-amount group whose invoices all have RemainingBalance 0 is removed, while one
            ' holding an invoice with RemainingBalance 50 is kept.
            For Each a As ClientAccountCollection In mClients
                If a.Amount < 0 Then
                    If Not bMsgWarned Then MsgBox("One or more proposed payments would result in a negative check, these items have been removed from the process.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : bMsgWarned = True
                    aRemove.Add(a)
                ElseIf a.Amount = 0 Then
                    Dim bHasInvoice As Boolean = False
                    For Each apc As AccountPaymentCollection In a.Accounts
                        For Each pit As PaymentItem In apc.PaymentItems
                            For Each i As Common_Objects.InvoiceViewerRecord In pit.Invoices
                                If i.RemainingBalance > 0 Then bHasInvoice = True
                            Next
                        Next : Next
                    If Not bHasInvoice Then
                        If Not bMsgWarned Then MsgBox("One or more proposed payments would result in a negative check, these items have been removed from the process.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : bMsgWarned = True
                        aRemove.Add(a)
                    End If
                End If
                If a.PaymentTypeID = Enums.PaymentTypes.VoucherCheck Then
                    mBShowPrintDialog = True
                End If
            Next
            ' Removal is deferred to this second loop for the same enumeration reason as
            ' invoiceCleanupArray.
            For Each a As ClientAccountCollection In aRemove
                mClients.Remove(a)
            Next

            ' With no payable groups left, the dialog ends as Cancel and no preview is built.
            If mClients.Count = 0 Then Me.DialogResult = Windows.Forms.DialogResult.Cancel : Exit Sub

            ' Clears the grid so rows from an earlier load do not stay visible.
            dgMain.Rows.Clear()

            ' Builds one HTML table in this nesting: a client name row, then for each account a
            ' balance row and a header row, then one row per payment item. User-supplied text is
            ' HTML-encoded.
            Dim sb As New System.Text.StringBuilder()
            sb.Append("<body style='margin:0px;'><table cellspacing='0px' style='border-style: 0; border-width: 0px; padding: 0px; border-spacing: 0px;'>")
            For Each cap As ClientAccountCollection In mClients
                sb.Append("<tr style='height: 8px'>")
                sb.Append("<td colspan='5' style='font-family:Arial; color:#0000ff'>" + System.Net.WebUtility.HtmlEncode(cap.Client.Name) + "</td>")
                sb.Append("</tr>")

                For Each apc As AccountPaymentCollection In cap.Accounts

                    sb.Append("<tr style='height: 8px'>")
                    sb.Append("<td style='width:20px'>&nbsp;</td>")
                    sb.Append("<td colspan='4'><span style='font-family:Arial; font-size:10pt; color:Black'>" + System.Net.WebUtility.HtmlEncode(apc.AccountName) + ", Current Balance: </span>")
                    Dim sColor As String
                    ' The current balance is green when zero or positive and red when negative.
                    If apc.AccountBalance >= 0 Then
                        sColor = "DarkGreen"
                    Else
                        sColor = "Red"
                    End If
                    sb.Append("<span style='font-family:Arial; font-size:10pt; color:" + sColor + "'>" + FormatCurrency(apc.AccountBalance, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") + ", </span>")
                    sb.Append("<span style='font-family:Arial; font-size:10pt; color:Black'>After Payments:  </span>")
                    ' The after-payment figure is AccountBalance minus the account's payment
                    ' Amount. Example: a balance of 1,000 and payments of 1,200 show -200 in red.
                    If apc.AccountBalance - apc.Amount >= 0 Then
                        sColor = "DarkGreen"
                    Else
                        sColor = "Red"
                    End If
                    sb.Append("<span style='font-family:Arial; font-size:10pt; color:" + sColor + "'>" + FormatCurrency(apc.AccountBalance - apc.Amount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") + "</span></td>")
                    sb.Append("</tr>")

                    sb.Append("<tr style='height: 8px'>")
                    sb.Append("<td style='width:20px'>&nbsp;</td>")
                    sb.Append("<td style='width:20px'>&nbsp;</td>")
                    sb.Append("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-decoration: underline;'>Payee</td>")
                    sb.Append("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-decoration: underline;'>Invoices</td>")
                    sb.Append("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-decoration: underline; text-align:right;'>Amount</td>")
                    sb.Append("</tr>")


                    ' A per-account row counter. Odd rows (1, 3, 5…) get an AliceBlue background,
                    ' so the striping restarts at each account.
                    Dim createdTotal As Integer = 0

                    For Each pi As PaymentItem In apc.PaymentItems
                        Dim sInv As New System.Text.StringBuilder()
                        createdTotal = createdTotal + 1
                        For Each Inv As Common_Objects.InvoiceViewerRecord In pi.Invoices
                            ' Invoice numbers are joined with line breaks. The first number is
                            ' written without a leading break because the builder is still empty.
                            If sInv.ToString = "" Then
                                sInv.Append(System.Net.WebUtility.HtmlEncode(Inv.InvoiceNumber))
                            Else
                                sInv.Append("<br />" + System.Net.WebUtility.HtmlEncode(Inv.InvoiceNumber))
                            End If
                        Next

                        sb.Append("<tr style='height: 8px'>")
                        sb.Append("<td style='width:20px'>&nbsp;</td>")
                        sb.Append("<td style='width:20px'>&nbsp;</td>")
                        sb.Append("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top;" & IIf(createdTotal Mod 2 = 1, " background-color:AliceBlue", "") & "'>" & System.Net.WebUtility.HtmlEncode(pi.Payee.ToString) & "</td>")
                        sb.Append("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top;" & IIf(createdTotal Mod 2 = 1, " background-color:AliceBlue", "") & "'>" & sInv.ToString & "</td>")
                        ' A negative item shows its raw InvoiceAmount; any other item shows
                        ' Amount(True).
                        If pi.InvoiceAmount < 0 Then
                            sb.Append("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-align:right;" & IIf(createdTotal Mod 2 = 1, " background-color:AliceBlue", "") & "'>" & FormatCurrency(pi.InvoiceAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "</td>")
                        Else
                            sb.Append("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-align:right;" & IIf(createdTotal Mod 2 = 1, " background-color:AliceBlue", "") & "'>" & FormatCurrency(pi.Amount(True), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$") & "</td>")
                        End If
                        sb.Append("</tr>")

                    Next

                Next
            Next
            sb.Append("</table></body>")
            ' The finished HTML is also passed as the batch text when payments are made, so the
            ' preview must be built before processing.
            wbMain.DocumentText = sb.ToString
        Catch ex As Exception
            ' Failures are logged with their timing context and then rethrown to the caller.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTotalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTotalStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub
    ''' <summary>
    ''' Asks for a payment date and, when needed, a printer. It then creates a payment for every
    ''' PaymentItem in mClients, posts or saves it, prints checks, and offers reprints of the checks
    ''' it collected.
    ''' </summary>
    Private Sub btnMakePayments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakePayments.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Pending Invoice Payments", New Object() {sender, e}, False)
        Dim methodTotalStopwatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                Dim ErrMsg As String = ""

                Dim dtPayment As Date = Date.Today
                Dim dtDialog As New SharedObjects.frmSelectDate("Please select payment date.")
                Dim bProcessPayment As Boolean = True
                Dim bReprint As Boolean = False
                Dim aPayment As New ArrayList()
                Dim aPaymentAccountPaymentCollection As New ArrayList()
                Dim aPaymentClientAccountCollection As New ArrayList()
                Dim aMemo As New ArrayList()

                ' This flag now only drives the reprint loop further down; it is set again once
                ' all payments are processed.
                bProcessPayment = False

                dtDialog.SelectedDate = Date.Today
                ' Cancelling the date picker leaves the handler before any batch or payment is
                ' created.
                If dtDialog.ShowDialog = Windows.Forms.DialogResult.OK Then dtPayment = dtDialog.SelectedDate Else Exit Sub

                Dim bProcess As Boolean = False
                ' The printer dialog appears only when a voucher-check group exists. Declining it
                ' skips all processing and leaves the dialog open.
                If mBShowPrintDialog Then
                    If pd1.ShowDialog = Windows.Forms.DialogResult.OK Then bProcess = True
                Else
                    bProcess = True
                End If


                If bProcess Then
                    Dim batchID As Integer = 0


                    ' One CheckPrinting instance serves every payment in this run, including the
                    ' reprints.
                    Dim cp As New CheckPrinting(gMgmtCO.UseOfficialAddressOnChecks, gMgmtCO.UseAbbreviatedStubInformation, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    Dim bChecksRendered As New ArrayList()
                    Dim bPrintCheck As Boolean = False

                    ' These two lists are parallel. The print flag for a collected payment is
                    ' found later through the payment's index in aggregatedPaymentList.
                    Dim aggregatedPaymentList As New List(Of AggregatedPayment)
                    ' Each collected payment's print mode, at the same index as in aggregatedPaymentList.
                    Dim aggregatedPrintCheck As New List(Of Boolean)

                    ' A single batch is requested before the loop, and its batchID is stamped on
                    ' every payment created below.
                    BelteLin.Globals.GetNextBatchID(3, "Invoice Payments", Now, wbMain.DocumentText, DT, batchID, "")

                    For Each capj As ClientAccountCollection In mClients
                        ' Keeps the group's own payment type so it can be restored after the
                        ' group's shared PaymentTypeID is temporarily changed to -4.
                        Dim ptUser As Enums.PaymentTypes = capj.PaymentTypeID
                        For Each apcj As AccountPaymentCollection In capj.Accounts
                            For Each ipj As PaymentItem In apcj.PaymentItems
                                ' Creates one payment per PaymentItem. Combined invoices for a
                                ' payee therefore produce a single payment.
                                Dim pj As New APClasses.Payment(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, False, capj.PaymentTypeID)
                                Dim sInvoice As String = ""
                                ' capj is shared by every item in its group, so switching it to -4
                                ' also affects later items. ptUser holds the group's own type so
                                ' it can be put back after printing, or once the payment is collected.
                                If capj.Amount = 0 Then capj.PaymentTypeID = -4
                                ' The payment takes its GL account and cost center from the
                                ' account level, and its client and basis from the group level.
                                pj.PaymentGLAccountID1 = apcj.AccountID1
                                pj.PaymentCCID = apcj.PaymentCCID
                                pj.BatchID = batchID
                                pj.Amount = ipj.Amount(True)
                                pj.APBasis = capj.APBasis
                                pj.ClientID = capj.ClientID
                                pj.PayeeAddress = ipj.PayeeAddress
                                ' The item's invoices become the payment's invoice list. The
                                ' new-AP path and the memo text both read from this list.
                                pj.Invoices = ipj.CreateInvoices()
                                pj.PayeeID = ipj.PayeeID
                                pj.PayeeName = ipj.Payee
                                pj.PayeeType = ipj.PayeeType
                                pj.PaymentDate = dtPayment
                                ' A zero or negative payment also switches the group to -4, even
                                ' when the group's total is positive.
                                If pj.Amount <= 0 Then capj.PaymentTypeID = -4


                                ' Reset for each item so a previous item's print mode does not
                                ' carry over.
                                bPrintCheck = False

                                ' Every numeric case listed here sets ManualPayment and
                                ' bPrintCheck True. VoucherCheck sets ManualPayment False and
                                ' leaves bPrintCheck False. -4 sets only PaymentType1. Case 8 and
                                ' any type not listed leave PaymentType1 and ManualPayment
                                ' unchanged.
                                Select Case capj.PaymentTypeID
                                    Case 7
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case -5
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case 0
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case 4
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case -3
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case Enums.PaymentTypes.VoucherCheck
                                        pj.ManualPayment = False
                                        pj.PaymentType1 = capj.PaymentTypeID
                                    Case 3
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case -4
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case 2
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case -2
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case 5
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case -6
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case 6
                                        pj.ManualPayment = True
                                        pj.PaymentType1 = capj.PaymentTypeID
                                        bPrintCheck = True
                                    Case 8
                                End Select

                                ' New-AP path: payments are only collected here. Validation,
                                ' posting and printing happen after the loop so that one approval
                                ' covers the whole run.
                                If DT.UseNewAPProcess Then
                                    ' Extracts the InvoiceID of each invoice on the legacy
                                    ' payment, in list order.
                                    Dim invoiceIDs = (From invs As Object In pj.Invoices
                                                     Select CType(invs, APClasses.Invoice)).
                                        Select(Function(invs As APClasses.Invoice) invs.InvoiceID)

                                    ' The array is sized to the invoice count, so an item with no
                                    ' invoices produces an empty array.
                                    Dim invoiceIDarr(invoiceIDs.Count - 1) As Integer
                                    For i As Integer = 0 To invoiceIDs.Count - 1
                                        invoiceIDarr(i) = invoiceIDs.ElementAtOrDefault(i)
                                    Next

                                    Dim pmt As Abstracts.AP.Payments.PaymentABS
                                    If Not _invoiceEntry Is Nothing Then

                                        ' The invoice-entry layer builds the real payment from
                                        ' client, payee, account, cost center, date and invoice
                                        ' IDs.
                                        pmt = _invoiceEntry.GetPayment(capj.ClientID, ipj.PayeeID, apcj.AccountID1, apcj.PaymentCCID,
                                                                       dtPayment, invoiceIDarr, ipj.PayeeType)
                                        ' Drops every applied-payment row whose amount
                                        ' ShouldCreateApplication rejects, so those rows are never
                                        ' posted.
                                        pmt.AppliedPayments.RemoveAll(Function(x As Abstracts.AP.Payments.AppliedPaymentAPRecordABS) Not PaymentAmountFunctions.ShouldCreateApplication(x.Amount))
                                    Else
                                        ' This message is shown by the inner catch below, and no
                                        ' payment of the run is posted.
                                        Throw New Exception("Cannot process payments because the application is null.")
                                    End If

                                    ' The legacy payment travels with the new one so it can
                                    ' receive the check number and ID after posting and then be
                                    ' printed.
                                    aggregatedPaymentList.Add(New AggregatedPayment(capj, apcj, pmt, pj))
                                    aggregatedPrintCheck.Add(bPrintCheck)
                                    ' Restoring here means the next item's -4 test starts again
                                    ' from the group's own type.
                                    capj.PaymentTypeID = ptUser
                                Else


                                    ' Legacy path: the payment is saved before printing. The saves
                                    ' after printing store the print outcome.
                                    pj.Save(DT, ErrMsg)
                                    ' Builds a memo such as "A1; B2". Empty invoice numbers add
                                    ' nothing. Example: numbers "A1", "" and "B2" give "A1; " then
                                    ' "" then "B2", which is "A1; B2".
                                    For Each Inv As APClasses.Invoice In pj.Invoices
                                        sInvoice &= IIf(Inv.InvoiceNumber = "", "", Inv.InvoiceNumber & IIf(pj.Invoices.IndexOf(Inv) < pj.Invoices.Count - 1, "; ", ""))
                                    Next
                                    If sInvoice <> "" Then sInvoice = "Invoice # " & sInvoice

                                    ' For type -2 nothing is printed; the group's type is only
                                    ' restored.
                                    If capj.PaymentTypeID = -2 Then
                                        capj.PaymentTypeID = ptUser
                                    Else
                                        ' Manual types and -4 print through PrintCheck with True
                                        ' and save again when it succeeds. The group type is
                                        ' restored whether or not printing succeeds.
                                        If bPrintCheck Then
                                            If cp.PrintCheck(pj, apcj, capj, True, sInvoice, pd1) Then
                                                pj.Save(DT, ErrMsg)
                                            End If

                                            capj.PaymentTypeID = ptUser
                                        Else
                                            ' This branch is reached only when the type was never
                                            ' switched to -4, so nothing needs restoring. Each
                                            ' successful print is recorded in the four parallel
                                            ' reprint lists, marked Printed and saved.
                                            If cp.PrintCheck(pj, apcj, capj, False, sInvoice, pd1) Then
                                                If Not bReprint Then
                                                    aPayment.Add(pj)
                                                    aPaymentAccountPaymentCollection.Add(apcj)
                                                    aPaymentClientAccountCollection.Add(capj)
                                                    aMemo.Add(sInvoice)
                                                    pj.Printed = True
                                                    pj.Save(DT, ErrMsg)
                                                End If
                                            End If
                                        End If
                                    End If

                                End If

                            Next
                        Next
                    Next

                    ' All collected payments are validated before any of them is posted, so a
                    ' rejected batch posts nothing.
                    If DT.UseNewAPProcess Then
                        Dim validationErrors As New List(Of ValidationErrorCode)
                        Dim realErrors As New List(Of ValidationErrorCode)


                        ' Each payment's errors are added to one combined list, so the same code
                        ' can appear once per payment.
                        For Each pay As AggregatedPayment In aggregatedPaymentList
                            Dim thisPaymentError As New List(Of ValidationErrorCode)
                            thisPaymentError = _invoiceEntry.ValidatePayment(pay.Payment, False)
                            validationErrors.AddRange(thisPaymentError)

                        Next

                        Dim validationErrorTypes As New List(Of ValidationErrorCode)

                        ' Reflection reads every shared field of type ValidationErrorCode declared
                        ' on the error's type, giving the full set of known codes to compare
                        ' against.
                        If validationErrors.Count > 0 Then
                            Dim fields() As Reflection.FieldInfo
                            fields = validationErrors(0).GetType.GetFields()
                            For Each field As Reflection.FieldInfo In fields
                                If field.FieldType = GetType(ValidationErrorCode) Then
                                    validationErrorTypes.Add(CType(field.GetValue(Nothing), ValidationErrorCode))
                                End If
                            Next
                        End If

                        ' Reduces the combined list to one entry per code. A code found once keeps
                        ' its original instance; a code found several times is replaced by one
                        ' instance from GetCode. Example: three payments raising the same code
                        ' leave one entry.
                        For Each validationErrorType As ValidationErrorCode In validationErrorTypes
                            If TypeOf validationErrorType Is ValidationErrorCode AndAlso
                                validationErrors.Any(Function(x) x.Equals(validationErrorType)) Then

                                If validationErrors.Where(Function(x) x.Equals(validationErrorType)).Count = 1 Then
                                    realErrors.AddRange(validationErrors.Where(Function(x) x.Equals(validationErrorType)))
                                Else
                                    realErrors.Add(ValidationErrorCode.GetCode(validationErrorType.ToString()))
                                End If
                            End If
                        Next

                        Dim validated As Boolean = False

                        ' Any remaining error needs the override dialog, which receives the user's
                        ' role properties. An OK or Yes answer counts as approval.
                        If realErrors.Count > 0 Then
                            Dim errorAdmCodeDialog As New APForms.Forms.frmValidationOverride(realErrors.ToArray(), _invoiceEntry.APConn.RoleProperties)
                            Dim adminCodeResult As DialogResult = errorAdmCodeDialog.ShowDialog()
                            If adminCodeResult = Windows.Forms.DialogResult.OK Or adminCodeResult = Windows.Forms.DialogResult.Yes Then
                                validated = True
                            End If
                        Else
                            validated = True
                        End If

                        If validated Then
                            ' Posts each payment in collection order. It then copies the check
                            ' number, posted check number, payment ID and memo back onto the
                            ' legacy payment so the printed check carries the posted values.
                            For Each aggPay As AggregatedPayment In aggregatedPaymentList
                                Dim sInvoice As String = ""
                                _invoiceEntry.PostPayment(aggPay.Payment, validated)
                                sInvoice = aggPay.Payment.Memo

                                aggPay.LegacyPayment.CheckNumber = aggPay.Payment.CheckNumber
                                aggPay.LegacyPayment.PostedCheckNumber = aggPay.Payment.PostedCheckNumber
                                aggPay.LegacyPayment.PaymentID = aggPay.Payment.PaymentID
                                aggPay.LegacyPayment.Memo = aggPay.Payment.Memo
                                ' Looks up the print flag stored at the same index when the
                                ' payment was collected.
                                bPrintCheck = aggregatedPrintCheck(aggregatedPaymentList.IndexOf(aggPay))

                                ' Group type -2 posts without printing, matching the legacy path.
                                If aggPay.ClientAccountCollection.PaymentTypeID <> -2 Then
                                    If bPrintCheck Then

                                        cp.PrintCheck(
                                            aggPay.LegacyPayment,
                                            aggPay.AccountPaymentCollection,
                                            aggPay.ClientAccountCollection,
                                            True,
                                            sInvoice,
                                            pd1)

                                    Else
                                        ' Here the posted result is not saved again through the
                                        ' legacy payment; successful prints are only collected for
                                        ' the reprint prompt.
                                        If cp.PrintCheck(
                                        aggPay.LegacyPayment,
                                        aggPay.AccountPaymentCollection,
                                        aggPay.ClientAccountCollection,
                                        False,
                                        sInvoice,
                                        pd1) Then
                                            If Not bReprint Then
                                                aPayment.Add(aggPay.LegacyPayment)
                                                aPaymentAccountPaymentCollection.Add(aggPay.AccountPaymentCollection)
                                                aPaymentClientAccountCollection.Add(aggPay.ClientAccountCollection)
                                                aMemo.Add(sInvoice)
                                                aggPay.LegacyPayment.Printed = True
                                            End If
                                        End If
                                    End If
                                End If
                            Next

                        Else
                            ' This exception is caught by the inner handler and shown to the user,
                            ' leaving the dialog open.
                            Throw New Exception("Payments have been cancelled because some of them could not be validated.")
                        End If


                    End If

                    ' The reprint loop runs only when at least one check was collected. Otherwise
                    ' the user just gets a completion message.
                    bProcessPayment = True
                    If aPayment.Count = 0 Then bProcessPayment = False : MsgBox("Payment processing has completed successfully.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    While bProcessPayment
                        If aPayment.Count > 0 Then
                            ' Answering Yes ends the loop. Answering No, then declining to reprint
                            ' or cancelling the selection form, also ends it.
                            If MsgBox("Did the checks print properly?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), AlmeVo.Globals.gBrandName) = MsgBoxResult.No Then
                                bReprint = True
                                If MsgBox("Would you like to reprint the checks now?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle), AlmeVo.Globals.gBrandName) = MsgBoxResult.No Then
                                    bReprint = False
                                    bProcessPayment = False
                                Else
                                    ' The reprint form receives the three parallel lists and
                                    ' returns one Boolean per payment in SelectedIndeces.
                                    Dim ofrm As New frmCheckReprints(aPayment, aPaymentAccountPaymentCollection, aPaymentClientAccountCollection)
                                    If ofrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                                        ' The printer dialog is shown again so the reprint can go
                                        ' to a different printer.
                                        bChecksRendered = ofrm.SelectedIndeces
                                        pd1.ShowDialog()
                                    Else
                                        bReprint = False
                                        bProcessPayment = False
                                    End If
                                End If
                            Else
                                bReprint = False
                                bProcessPayment = False
                            End If
                            If bReprint Then
                                ' Reprints only the payments selected by index, passing Nothing
                                ' for the dialog. The loop then asks again whether the checks
                                ' printed properly.
                                For idx As Integer = 0 To aPayment.Count - 1
                                    If CType(bChecksRendered.Item(idx), Boolean) Then
                                        cp.PrintCheck(aPayment.Item(idx), aPaymentAccountPaymentCollection.Item(idx), aPaymentClientAccountCollection.Item(idx), False, aMemo.Item(idx), Nothing)
                                    End If
                                Next
                            End If
                        Else
                            bProcessPayment = False
                        End If
                    End While


                    ' The dialog closes with OK only after processing has run.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If

            Catch ex As PaymentValidationException
                ' Validation exceptions end the handler silently, leaving the dialog open.
                Exit Sub
            Catch ex As Exception
                ' Any other failure is shown as a message and not rethrown, so the outer handler
                ' logs only exceptions raised inside these catch blocks.
                MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTotalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTotalStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub

    ''' <summary>
    ''' uses the default validation error dialog.  If the user has Administrator
    ''' role, will show a yes/no questions, otherwise will only show an OK button.
    ''' </summary>
    Private Function ValidatedByUser(ByVal errs() As ValidationError) As Boolean
        ' Any error that disallows override stops the check at once with False and shows the first
        ' error's message. Otherwise each error is shown in turn and the first Cancel, OK or No
        ' returns False. Non-administrators get only an OK button, so for them any error yields
        ' False. An empty array returns True.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Pending Invoice Payments", New Object() {errs}, False)
        Dim methodTotalStopwatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If errs.Any(Function(e) Not e.AllowOverride) Then
                If errs.FirstOrDefault IsNot Nothing Then
                    XtraMessageBox.Show(errs.FirstOrDefault.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    XtraMessageBox.Show("Unspecified validation error!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return False
            End If
            For Each err As ValidationError In errs
                Dim msg As New XtraMessageBoxArgs
                msg.Text = err.Message
                ' Severe and Warning errors are handled the same way; only the administrator role
                ' changes the buttons offered.
                Select Case err.Severity
                    Case ValidationErrorSeverity.Severe
                        If gUsr.AllowedRoleProperties.Contains("Administrator") Then
                            msg.Buttons = {System.Windows.Forms.DialogResult.Yes, System.Windows.Forms.DialogResult.No}
                            msg.Icon = System.Drawing.SystemIcons.Question
                            msg.Text += " Do you want to continue anyway?"
                            msg.Caption = "Confirm Override"
                        Else
                            msg.Buttons = {System.Windows.Forms.DialogResult.OK}
                            msg.Icon = System.Drawing.SystemIcons.Warning
                            msg.Text += " To override, please contact an administrator."
                            msg.Caption = "Error"
                        End If
                    Case ValidationErrorSeverity.Warning
                        If gUsr.AllowedRoleProperties.Contains("Administrator") Then
                            msg.Buttons = {System.Windows.Forms.DialogResult.Yes, System.Windows.Forms.DialogResult.No}
                            msg.Icon = System.Drawing.SystemIcons.Question
                            msg.Text += " Do you want to continue anyway?"
                            msg.Caption = "Confirm Override"
                        Else
                            msg.Buttons = {System.Windows.Forms.DialogResult.OK}
                            msg.Icon = System.Drawing.SystemIcons.Warning
                            msg.Text += " To override, please contact an administrator."
                            msg.Caption = "Error"
                        End If
                    ' Any other severity offers only OK, which the Select below turns into False.
                    Case Else
                        msg.Buttons = {System.Windows.Forms.DialogResult.OK}
                        msg.Icon = System.Drawing.SystemIcons.Warning
                        msg.Text += " Payment Canceled."
                        msg.Caption = "Error"
                End Select

                Select Case DevExpress.XtraEditors.XtraMessageBox.Show(msg)
                    Case System.Windows.Forms.DialogResult.Cancel
                        Return False
                    Case System.Windows.Forms.DialogResult.OK
                        Return False
                    Case System.Windows.Forms.DialogResult.No
                        Return False
                End Select
            Next

            ' Reached only when every message box returned a result other than Cancel, OK or No.
            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTotalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTotalStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Function


    ''' <summary>
    ''' Marks the form with ID -1 before closing, so a later Load on this instance aborts at once.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Pending Invoice Payments", New Object() {sender, e}, False)
        Dim methodTotalStopwatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            mOffendingInvoiceID = -1
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTotalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTotalStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current page-setup header, footer and margins, blanks the header and footer, sets
    ''' all margins to 0.75, prints the browser content, then writes the saved values back.
    ''' </summary>
    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Pending Invoice Payments", New Object() {sender, e}, False)
        Dim methodTotalStopwatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Try
                ' Opened writable because values are changed and restored. The local-machine key
                ' is the fallback when the user key is absent.
                rKEY = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", True)
                If rKEY Is Nothing Then
                    rKEY = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", True)
                End If


                ' If the key is still Nothing or a read fails, the catch below swallows the error
                ' and printing goes ahead with the existing settings.
                footer = rKEY.GetValue("footer")
                header = rKEY.GetValue("header")
                bGotValue = True

                ' Margins are read after bGotValue is set, so a failed margin read still lets the
                ' restore step run, with the remaining margins at their earlier or default values.
                margin_bottom = rKEY.GetValue("margin_bottom")
                margin_left = rKEY.GetValue("margin_left")
                margin_right = rKEY.GetValue("margin_right")
                margin_top = rKEY.GetValue("margin_top")

                ' The header and footer are blanked so the printout carries only the preview
                ' table.
                rKEY.SetValue("footer", "")
                rKEY.SetValue("header", "")
                rKEY.SetValue("margin_bottom", 0.75F)
                rKEY.SetValue("margin_left", 0.75F)
                rKEY.SetValue("margin_right", 0.75F)
                rKEY.SetValue("margin_top", 0.75F)
            Catch ex As Exception

            End Try

            ' Printing runs whether or not the backup and override step succeeded.
            Try
                wbMain.ShowPrintDialog()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

            Try
                ' Restores only what was actually read, so a failed read never blanks the user's
                ' settings.
                If rKEY IsNot Nothing AndAlso bGotValue Then
                    rKEY.SetValue("footer", footer)
                    rKEY.SetValue("header", header)
                    rKEY.SetValue("margin_bottom", margin_bottom)
                    rKEY.SetValue("margin_left", margin_left)
                    rKEY.SetValue("margin_right", margin_right)
                    rKEY.SetValue("margin_top", margin_top)
                End If
            Catch ex As Exception

            Finally
                ' Closed and cleared in every case, so the next print opens the key again.
                If rKEY IsNot Nothing Then rKEY.Close() : rKEY = Nothing
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTotalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTotalStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub

    ''' <summary>
    ''' Preview uses the browser's current page setup; the registry override applies only to
    ''' tsbPrint_Click.
    ''' </summary>
    Private Sub tsbPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintPreview.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Pending Invoice Payments", New Object() {sender, e}, False)
        Dim methodTotalStopwatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            wbMain.ShowPrintPreviewDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTotalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTotalStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub

    ''' <summary>
    ''' Changes made in this dialog become the values tsbPrint_Click backs up and restores around
    ''' its own override.
    ''' </summary>
    Private Sub tsbPrintSetup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintSetup.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Pending Invoice Payments", New Object() {sender, e}, False)
        Dim methodTotalStopwatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            wbMain.ShowPageSetupDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTotalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTotalStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub

    ''' <summary>
    ''' Paints the theme gradient over the whole client area on each repaint.
    ''' </summary>
    Private Sub frmInvoicePayments_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Pending Invoice Payments", New Object() {sender, e}, False)
        Dim methodTotalStopwatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTotalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTotalStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub

    ''' <summary>
    ''' Only records timing; the panel itself draws nothing extra.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.Invoice Viewer.Pending Invoice Payments", New Object() {sender, e}, False)
        Dim methodTotalStopwatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            methodTotalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodTotalStopwatch.ElapsedMilliseconds, "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub
End Class
