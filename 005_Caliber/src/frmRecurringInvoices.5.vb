' Turns a recurring invoice template into a new invoice dated at the posting date, then hands the
' recurring role over to that new invoice. The client's payment workflow definition decides which
' workflow steps are applied, up to the requested level. Line items are copied, and the user may
' be prompted for new amounts. The new invoice is saved, and manual or online payments may be
' printed silently. The source invoice's recurring flags are then cleared, and its recurring notes
' are copied to the new invoice.
Imports Alerts
Imports APClasses
Imports CaliberData
Imports CaliberData.DataTool
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.SharedFunctions
Imports AlmeVo.Enums
Imports AlmeVo.DateFunctions
Imports AlmeVo.TypeFunctions
Imports AlmeVo.xNullFunctions
Imports SharedObjects

Partial Public Class frmRecurringInvoices

#Region "INVOICE GENERATOR METHODS"

    ''' <summary>
    ''' Builds and saves one invoice from the recurring invoice inv. WorkFlowLevel must exactly
    ''' match one of the Select Case labels below, or no workflow steps beyond creation are applied.
    ''' When usePrevAmounts is False, each line item asks the user for an amount. On failure it
    ''' returns False with the reason in erMsg. If inv is Nothing, it does nothing and still returns
    ''' True.
    ''' </summary>
    Private Function GenerateThisInvoice(ByVal inv As Invoice, ByVal WorkFlowLevel As String, ByVal PostingDate As Date, ByVal usePrevAmounts As Boolean, ByRef erMsg As String) As Boolean
        ' The Using block disposes the timing logger on every exit, including the early Return
        ' False paths inside the Try.
        Using Met As New LoggingService.MethodTimeLogger("AP.Memorized Invoices")
            Try
                ' The new invoice starts empty, with the same data connection and user reference
                ' as the rest of the form. Every field it gets is set explicitly below.
                Dim NewInv As New Invoice(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                Dim DS As New DataSet
                ' WF Variables
                Dim Received, Validated, OnHold, PostedToGL, APApproved, MgrApproved, BoardApproved, ReadyToPay, AutoCheck As Boolean
                ' The approval counts start at 0 and are passed to ApprovalsAndActions as the
                ' number for each approver type.
                Dim APApprovedNum, MgrApprovedNum, BoardApprovedNum As Integer
                Received = False : Validated = False : OnHold = False : PostedToGL = False : APApproved = False : MgrApproved = False : BoardApproved = False : ReadyToPay = False : AutoCheck = False
                Dim Today As Date = DateAndTime.Today : APApprovedNum = 0 : MgrApprovedNum = 0 : BoardApprovedNum = 0
                Dim Sql As String = ""
                Dim bCreditRefund As Boolean = False
                ' A Nothing template skips all work. The function then falls through to Return
                ' True with erMsg untouched.
                If Not inv Is Nothing Then
                    Today = PostingDate 'Use the posting date as the invoice date
                    ' Payment types -1 and -2 (manual and online in the payment step below) always
                    ' use the full Ready to Pay level, whatever level the caller passed.
                    If inv.PaymentTypeID = -1 Or inv.PaymentTypeID = -2 Then WorkFlowLevel = "Ready to Pay"
                    ' Type -8 marks a credit refund. A credit refund never gets the ReadyToPay
                    ' step in any case below.
                    If inv.PaymentTypeID = -8 Then bCreditRefund = True
                    ' True only for cash-basis invoices whose level is Post to GL or later. For
                    ' example, an accrual-basis invoice at Ready to Pay gives False, so it is
                    ' never marked APPosted and its line items get no posting date.
                    Dim bOKToPayAtPostedToGL As Boolean = ((WorkFlowLevel = "Post to GL") Or (WorkFlowLevel = "AP Approved") Or (WorkFlowLevel = "Manager Approved") Or (WorkFlowLevel = "Board Approved") Or (WorkFlowLevel = "Ready to Pay")) And (inv.APBasis = AccountingBasis.Cash)
                    ' Set New Invoice Workflows
                    NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.CreateInvoice)
                    ' ClientID is concatenated straight into the SQL text. iNull supplies 1 when
                    ' the template has no client.
                    Sql = "SELECT Received, Validated, OnHold, PostedToGL, APApproved, MgrApproved, BoardApproved, ReadyToPay, AutoCheck, APApprovedNum, MgrApprovedNum, BoardApprovedNum " & _
                          "FROM PaymentWorkflowDefinitions " & _
                          "WHERE IsDeleted = 0 AND ClientID = " & iNull(inv.ClientID, 1)
                    ' If the query fails or finds no definition, every workflow flag stays False.
                    ' The Select Case then adds nothing, and only CreateInvoice remains in the
                    ' action list.
                    If DT.SelectFill(Sql, "WF", DS, erMsg) Then
                        Dim row As DataRow
                        ' Only the first matching definition row is used. Exit For ignores any
                        ' further rows for the same client.
                        For Each row In DS.Tables("WF").Rows
                            Received = bNull(row("Received"))
                            Validated = bNull(row("Validated"))
                            OnHold = bNull(row("OnHold"))
                            PostedToGL = bNull(row("PostedToGL"))
                            APApproved = bNull(row("APApproved"))
                            MgrApproved = bNull(row("MgrApproved"))
                            BoardApproved = bNull(row("BoardApproved"))
                            ReadyToPay = bNull(row("ReadyToPay"))
                            AutoCheck = bNull(row("AutoCheck"))
                            APApprovedNum = iNull(row("APApprovedNum"))
                            MgrApprovedNum = iNull(row("MgrApprovedNum"))
                            BoardApprovedNum = iNull(row("BoardApprovedNum"))
                            Exit For
                        Next
                    End If
                    ' InvoiceDate is the posting date, because Today was reassigned above.
                    NewInv.InvoiceDate = Today
                    ' NOTE: Setting workflow flags by actions applied in order from min required consecutively (Received, Validated)
                    Select Case WorkFlowLevel
                        ' Each level repeats the steps of the levels below it, in order, and each
                        ' step is skipped when the client's definition does not enable it. For
                        ' example, Validated with Received off and Validated on adds only the
                        ' Validated action.
                        Case "Received"
                            If Received Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Received)
                                NewInv.Received = True
                                NewInv.ReceivedDate = Today
                            End If
                        Case "Validated"
                            ' validated implies received have been applied
                            If Received Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Received)
                                NewInv.Received = True
                                NewInv.ReceivedDate = Today
                            End If
                            If Validated Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Validated)
                                NewInv.Validated = True
                                NewInv.ValidatedDate = Today
                            End If
                        ' On Hold adds the hold step after Received and Validated. It never
                        ' includes posting, approvals or ReadyToPay.
                        Case "On Hold"
                            If Received Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Received)
                                NewInv.Received = True
                                NewInv.ReceivedDate = Today
                            End If
                            If Validated Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Validated)
                                NewInv.Validated = True
                                NewInv.ValidatedDate = Today
                            End If
                            If OnHold Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.OnHold)
                                NewInv.OnHold = True
                                NewInv.OnHoldDate = Today
                            End If
                        Case "Post to GL"
                            If Received Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Received)
                                NewInv.Received = True
                                NewInv.ReceivedDate = Today
                            End If
                            If Validated Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Validated)
                                NewInv.Validated = True
                                NewInv.ValidatedDate = Today
                            End If
                            ' Posting needs both the client's PostedToGL flag and a cash basis.
                            ' Here PostingDate is the caller's posting date, not the invoice date.
                            If PostedToGL And bOKToPayAtPostedToGL Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.APPosted)
                                NewInv.APPosted = True
                                NewInv.PostingDate = PostingDate
                            End If
                        Case "AP Approved"
                            If Received Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Received)
                                NewInv.Received = True
                                NewInv.ReceivedDate = Today
                            End If
                            If Validated Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Validated)
                                NewInv.Validated = True
                                NewInv.ValidatedDate = Today
                            End If
                            If PostedToGL And bOKToPayAtPostedToGL Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.APPosted)
                                NewInv.APPosted = True
                                NewInv.PostingDate = PostingDate
                            End If
                            If APApproved Then
                                ' The AP approvals are registered through ApprovalsAndActions with
                                ' the client's AP count before the APApproved flag and date are
                                ' set.
                                Me.ApprovalsAndActions(APClasses.Approval.ApproverTypes.AP, APApprovedNum, NewInv)
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.APApproved)
                                NewInv.APApproved = True
                                NewInv.APApprovedDate = PostingDate
                            End If
                            ' At AP Approved, the invoice becomes ReadyToPay only when AutoCheck
                            ' is on, no manager or board approval is configured, and it is not a
                            ' credit refund.
                            If AutoCheck And Not BoardApproved And Not MgrApproved And Not bCreditRefund Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.ReadyToPay)
                                NewInv.ReadyToPay = True
                                NewInv.ReadyToPayDate = PostingDate
                            End If
                        Case "Manager Approved"
                            If Received Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Received)
                                NewInv.Received = True
                                NewInv.ReceivedDate = Today
                            End If
                            If Validated Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Validated)
                                NewInv.Validated = True
                                NewInv.ValidatedDate = Today
                            End If
                            If PostedToGL And bOKToPayAtPostedToGL Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.APPosted)
                                NewInv.APPosted = True
                                NewInv.PostingDate = PostingDate
                            End If
                            If APApproved Then
                                Me.ApprovalsAndActions(APClasses.Approval.ApproverTypes.AP, APApprovedNum, NewInv)
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.APApproved)
                                NewInv.APApproved = True
                                NewInv.APApprovedDate = PostingDate
                            End If
                            If MgrApproved Then
                                Me.ApprovalsAndActions(APClasses.Approval.ApproverTypes.Manager, MgrApprovedNum, NewInv)
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.MgrApproved)
                                NewInv.MgrApproved = True
                                NewInv.MgrApprovedDate = PostingDate
                            End If
                            ' At Manager Approved, a board approval still pending blocks AutoCheck
                            ' from making the invoice ReadyToPay.
                            If AutoCheck And Not BoardApproved And Not bCreditRefund Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.ReadyToPay)
                                NewInv.ReadyToPay = True
                                NewInv.ReadyToPayDate = PostingDate
                            End If
                        Case "Board Approved"
                            If Received Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Received)
                                NewInv.Received = True
                                NewInv.ReceivedDate = Today
                            End If
                            If Validated Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Validated)
                                NewInv.Validated = True
                                NewInv.ValidatedDate = Today
                            End If
                            If PostedToGL And bOKToPayAtPostedToGL Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.APPosted)
                                NewInv.APPosted = True
                                NewInv.PostingDate = PostingDate
                            End If
                            If APApproved Then
                                Me.ApprovalsAndActions(APClasses.Approval.ApproverTypes.AP, APApprovedNum, NewInv)
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.APApproved)
                                NewInv.APApproved = True
                                NewInv.APApprovedDate = PostingDate
                            End If
                            If MgrApproved Then
                                Me.ApprovalsAndActions(APClasses.Approval.ApproverTypes.Manager, MgrApprovedNum, NewInv)
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.MgrApproved)
                                NewInv.MgrApproved = True
                                NewInv.MgrApprovedDate = PostingDate
                            End If
                            If BoardApproved Then
                                Me.ApprovalsAndActions(APClasses.Approval.ApproverTypes.Board, BoardApprovedNum, NewInv)
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.BoardApproved)
                                NewInv.BoardApproved = True
                                NewInv.BoardApprovedDate = PostingDate
                            End If
                            ' At Board Approved, all approvals have been applied, so AutoCheck
                            ' alone, except for credit refunds, decides ReadyToPay.
                            If AutoCheck And Not bCreditRefund Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.ReadyToPay)
                                NewInv.ReadyToPay = True
                                NewInv.ReadyToPayDate = PostingDate
                            End If
                        Case "Ready to Pay"
                            If Received Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Received)
                                NewInv.Received = True
                                NewInv.ReceivedDate = Today
                            End If
                            If Validated Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.Validated)
                                NewInv.Validated = True
                                NewInv.ValidatedDate = Today
                            End If
                            If PostedToGL And bOKToPayAtPostedToGL Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.APPosted)
                                NewInv.APPosted = True
                                NewInv.PostingDate = PostingDate
                            End If
                            If APApproved Then
                                Me.ApprovalsAndActions(APClasses.Approval.ApproverTypes.AP, APApprovedNum, NewInv)
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.APApproved)
                                NewInv.APApproved = True
                                NewInv.APApprovedDate = PostingDate
                            End If
                            If MgrApproved Then
                                Me.ApprovalsAndActions(APClasses.Approval.ApproverTypes.Manager, MgrApprovedNum, NewInv)
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.MgrApproved)
                                NewInv.MgrApproved = True
                                NewInv.MgrApprovedDate = PostingDate
                            End If
                            If BoardApproved Then
                                Me.ApprovalsAndActions(APClasses.Approval.ApproverTypes.Board, BoardApprovedNum, NewInv)
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.BoardApproved)
                                NewInv.BoardApproved = True
                                NewInv.BoardApprovedDate = PostingDate
                            End If
                            ' Only Ready to Pay uses the client's ReadyToPay flag instead of
                            ' AutoCheck.
                            If ReadyToPay And Not bCreditRefund Then
                                NewInv.NewWorkFlowActions.Add(WorkFlowActionTypes.ReadyToPay)
                                NewInv.ReadyToPay = True
                                NewInv.ReadyToPayDate = PostingDate
                            End If
                    End Select
                    With inv
                        NewInv.AcctTermID = .AcctTermID
                        ' Unlike the copied fields around it, the AP account, invoice number and
                        ' payee name come from helper calls given the template's values, not
                        ' straight from the template.
                        NewInv.APAccountID = GetCurrentAPAccountID(.ClientID, .APAccountID)
                        NewInv.APBasis = .APBasis
                        NewInv.ClientID = .ClientID
                        NewInv.ClientName = .ClientName
                        NewInv.CombinePayments = .CombinePayments
                        ' The due date equals the posting date rather than anything derived from
                        ' the template's terms.
                        NewInv.DueDate = PostingDate
                        NewInv.InvoiceID = 0
                        ' Each generated invoice gets a fresh number for the client and posting
                        ' date, and InvoiceID 0 above marks it as not yet saved.
                        NewInv.InvoiceNumber = AutoGenerateInvoiceNumber(.ClientID, PostingDate)
                        NewInv.PayeeID = .PayeeID
                        NewInv.PayeeName = GetPayeeName(.PayeeType, .PayeeID, .PayeeName)
                        NewInv.PayeeType = .PayeeType
                        NewInv.PaymentGLAccountID1 = .PaymentGLAccountID1
                        NewInv.PaymentCCID = .PaymentCCID
                        NewInv.PaymentTypeID = .PaymentTypeID
                        ' This runs after the Select Case, so every generated invoice ends up
                        ' Received. Its ReceivedDate is the actual current date, which can differ
                        ' from the workflow's posting-date-based Received date set above.
                        NewInv.Received = True
                        NewInv.ReceivedDate = DateAndTime.Today
                        NewInv.RecInvCategoryID = .RecInvCategoryID
                        NewInv.Recurring = True
                        NewInv.RecurringDescription = .RecurringDescription
                        NewInv.UsePrevAmounts = .UsePrevAmounts
                        NewInv.SchFrequency = .SchFrequency
                        NewInv.SchStartDate = .SchStartDate
                        NewInv.SchEndType = .SchEndType
                        NewInv.SchEndDate = .SchEndDate
                        ' For manual and online payments, the three dates all collapse to the
                        ' invoice date. The invoice date is itself the posting date.
                        If NewInv.PaymentTypeID = -1 Or NewInv.PaymentTypeID = -2 Then
                            NewInv.ManualPaymentDate = NewInv.InvoiceDate
                            NewInv.PostingDate = NewInv.ManualPaymentDate 'Workaround: Currently unable to send multiple dates to Workflow table, posting date is set same as manual payment date.
                            NewInv.ReadyToPayDate = NewInv.ManualPaymentDate
                        End If
                    End With
                    ' A template with no line items in memory has them loaded from the database. A
                    ' load failure returns False before anything is saved, and erMsg is cleared
                    ' first so only this query's message is reported.
                    If inv.LineItems.Count = 0 Then
                        DS = New DataSet : erMsg = ""
                        Sql = "EXEC LoadInvoiceLineItems " & iNull(inv.InvoiceID, 1)
                        If Not DT.SelectFill(Sql, "ILI", DS, erMsg) Then
                            Return False
                        Else
                            For Each row As DataRow In DS.Tables("ILI").Rows
                                Dim il As New InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, row)
                                ' These two checks make the vendor credit flags agree. If either
                                ' flag is set, both end up True, so the copy below sees a
                                ' consistent VendorCredit.
                                If il.VendorCredit And Not il.ManualVendorCredit Then
                                    il.ManualVendorCredit = True
                                End If
                                If il.ManualVendorCredit And Not il.VendorCredit Then
                                    il.VendorCredit = True
                                End If
                                ' The loaded items are added to the template object itself, so the
                                ' copy loop below reads them from inv.LineItems.
                                inv.LineItems.Add(il)
                            Next
                        End If
                    End If
                    Dim invAmount As Decimal = 0
                    ' tpay receives the parsed value from Decimal.TryParse. Its starting value
                    ' only matters if a user entry is never parsed.
                    Dim tpay As Decimal = Decimal.MinValue
                    For Each li As InvoiceLineItem In inv.LineItems
                        Dim newILI As New InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                        With li
                            newILI.Adjustment = .Adjustment
                            ' A non-zero RecNextAmount overrides the stored amount. For example,
                            ' Amount 150 with RecNextAmount 0 gives 150, and RecNextAmount 175
                            ' gives 175.
                            newILI.Amount = IIf(.RecNextAmount = 0, .Amount, .RecNextAmount)
                            If usePrevAmounts = False Then
                                Dim accostr As String = ""
                                ' The prompt names the line by Description, or else
                                ' LongDescription. Only when both are empty does it fall back to
                                ' the template's invoice number, and with no number either, the
                                ' prompt has no suffix.
                                If (.Description <> String.Empty) Then
                                    accostr = "for line " & .Description
                                ElseIf (.Description = String.Empty And .LongDescription <> String.Empty) Then
                                    accostr = "for line " & .LongDescription
                                End If

                                If (.Description = String.Empty And .LongDescription = String.Empty And inv.InvoiceNumber <> String.Empty) Then
                                    accostr = "for invoice number " & inv.InvoiceNumber
                                End If

                                Dim newAmount As String = InputBox("Enter new amount " & accostr, "New Amount", "0")
                                ' The prompt repeats until the entry parses as a decimal of zero
                                ' or more. For example, "abc" and "-5" re-prompt, while "0" and
                                ' "12.50" are accepted. An empty entry, such as Cancel, ends the
                                ' loop.
                                While (newAmount <> String.Empty AndAlso (Decimal.TryParse(newAmount, tpay) = False OrElse tpay < 0))
                                    newAmount = InputBox("Please enter a valid positive numeric amount " & accostr, "New Amount", "0")
                                End While
                                If newAmount <> String.Empty Then
                                    newILI.Amount = tpay
                                End If
                            End If

                            newILI.AmountApplied = .AmountApplied
                            newILI.CostCenterID = .CostCenterID
                            newILI.Description = .Description
                            newILI.LongDescription = .LongDescription
                            newILI.ExpenseGLAccountID = .ExpenseGLAccountID
                            ' Zero IDs and the Added state below mark each copied line as new
                            ' rather than a link to the template's rows.
                            newILI.InvoiceID = 0
                            newILI.Is1099Item = .Is1099Item
                            newILI.IsBudgetedItem = .IsBudgetedItem
                            newILI.LineItemID = 0
                            newILI.PaymentAmount = .PaymentAmount
                            ' The line posting date follows the same cash-basis rule as the
                            ' invoice's APPosted step. Otherwise the value comes from dNull with
                            ' no date supplied.
                            If bOKToPayAtPostedToGL Then
                                newILI.PostingDate = PostingDate
                            Else
                                newILI.PostingDate = dNull(Nothing, 0, True)
                            End If
                            newILI.Quantity = .Quantity
                            newILI.RemainingBalance = .RemainingBalance
                            newILI.State = ObjectStates.Added
                            newILI.UnitOfMeasure = .UnitOfMeasure
                            newILI.UnitPrice = .UnitPrice
                            newILI.VendorCode = .VendorCode
                            newILI.VendorCodeID = .VendorCodeID
                            newILI.VendorCredit = .VendorCredit
                            ' The invoice total is built from the final line amounts, including
                            ' any amount the user entered.
                            invAmount += newILI.Amount
                        End With
                        ' NewInv.Amount is reassigned on every pass and equals the full sum after
                        ' the last line. For example, lines of 100 and 50.25 give 150.25. With no
                        ' line items, Amount is never set here.
                        NewInv.Amount = invAmount
                        NewInv.LineItems.Add(newILI)
                    Next
                    Dim bAutoFund As Boolean = False
                    ' Automatic payment is only considered for manual or online types whose
                    ' workflow actually reached ReadyToPay.
                    If (inv.PaymentTypeID = -1 Or inv.PaymentTypeID = -2) And NewInv.NewWorkFlowActions.Contains(WorkFlowActionTypes.ReadyToPay) Then
                        bAutoFund = True ' save newInv then Invoke manual or Online payment bFund
                    End If
                    ' The invoice and its lines must be saved before any payment runs, so the
                    ' payment form works with the saved invoice.
                    If Not NewInv.Save(erMsg) Then Return False
                    ' Cash-basis invoices that were not posted to AP are excluded from the
                    ' automatic payment even when ReadyToPay was applied.
                    If Not NewInv.APPosted And NewInv.APBasis = AccountingBasis.Cash Then
                        bAutoFund = False
                    End If
                    If bAutoFund AndAlso (inv.PaymentTypeID = -1 Or inv.PaymentTypeID = -2) Then

                        Dim frmP As Global.AP.frmPayment
                        Dim PaymentType As String = ""
                        If NewInv.PaymentTypeID = -1 Then
                            PaymentType = "MANUAL"
                        ElseIf NewInv.PaymentTypeID = -2 Then
                            PaymentType = "On-Line"
                        End If
                        ' The payment form is driven without being shown. Each failure path
                        ' disposes it before returning False, as does the success path.
                        frmP = New Global.AP.frmPayment(gUsr, NewInv.PaymentTypeID)
                        frmP.Invoice = NewInv
                        ' The form loads at the invoice date, and the payment type string chosen
                        ' above selects manual or online handling.
                        If Not frmP.LoadSilent(PaymentType, NewInv.InvoiceDate, erMsg) Then frmP.Dispose() : Return False
                        If Not frmP.PrintPaymentSilent(PaymentType, NewInv.PaymentTypeID, erMsg) Then frmP.Dispose() : Return False
                        frmP.Dispose()
                    End If
                    ' Clearing Recurring, UsePrevAmounts and RecInvCategoryID on the template
                    ' means it stops acting as a recurring template. This leaves the new invoice,
                    ' saved with Recurring True, as the one that recurs next.
                    Sql = "UPDATE Invoices SET Recurring = 0, UsePrevAmounts = 0, RecInvCategoryID = 0 WHERE InvoiceID = " & iNull(inv.InvoiceID, 1)
                    If Not DT.Update(Sql, erMsg) Then Return False
                    ' Only the template's recurring, non-deleted invoice notes are carried
                    ' forward. The DataSet from earlier queries is reused, and the new rows go
                    ' into its own Notes table.
                    Sql = "SELECT * FROM Notes WHERE RefID = " & iNull(inv.InvoiceID, 1) & " AND RefType = " & iNull(ObjectTypes.Invoice, 1) & " AND Recurring = 1 AND IsDeleted = 0"
                    If DT.SelectFill(Sql, "Notes", DS, erMsg) Then
                        If DS.Tables("Notes") IsNot Nothing Then
                            For Each row As DataRow In DS.Tables("Notes").Rows
                                ' Each note is recreated against the new invoice's ID as read
                                ' after Save, with the posting date as its date and Recurring kept
                                ' True so it carries forward again next time.
                                Dim Note As New Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)) With {
                                        .AlertID = iNull(row("AlertID")),
                                        .AuthorID = iNull(row("AuthorID")),
                                        .BoardMembersOK = bNull(row("BoardMembersOK")),
                                        .CategoryID = iNull(row("CategoryID")),
                                        .InternalViewOnly = bNull(row("InternalViewOnly")),
                                        .ModifiedByName = sNull(row("ModifiedByName")),
                                        .NoteText = sNull(row("Note")),
                                        .NoteDate = Today,
                                        .Recurring = True,
                                        .RefID = NewInv.InvoiceID,
                                        .RefType = iNull(row("RefType")),
                                        .State = ObjectStates.Added,
                                        .TaskID = iNull(row("TaskID")),
                                        .Type = NoteTypes.AP
                                    }
                                ' Each note is saved under the template's client. The loop moves
                                ' on to the next note whatever this call returns.
                                Note.Save(erMsg, iNull(inv.ClientID))
                            Next
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any exception ends generation with its message in erMsg. Steps already
                ' completed, such as the saved invoice or a printed payment, are not reversed
                ' here.
                erMsg = ex.Message : Return False
            End Try
            ' Reached when every step succeeded, when the notes query failed, or when inv was
            ' Nothing.
            Return True
        End Using
    End Function

#End Region

End Class
