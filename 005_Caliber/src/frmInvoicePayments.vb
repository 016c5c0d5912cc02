' Collects invoice records handed in by a caller, groups them into a three-level tree (client and
' payment type, then bank account, then payee payment item), shows that tree as an HTML preview
' and, on request, saves one payment per item and prints checks. The constructor stores the
' invoice list, the Load handler builds and filters the mClients tree and the preview, and
' btnMakePayments_Click walks the same tree, so Load must run before payments are made. mPaidItems
' stops items already saved from being saved again if processing runs again on the same form. The
' caller reads DialogResult and, after Abort, the OffendingInvoice properties. The print buttons
' print, preview or set up the page for the embedded browser.
Imports System.Collections.Generic
Imports System.Reflection
Imports APClasses
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

''' <summary>
''' Dialog result contract: OK after a processing run, Cancel when nothing is left to pay or the
''' user cancels, Abort when the user leaves because a cash-basis invoice posts after the chosen
''' payment date.
''' </summary>
Public Class frmInvoicePayments
#Region "Public Properties"
    ''' <summary>
    ''' Top level of the payment tree, one ClientAccountCollection per distinct ClientID and
    ''' PaymentTypeID pair, filled only by the Load handler and pruned there of groups with negative
    ''' totals, or zero totals with no open balance.
    ''' </summary>
    Private mClients As New ArrayList
    ''' <summary>
    ''' Replaced by the constructor argument, so this is the caller's own ArrayList; removing
    ''' inactive-account invoices in Load also removes them from the caller's list.
    ''' </summary>
    Private mInvoices As New ArrayList

    ''' <summary>
    ''' Stays 0 normally, becomes an invoice ID when the user leaves over a too-early payment date,
    ''' and becomes -1 when Cancel is clicked; Load aborts at once in the last two cases.
    ''' </summary>
    Private mOffendingInvoiceID As Integer = 0
    ''' <summary>
    ''' Set together with mOffendingInvoiceID to the cash-basis invoice whose posting date is after
    ''' the chosen payment date.
    ''' </summary>
    Private mOffendingInvoice As InvoiceViewerRecord = Nothing

#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Becomes True in Load when any client group examined there uses the Check payment type,
    ''' including groups later pruned; it decides whether the pd1 dialog is shown before processing.
    ''' </summary>
    Private mBShowPrintDialog As Boolean = False
    ''' <summary>
    ''' Payment items already saved; the processing loop skips them, so a second run on the same
    ''' form does not save them twice.
    ''' </summary>
    Private mPaidItems As New List(Of PaymentItem)
    ''' <summary>
    ''' Page setup registry key, opened and closed within each tsbPrint_Click call.
    ''' </summary>
    Dim rKEY As Microsoft.Win32.RegistryKey = Nothing
    ''' <summary>
    ''' Header, footer and the four margins hold the values read from the registry before printing
    ''' so they can be written back afterwards; the 0.75 starting values are written back only if
    ''' bGotValue was set.
    ''' </summary>
    Dim footer As String = ""
    Dim header As String = ""
    Dim margin_bottom As Decimal = 0.75
    Dim margin_left As Decimal = 0.75
    Dim margin_right As Decimal = 0.75
    Dim margin_top As Decimal = 0.75

#End Region

#Region "Public Properties"
    ''' <summary>
    ''' Read by the caller after an Abort result to find the invoice whose posting date blocked the
    ''' payment date.
    ''' </summary>
    Public ReadOnly Property OffendingInvoice() As InvoiceViewerRecord
        Get
            Return mOffendingInvoice
        End Get
    End Property

    ''' <summary>
    ''' 0 when unset, an invoice ID after an Abort result, or -1 after the Cancel button.
    ''' </summary>
    Public ReadOnly Property OffendingInvoiceID() As Integer
        Get
            Return mOffendingInvoiceID
        End Get
    End Property

#End Region

#Region "Constructor"
    ''' <summary>
    ''' ar must contain only InvoiceViewerRecord items, because Load's For Each casts every element
    ''' to that type and any other type would throw.
    ''' </summary>
    Public Sub New(ByVal ar As ArrayList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Set here so the icon is in place before the form is first shown.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
        Me.mInvoices = ar

    End Sub

#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Builds the payment tree in one pass over the invoices, removes inactive-account invoices,
    ''' prunes unusable client groups, then renders the preview HTML; any exception is logged and
    ''' rethrown to the caller.
    ''' </summary>
    Private Sub frmInvoicePayments_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(),
            "AP.Invoice Viewer.Pending Invoice Payments",
            New Object() {sender, e}, False
        )

        Dim sColor As String
        Dim stp As New Stopwatch : stp.Start()

        Try
            ' Or evaluates both sides; either one means this instance was already cancelled or
            ' aborted, so it returns Abort without rebuilding the tree.
            If mOffendingInvoice IsNot Nothing Or mOffendingInvoiceID = -1 Then
                Me.DialogResult = DialogResult.Abort
                Return
            End If

            'Firstly, verify that the GL accounts of the invoice are not inactive 
            'AND
            'that the investment accounts are not inactive 
            Dim tmpInvoiceList As New ArrayList
            ' Each invoice's BankAccountID is checked for an inactive GL account; such invoices
            ' are set aside and kept out of the tree.
            Dim GLAccountInfo As New GLAccountHelper

            ' Each active invoice is placed by finding or creating its client group, then its
            ' account, then its payment item, in that order, because each level is searched inside
            ' the one above.
            For Each TestInvoice As InvoiceViewerRecord In mInvoices
                If GLAccountInfo.IsGLAccountInactive(TestInvoice.BankAccountID) Then
                    tmpInvoiceList.Add(TestInvoice)
                Else
                    'Place the invoices in their place...
                    Dim ClientAccount As ClientAccountCollection = Nothing
                    Dim AccountPayment As AccountPaymentCollection = Nothing
                    Dim PaymentItem As PaymentItem = Nothing

                    ' Matching needs both ClientID and PaymentTypeID, so one client with invoices
                    ' under Check and under Wire payment types ends up in two separate groups.
                    For Each obj As ClientAccountCollection In mClients
                        If obj.ClientID = TestInvoice.ClientID And TestInvoice.PaymentTypeID = obj.PaymentTypeID Then
                            ClientAccount = obj
                            Exit For
                        End If
                    Next
                    ' APBasis and the loaded Client object come from the first invoice that
                    ' creates the group; later invoices in the same group do not change them.
                    If ClientAccount Is Nothing Then
                        ClientAccount = New ClientAccountCollection(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                        ClientAccount.Client = gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, TestInvoice.ClientID)
                        ClientAccount.ClientID = TestInvoice.ClientID
                        ClientAccount.APBasis = TestInvoice.APBasis
                        ClientAccount.PaymentTypeID = TestInvoice.PaymentTypeID
                        mClients.Add(ClientAccount)
                    End If

                    ' Within the client group, accounts are matched only on the invoice's
                    ' BankAccountID.
                    For Each obj As AccountPaymentCollection In ClientAccount.Accounts
                        If obj.AccountID1 = TestInvoice.BankAccountID Then
                            AccountPayment = obj
                            Exit For
                        End If
                    Next
                    If AccountPayment Is Nothing Then
                        AccountPayment = New AccountPaymentCollection(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                        AccountPayment.ClientID = TestInvoice.ClientID
                        AccountPayment.AccountID1 = TestInvoice.BankAccountID
                        ' PaymentCCID is taken from the first invoice that creates this account
                        ' entry.
                        AccountPayment.PaymentCCID = TestInvoice.BankAccountCCID
                        ClientAccount.Accounts.Add(AccountPayment)
                    End If

                    ' For cash-basis invoices the account's MinimumPaymentDate is raised to the
                    ' latest posting date seen, e.g. invoices posted on day 1 and day 15 give day
                    ' 15; btnMakePayments_Click rejects earlier payment dates.
                    If TestInvoice.APBasis = Enums.AccountingBasis.Cash And AccountPayment IsNot Nothing Then
                        If AccountPayment.MinimumPaymentDate < TestInvoice.PostingDate Then AccountPayment.MinimumPaymentDate = TestInvoice.PostingDate
                    End If

                    ' An invoice joins an existing item only when the payee ID and type match and
                    ' both the item and the invoice allow combining; the account and client checks
                    ' already hold by construction. Two invoices to one payee, both combinable,
                    ' give one item; if either flag is False they give two.
                    For Each item As PaymentItem In AccountPayment.PaymentItems
                        If item.PayeeID = TestInvoice.PayeeID And item.PayeeType = TestInvoice.PayeeType And AccountPayment.AccountID1 = TestInvoice.BankAccountID _
                        And ClientAccount.ClientID = TestInvoice.ClientID _
                        And item.Combined = True And TestInvoice.CombinePayments = True Then
                            PaymentItem = item
                            Exit For
                        End If
                    Next
                    If PaymentItem Is Nothing Then
                        PaymentItem = New PaymentItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                        PaymentItem.Payee = TestInvoice.PayeeName
                        PaymentItem.PayeeID = TestInvoice.PayeeID
                        PaymentItem.PayeeType = TestInvoice.PayeeType
                        PaymentItem.Invoices.Add(TestInvoice)

                        PaymentItem.Combined = TestInvoice.CombinePayments
                        ' InvoiceAmount starts at the first invoice's amount and grows by each
                        ' invoice combined into the item afterwards.
                        PaymentItem.InvoiceAmount = TestInvoice.InvoiceAmount

                        AccountPayment.PaymentItems.Add(PaymentItem)
                    Else
                        With PaymentItem
                            ' Inside the With block, .InvoiceAmount and PaymentItem.Invoices refer
                            ' to the same item.
                            .InvoiceAmount += TestInvoice.InvoiceAmount
                            PaymentItem.Invoices.Add(TestInvoice)
                        End With
                    End If
                End If
            Next

            ' Removal is done after the loop because changing an ArrayList while a For Each walks
            ' it throws an exception.
            For Each invInactive As InvoiceViewerRecord In tmpInvoiceList
                mInvoices.Remove(invInactive)
            Next

            ' When every invoice was inactive, no client group was created, so after the message
            ' and Close the method carries on to the empty-client check below and sets Cancel.
            If mInvoices.Count = 0 And tmpInvoiceList.Count > 0 Then
                Common_Objects.Globals.MessageBox_THREADSAFE(Me,
                                              "No valid invoices were detected to make payments (maybe the GL Account is Inactive)",
                                              gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If

            ' Some invoices survived, so processing continues after telling the user that the
            ' others were dropped.
            If mInvoices.Count > 0 And tmpInvoiceList.Count > 0 Then Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Invalid invoices were detected to make payments and they were removed (the GL Account is Inactive)", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)


            ' verify that payments to be generated are not going to be negative...these need to be transfered and removed from the dataset...
            Dim bRpt As Boolean = False
            ' Client groups to prune; they are removed after the loop for the same enumeration
            ' reason as above.
            Dim ar1 As New ArrayList

            For Each testclient As ClientAccountCollection In mClients
                ' A negative group total is dropped; bRpt limits the message to one per Load
                ' however many groups are dropped.
                If testclient.Amount < 0 Then
                    If bRpt = False Then
                        Common_Objects.Globals.MessageBox_THREADSAFE(Me, "One or more proposed payments would result in a negative check, these items have been removed from the process.",
                                                                     gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        bRpt = True
                    End If
                    ar1.Add(testclient)
                ElseIf testclient.Amount = 0 Then
                    Dim bInvoicesInfo As Boolean = False
                    For Each invoice As AccountPaymentCollection In testclient.Accounts
                        For Each invoices As PaymentItem In invoice.PaymentItems
                            For Each invcheck As InvoiceViewerRecord In invoices.Invoices
                                If invcheck.RemainingBalance > 0 Then bInvoicesInfo = True
                            Next
                        Next
                    Next
                    If bInvoicesInfo = False Then
                        If bRpt = False Then
                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, "One or more proposed payments would result in a negative check, these items have been removed from the process.",
                                                                         gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            bRpt = True
                        End If
                        ar1.Add(testclient)
                    End If
                End If

                ' This runs for each group before pruning, so a dropped Check group still turns on
                ' the print dialog.
                If testclient.PaymentTypeID = Enums.PaymentTypes.Check Then mBShowPrintDialog = True
            Next

            For Each badClient As ClientAccountCollection In ar1
                mClients.Remove(badClient)
            Next
            ' Nothing payable remains, so the dialog ends with Cancel and no preview is built.
            If mClients.Count = 0 Then
                Me.DialogResult = DialogResult.Cancel
                Return
            End If

            ' The rows are cleared, but the preview itself goes to wbMain.
            Me.dgMain.Rows.Clear()
            Dim sb As New System.Text.StringBuilder
            ' Table layout: a client name row, then for each account a balance row and a column
            ' heading row, then one row per payment item.
            sb.AppendLine("<body style='margin:0px;'><table cellspacing='0px' style='border-style: 0; border-width: 0px; padding: 0px; border-spacing: 0px;'>")
            For Each Client As ClientAccountCollection In mClients
                sb.AppendLine("<tr style='height: 8px'>")
                ' Names and invoice numbers are HTML-encoded so characters such as < or & display
                ' as text.
                sb.AppendLine("<td colspan='5' style='font-family:Arial; color:#0000ff'>" & System.Net.WebUtility.HtmlEncode(Client.Client.Name) & "</td>")
                sb.AppendLine("</tr>")

                For Each Account As AccountPaymentCollection In Client.Accounts
                    sb.AppendLine("<tr style='height: 8px'>")
                    sb.AppendLine("<td style='width:20px'>&nbsp;</td>")
                    sb.AppendLine("<td colspan='4'>" & "<span style='font-family:Arial; font-size:10pt; color:Black'>" & System.Net.WebUtility.HtmlEncode(Account.AccountName) & ", Current Balance: </span>")

                    ' A zero balance counts as non-negative and shows green.
                    If Account.AccountBalance >= 0 Then sColor = "DarkGreen" Else sColor = "Red"
                    sb.AppendLine("<span style='font-family:Arial; font-size:10pt; color:" & sColor & "'>" & FormatCurrency(Account.AccountBalance) & ", </span>")
                    sb.AppendLine("<span style='font-family:Arial; font-size:10pt; color:Black'>After Payments:  </span>")

                    ' Balance after payments is AccountBalance minus Amount; e.g. a balance of
                    ' 1000 and payments of 1200 show -200 in red.
                    If Account.AccountBalance - Account.Amount >= 0 Then sColor = "DarkGreen" Else sColor = "Red"
                    sb.AppendLine("<span style='font-family:Arial; font-size:10pt; color:" & sColor & "'>" & FormatCurrency(Account.AccountBalance - Account.Amount) & "</span></td>")
                    sb.AppendLine("</tr>")

                    sb.AppendLine("<tr style='height: 8px'>")
                    sb.AppendLine("<td style='width:20px'>&nbsp;</td>")
                    sb.AppendLine("<td style='width:20px'>&nbsp;</td>")
                    sb.AppendLine("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-decoration: underline;'>Payee</td>")
                    sb.AppendLine("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-decoration: underline;'>Invoices</td>")
                    sb.AppendLine("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-decoration: underline; text-align:right;'>Amount</td>")
                    sb.AppendLine("</tr>")

                    ' ct counts items within one account and restarts for each account, so the
                    ' first, third and other odd rows get the AliceBlue shading.
                    Dim ct As Integer = 0
                    For Each PaymentItem As PaymentItem In Account.PaymentItems
                        Dim sbInvoices As New System.Text.StringBuilder
                        ct += 1
                        For Each Invoice As InvoiceViewerRecord In PaymentItem.Invoices
                            ' Invoice numbers of a combined item are stacked in one cell,
                            ' separated by line breaks.
                            If sbInvoices.Length = 0 Then sbInvoices.Append(System.Net.WebUtility.HtmlEncode(Invoice.InvoiceNumber)) Else sbInvoices.Append("<br />" & System.Net.WebUtility.HtmlEncode(Invoice.InvoiceNumber))
                        Next
                        sb.AppendLine("<tr style='height: 8px'>")
                        sb.AppendLine("<td style='width:20px'>&nbsp;</td>")
                        sb.AppendLine("<td style='width:20px'>&nbsp;</td>")
                        sb.AppendLine("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top;" & IIf(ct Mod 2 = 1, " background-color:AliceBlue", "") & "'>" & System.Net.WebUtility.HtmlEncode(PaymentItem.Payee.ToString) & "</td>")
                        sb.AppendLine("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top;" & IIf(ct Mod 2 = 1, " background-color:AliceBlue", "") & "'>" & sbInvoices.ToString & "</td>")

                        ' A negative item shows its raw InvoiceAmount; other items show
                        ' Amount(True), the same value the payment is later saved with.
                        If PaymentItem.InvoiceAmount < 0 Then
                            sb.AppendLine("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-align:right;" & IIf(ct Mod 2 = 1, " background-color:AliceBlue", "") & "'>" & FormatCurrency(PaymentItem.InvoiceAmount) & "</td>")
                        Else
                            sb.AppendLine("<td style='font-family:Arial; font-size:9pt; color:Black; vertical-align:top; text-align:right;" & IIf(ct Mod 2 = 1, " background-color:AliceBlue", "") & "'>" & FormatCurrency(PaymentItem.Amount(True)) & "</td>")
                        End If
                        sb.AppendLine("</tr>")
                    Next
                Next
            Next
            sb.AppendLine("</table></body>")

            ' This HTML is also passed to GetNextBatchID when payments are processed.
            Me.wbMain.DocumentText = sb.ToString()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                MethodInfo.GetCurrentMethod(),
                ex
            )
            ' Rethrown after logging so the caller still receives the exception.
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(),
                stp.ElapsedMilliseconds,
                "AP.Invoice Viewer.Pending Invoice Payments")
        End Try

    End Sub

    ''' <summary>
    ''' Asks for a payment date, checks closed periods and minimum dates, optionally shows pd1, then
    ''' saves and prints one payment per unpaid item and offers reprints until the user is
    ''' satisfied.
    ''' </summary>
    Private Sub btnMakePayments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMakePayments.Click
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(),
            "AP.Invoice Viewer.Pending Invoice Payments",
            New Object() {sender, e}, False
        )

        Dim stp As New Stopwatch : stp.Start()
        Dim frmDate As frmSelectDate = Nothing
        Try
            ' The inner Try shows processing errors as a message and disposes the date form; the
            ' outer Try only times and logs.
            Try
                Dim ErrMsg As String = ""
                Dim dtPaymentDate As Date = Date.Today
                frmDate = New frmSelectDate("Please select payment date.")
                Dim bProcessed As Boolean = True
                Dim bRePrinting As Boolean = False
                Dim alChecks As New ArrayList, alClients As New ArrayList, alAccounts As New ArrayList
                Dim alInvoices As New ArrayList
                Dim bContinue As Boolean, bApproved As Boolean

                ' Repeats the date prompt for as long as some account needs a later date and the
                ' user chooses to pick another one.
                While bProcessed
                    bProcessed = False
                    ' Each pass offers today again rather than the date rejected on the previous
                    ' pass.
                    frmDate.SelectedDate = Date.Today
                    ' Cancelling the date prompt leaves without changing DialogResult; the Finally
                    ' still disposes frmDate.
                    If frmDate.ShowDialog = Windows.Forms.DialogResult.OK Then dtPaymentDate = frmDate.SelectedDate Else Exit Sub

                    bApproved = False
                    ' bApproved becomes True if any client's accounts-payable period is closed on
                    ' that date; the user must then accept ClosedPeriodMsgBox or processing stops.
                    For Each objClient As ClientAccountCollection In mClients
                        If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(objClient.ClientID, Enums.ClosingTypes.AccountsPayable, dtPaymentDate) Then
                            bApproved = True
                            Exit For
                        End If
                    Next

                    If bApproved = True Then
                        If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, gUsr, False, "") Then
                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Payment processing canceled.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                    End If

                    ' Only the first account found with a MinimumPaymentDate after the chosen date
                    ' is reported; Yes keeps bProcessed True so the date prompt returns.
                    For Each Client As ClientAccountCollection In mClients
                        For Each Account As AccountPaymentCollection In Client.Accounts
                            If Account.MinimumPaymentDate > dtPaymentDate Then
                                bProcessed = True
                                If Common_Objects.Globals.MessageBox_THREADSAFE(Me, "The minimum available payment date for this payment is " & Account.MinimumPaymentDate.ToShortDateString & ", click Yes to choose another date, click No to leave this screen and go back to the invoice viewer.",
                                                                    gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.No Then
                                    ' On No, the first cash-basis invoice posted after the chosen
                                    ' date is recorded as offending and the form returns Abort; if
                                    ' none is found, bProcessed stays True and the date prompt
                                    ' returns as it does for Yes.
                                    For Each PayItem As PaymentItem In Account.PaymentItems
                                        For Each invoice As InvoiceViewerRecord In PayItem.Invoices
                                            If invoice.APBasis = Enums.AccountingBasis.Cash Then
                                                If invoice.PostingDate > dtPaymentDate Then
                                                    mOffendingInvoiceID = invoice.InvoiceID
                                                    mOffendingInvoice = invoice

                                                    bProcessed = False
                                                    Me.DialogResult = Windows.Forms.DialogResult.Abort
                                                    Exit Sub
                                                End If
                                            End If
                                        Next
                                    Next
                                End If
                                ' Leaves the account loop after the first account that needs a
                                ' later date, and the client loop follows below.
                                Exit For
                            End If
                        Next
                        If bProcessed = True Then Exit For
                    Next
                End While

                ' Choose a printer to use if I am not reprinting anything, this is not a problem if I am reprinting but can be ambiguous to the user...
                Dim bPrinterOk As Boolean = False
                ' When the pd1 dialog is shown and not confirmed, nothing is processed and the
                ' form stays open without a result.
                If mBShowPrintDialog = True Then
                    If pd1.ShowDialog() = Windows.Forms.DialogResult.OK Then bPrinterOk = True
                Else
                    bPrinterOk = True
                End If

                'Process payments
                '----------------------------------------------------------------------------
                If bPrinterOk Then
                    Dim intBatchID As Integer = 0
                    Dim cpCheckPrinting As New CheckPrinting(Globals.gMgmtCO.UseOfficialAddressOnChecks, Globals.gMgmtCO.UseAbbreviatedStubInformation, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                    Dim ar2 As New ArrayList
                    Dim boolCheckPayment As Boolean = False
                    Dim bFailedPayment As Boolean = False
                    Dim sBatchMessage As String = ""

                    ' intBatchID is passed to GetNextBatchID here and then stamped on every
                    ' payment of this run.
                    BelteLin.Globals.GetNextBatchID(3, "Invoice Payments", Now, wbMain.DocumentText, Globals.DT, intBatchID, sBatchMessage)
                    For Each Client As ClientAccountCollection In mClients
                        ' The client's payment type is overwritten with None below for zero
                        ' amounts, so the original is kept here and put back after each item.
                        Dim clientPaymentTypeID As Enums.PaymentTypes = Client.PaymentTypeID

                        For Each Account As AccountPaymentCollection In Client.Accounts
                            For Each PaymentItem As PaymentItem In Account.PaymentItems
                                ' Items saved in an earlier run on this form are skipped.
                                If mPaidItems.Contains(PaymentItem) Then Continue For
                                ' The payment is created with the client's current type, before
                                ' any override to None below.
                                Dim objPayment As Payment = New Payment(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID,
                                False, Client.PaymentTypeID)

                                ' A client group whose total is zero has every payment treated as
                                ' type None.
                                If Client.Amount = 0 Then
                                    Client.PaymentTypeID = Enums.PaymentTypes.None
                                End If

                                objPayment.PaymentGLAccountID1 = Account.AccountID1
                                objPayment.PaymentCCID = Account.PaymentCCID
                                objPayment.BatchID = intBatchID
                                objPayment.Amount = PaymentItem.Amount(True)

                                objPayment.APBasis = Client.APBasis
                                objPayment.ClientID = Client.ClientID
                                objPayment.PayeeAddress = PaymentItem.PayeeAddress
                                objPayment.Invoices = PaymentItem.CreateInvoices
                                objPayment.PayeeID = PaymentItem.PayeeID
                                objPayment.PayeeName = PaymentItem.Payee
                                objPayment.PayeeType = PaymentItem.PayeeType
                                objPayment.PaymentDate = dtPaymentDate

                                ' A single item paying zero or less also becomes None, e.g. an
                                ' item of -50 under a Check client is not sent down the
                                ' printed-check path.
                                If objPayment.Amount <= 0 Then Client.PaymentTypeID = Enums.PaymentTypes.None
                                boolCheckPayment = False

                                ' Check, Crowd_Filed and any unlisted type leave boolCheckPayment
                                ' False and go down the printed-check path; every other listed
                                ' type sets it True. CreditCard and StopPay leave ManualPayment
                                ' and PaymentType1 as the constructor set them.
                                Select Case Client.PaymentTypeID
                                    Case Enums.PaymentTypes.ACH_Manual : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.ACH_Transfer, Enums.PaymentTypes.ACH : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.Avid : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.Veltalix : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.International_Wire : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.Check : objPayment.ManualPayment = False : objPayment.PaymentType1 = Client.PaymentTypeID
                                    Case Enums.PaymentTypes.Letter_Of_Credit : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.None : objPayment.PaymentType1 = Enums.PaymentTypes.None : boolCheckPayment = True
                                    Case Enums.PaymentTypes.Wire_Overseas : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.WireTransfer : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.APM_Manual : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.Cash : objPayment.ManualPayment = True : objPayment.PaymentType1 = Client.PaymentTypeID : boolCheckPayment = True
                                    Case Enums.PaymentTypes.CreditCard, Enums.PaymentTypes.StopPay : boolCheckPayment = True
                                    Case Enums.PaymentTypes.Crowd_Filed
                                End Select

                                ' A failed save leaves the item out of mPaidItems, so a later run
                                ' on this form tries it again.
                                If objPayment.Save(DT, ErrMsg) Then
                                    mPaidItems.Add(PaymentItem)
                                    Dim sDoc As String = ""
                                    For Each inv As APClasses.Invoice In objPayment.Invoices
                                        ' Invoice numbers are joined with "; " and prefixed below,
                                        ' e.g. numbers A1 and B2 give "Invoice # A1; B2".
                                        sDoc = sDoc & IIf(inv.InvoiceNumber = "", "", inv.InvoiceNumber & IIf(objPayment.Invoices.IndexOf(inv) < (objPayment.Invoices.Count - 1), "; ", ""))
                                    Next
                                    If sDoc <> "" Then sDoc = "Invoice # " & sDoc

                                    '----------------   check Printing   -----------------
                                    If boolCheckPayment Then
                                        ' Non-check types call PrintCheck with True and save again
                                        ' if it succeeds; the original payment type is then put
                                        ' back for the client's next item.
                                        If cpCheckPrinting.PrintCheck(objPayment, Account, Client, True, sDoc, pd1) Then objPayment.Save(DT, ErrMsg)
                                        Client.PaymentTypeID = clientPaymentTypeID
                                    Else
                                        ' bRePrinting is always False while this loop runs, so
                                        ' each printed check is recorded at the same index in the
                                        ' four parallel lists used for reprints, then marked
                                        ' Printed and saved.
                                        If cpCheckPrinting.PrintCheck(objPayment, Account, Client, False, sDoc, pd1) Then
                                            If bRePrinting = False Then
                                                alChecks.Add(objPayment)
                                                alAccounts.Add(Account)
                                                alClients.Add(Client)
                                                alInvoices.Add(sDoc)
                                                objPayment.Printed = True : objPayment.Save(DT, ErrMsg)
                                            End If
                                        End If

                                    End If
                                    '-----------------------End of check printing------------
                                Else
                                    ' The failure is reported once after the loop, with ErrMsg,
                                    ' and the client's original payment type is put back.
                                    bFailedPayment = True
                                    Client.PaymentTypeID = clientPaymentTypeID
                                End If
                            Next
                        Next
                    Next

                    ' With no printed checks and no failures, the success message is shown and
                    ' control jumps straight to closing with OK; with failures and no checks, the
                    ' Continue1 block finds no clients and also closes with OK.
                    bContinue = True
                    If bFailedPayment = True Then
                        Common_Objects.Globals.MessageBox_THREADSAFE(Me, "One or more payments could not be saved. " & ErrMsg, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    If alClients.Count = 0 Then
                        bContinue = False
                        If bFailedPayment = False Then
                            Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Payment processing has completed successfully.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            GoTo Continue2
                        End If
                    End If

Continue1:
                    ' Reprint loop: it repeats while bContinue stays True, which happens only when
                    ' the user says the checks were bad, wants to reprint and confirms
                    ' frmCheckReprints.
                    If alClients.Count > 0 Then
                        If Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Did the checks print properly?", gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                            bRePrinting = True
                            If Common_Objects.Globals.MessageBox_THREADSAFE(Me, "Would you like to reprint the checks now?", gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                                bRePrinting = False : bContinue = False
                            Else
                                Dim frmReprint As New frmCheckReprints(alChecks, alAccounts, alClients)
                                If frmReprint.ShowDialog = Windows.Forms.DialogResult.OK Then
                                    ' SelectedIndeces holds one flag per recorded check, in the
                                    ' same order as alChecks; pd1 is shown again before reprinting
                                    ' and its result is not checked.
                                    ar2 = frmReprint.SelectedIndeces
                                    pd1.ShowDialog()
                                Else
                                    bRePrinting = False : bContinue = False
                                End If
                            End If
                        Else
                            bRePrinting = False
                            bContinue = False
                        End If

                        If bRePrinting = True Then
                            For i As Integer = 0 To alChecks.Count - 1
                                ' Only checks whose flag converts to True are reprinted, and no
                                ' dialog is passed for the reprint.
                                If CBool(ar2(i)) Then
                                    cpCheckPrinting.PrintCheck(alChecks(i), alAccounts(i), alClients(i), False, alInvoices(i), Nothing)
                                End If
                            Next
                        End If
                    Else
                        bContinue = False
                    End If

Continue2:
                    ' Jumping back asks again whether the checks printed properly.
                    If bContinue = True Then GoTo Continue1

                    ' Reached after every processing run, even when some saves failed.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            Catch ex As Exception
                ' The error is shown but not rethrown, so the outer handler does not log it.
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, ex.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Finally
                ' Disposes the date form on every exit from the inner block, including the early
                ' Exit Sub paths.
                If frmDate IsNot Nothing Then frmDate.Dispose()
            End Try
            '----------------------------------------------------------------------------
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                MethodInfo.GetCurrentMethod(),
                ex
            )
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(),
                stp.ElapsedMilliseconds,
                "AP.Invoice Viewer.Pending Invoice Payments")
        End Try

    End Sub

    ''' <summary>
    ''' Setting DialogResult on a modal form closes it; the -1 makes any later Load of this instance
    ''' abort at once.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(),
            "AP.Invoice Viewer.Pending Invoice Payments",
            New Object() {sender, e}, False
        )
        Dim stp As New Stopwatch : stp.Start()

        Try
            mOffendingInvoiceID = -1
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                MethodInfo.GetCurrentMethod(),
                ex
            )
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(),
                stp.ElapsedMilliseconds,
                "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub

    ''' <summary>
    ''' Before printing, the page setup header and footer are blanked and the margins set to 0.75 so
    ''' the browser prints the preview without them, then the user's values are written back.
    ''' </summary>
    Private Sub tsbPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(),
            "AP.Invoice Viewer.Pending Invoice Payments",
            New Object() {sender, e}, False
        )

        Dim stp As New Stopwatch : stp.Start()

        Try

            Try

                ' The current user's key is tried first and the machine-wide key second, both
                ' opened writable; if neither opens, the error from using Nothing is swallowed and
                ' printing goes ahead with the current settings.
                rKEY = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", True)
                If rKEY Is Nothing Then
                    rKEY = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", True)
                End If

                footer = rKEY.GetValue("footer")
                header = rKEY.GetValue("header")
                ' Set after header and footer are read, before the margins, and it gates the
                ' restore step below.
                bGotValue = True

                margin_bottom = CDec(rKEY.GetValue("margin_bottom"))
                margin_left = CDec(rKEY.GetValue("margin_left"))
                margin_right = CDec(rKEY.GetValue("margin_right"))
                margin_top = CDec(rKEY.GetValue("margin_top"))

                rKEY.SetValue("footer", "")
                rKEY.SetValue("header", "")
                rKEY.SetValue("margin_bottom", 0.75F)
                rKEY.SetValue("margin_left", 0.75F)
                rKEY.SetValue("margin_right", 0.75F)
                rKEY.SetValue("margin_top", 0.75F)

            Catch ex As Exception


            End Try

            Try
                ' Errors from the print dialog are shown to the user rather than rethrown.
                CType(Me.wbMain, System.Windows.Forms.WebBrowser).ShowPrintDialog()
            Catch ex As Exception
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, ex.Message, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

            Try
                ' Values are written back only when the key is open and values were read earlier.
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
                ' The key is always closed and cleared, so the next print opens it afresh.
                If rKEY IsNot Nothing Then rKEY.Close() : rKEY = Nothing
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                MethodInfo.GetCurrentMethod(),
                ex
            )
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(),
                stp.ElapsedMilliseconds,
                "AP.Invoice Viewer.Pending Invoice Payments")
        End Try


    End Sub

    Private Sub tsbPrintPreview_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrintPreview.Click
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(),
            "AP.Invoice Viewer.Pending Invoice Payments",
            New Object() {sender, e}, False
        )

        Dim stp As New Stopwatch : stp.Start()

        Try

            ' The preview uses the page setup as it stands, without the header and margin change
            ' that tsbPrint_Click applies.
            Me.wbMain.ShowPrintPreviewDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                MethodInfo.GetCurrentMethod(),
                ex
            )
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(),
                stp.ElapsedMilliseconds,
                "AP.Invoice Viewer.Pending Invoice Payments")
        End Try

    End Sub

    Private Sub tsbPrintSetup_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbPrintSetup.Click
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(),
            "AP.Invoice Viewer.Pending Invoice Payments",
            New Object() {sender, e}, False
        )

        Dim stp As New Stopwatch : stp.Start()

        Try
            Me.wbMain.ShowPageSetupDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                MethodInfo.GetCurrentMethod(),
                ex
            )
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(),
                stp.ElapsedMilliseconds,
                "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub

    ''' <summary>
    ''' Set by tsbPrint_Click once the registry values are read; nothing in this form sets it back
    ''' to False.
    ''' </summary>
    Private bGotValue As Boolean = False



    ''' <summary>
    ''' Paints the form background gradient over the whole client area on every repaint, and each
    ''' repaint is timed and logged.
    ''' </summary>
    Private Sub frmInvoicePayments_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(
            MethodInfo.GetCurrentMethod(),
            "AP.Invoice Viewer.Pending Invoice Payments",
            New Object() {sender, e}, False
        )
        Dim stp As New Stopwatch : stp.Start()

        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                MethodInfo.GetCurrentMethod(),
                ex
            )
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodInfo.GetCurrentMethod(),
                stp.ElapsedMilliseconds,
                "AP.Invoice Viewer.Pending Invoice Payments")
        End Try
    End Sub

#End Region

End Class
