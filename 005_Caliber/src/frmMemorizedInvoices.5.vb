' Generates a new invoice from a memorized (recurring) invoice template and builds the workflow
' action trail the new invoice starts with. GenerateThisInvoice loads the recurrence and its
' template invoice, then clones the template and resets the clone's IDs, amounts, dates and
' status. It asks GetWorkflowActions for the stage actions, saves the clone, points the recurrence
' at the new invoice and, when an auto-check action is present, raises the check-image event.
' GetWorkflowLevel caps or raises the requested level depending on whether template amounts are
' used. AddWFActionsNew is a separate routine that replaces an invoice's actions with an approval
' entry plus one action per process stage, stopping at the requested level.
Imports System.Reflection
Imports Abstracts
Imports Abstracts.AP
Imports APClasses
Imports Caliber.Exceptions
Imports Caliber.Global
Imports DevExpress.XtraEditors
Imports APStatic
Imports APStatic.Enums

Partial Public Class frmMemorizedInvoices
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Generate AP Invoices "


#Region " Functions "

    ''' <summary>
    ''' Returns True on success; on any handled failure it returns False with erMsg set. Only
    ''' exceptions thrown outside the inner handlers, such as while constructing the application
    ''' layer, are logged and rethrown.
    ''' </summary>
    Private Function GenerateThisInvoice(invoiceID As Integer, clientID As Integer, workFlowLevel As String, postingDate As Date, ByRef erMsg As String) As Boolean
        ' ******************************************************************************
        '	Description:    Creates and Saves a New Recurring Invoice
        '   Returns:	    Boolean
        ' ******************************************************************************
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {invoiceID, clientID, workFlowLevel, postingDate, erMsg}, False)
        Dim elapsed As Stopwatch = Stopwatch.StartNew
        Try

            Dim nApp As New APApplicationLayer.APInvoiceEntry(Globals.DT.ConnectionString, Globals.DT.URL, CInt(Globals.DT.ConnectionType), SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password, SharedObjects.Globals.gUsr.DisplayFL)
            Dim recur As Abstracts.AP.Recurrence.RecurrenceABS
            Dim nInvoice As Abstracts.AP.APInvoiceAbs
            Try
                ' The recurrence is read before the template is loaded; its UseAmounts flag
                ' decides both line amounts and workflow depth, and it is saved again at the end.
                recur = nApp.Recurrence(invoiceID)
                nApp.LoadInvoice(invoiceID)
                ' The loaded template is cloned, and the clone replaces it as the layer's current
                ' invoice, so everything below edits and saves the copy. At this point the clone
                ' still carries the template's ID, which becomes ParentInvoiceID before being
                ' cleared.
                nInvoice = CType(nApp.Invoice.Clone, Abstracts.AP.APInvoiceAbs)
                nApp.Invoice = nInvoice
                nApp.Invoice.ParentInvoiceID = nApp.Invoice.InvoiceID
                ' Clearing the invoice, detail and line IDs makes SaveInvoice insert a new record
                ' rather than update the template.
                nInvoice.InvoiceID = 0
                nInvoice.InvoiceDetails.InvoiceID = 0
                nInvoice.InvoiceDetails.Amount = 0
                nInvoice.InvoiceDetails.AmountPaid = 0
                nInvoice.InvoiceDetails.RemainingBalance = 0
                Dim tmpML As New APBusiness.Functions.CreateEmtpyClass
                nInvoice.InvoiceDetails.Status = tmpML.GetEmptyInvoiceStatus
                ' Template actions are dropped so that only the actions built by
                ' GetWorkflowActions are kept on the new invoice.
                nInvoice.Actions.Clear()

                Dim tmpMLDates As New APEmptyClasses.Functions.CreateEmptyClass
                ' Posting, invoice and due dates all take the requested posting date; any other
                ' dates start from the empty-dates object.
                nInvoice.InvoiceDates = tmpMLDates.GetEmptyInvoiceDates
                nInvoice.InvoiceDates.PostingDate = postingDate
                nInvoice.InvoiceDates.InvoiceDate = postingDate
                nInvoice.InvoiceDates.DueDate = postingDate

                If nInvoice.InvoiceDetails.PaymentType = AlmeVo.Enums.PaymentTypes.ACHPayment_AnylineOLB Or nInvoice.InvoiceDetails.PaymentType = AlmeVo.Enums.PaymentTypes.Check Then
                    ' For check and ACH payments the manual payment date follows the posting date,
                    ' and the check number is reset to 0. GetWorkflowActions reads that 0 when it
                    ' decides how many stages to add.
                    nInvoice.InvoiceDetails.ManualPaymentDate = postingDate
                    nInvoice.InvoiceDetails.ManualCheckNumber = 0
                End If

                If Not recur.UseAmounts Then
                    nInvoice.InvoiceDetails.Amount = 0
                End If

                ' The invoice number is generated per client and posting date and is never copied
                ' from the template.
                nInvoice.InvoiceDetails.InvoiceNumber = AutoGenerateInvoiceNumber(clientID, postingDate)
                For Each ln As APInvoiceLineItemAbs In nInvoice.LineItems
                    ln.GLTransactionID = 0
                    ln.InvoiceID = 0
                    ln.LineItemID = 0
                    If Not recur.UseAmounts Then
                        ln.Amount = 0
                    Else
                        'If exists, rec will post template amount.
                        ln.Amount = CDec(IIf(ln.RecNextAmount <> 0, ln.RecNextAmount, ln.Amount))
                    End If

                    If Not ln.VendorCredit Then
                        ' The header amount is rebuilt from the lines, with vendor credits
                        ' subtracted: lines of 100 and 30 plus a 20 credit give 110. Without
                        ' amounts, every line is 0, so the total stays 0.
                        nInvoice.InvoiceDetails.Amount += ln.Amount
                    Else
                        nInvoice.InvoiceDetails.Amount -= ln.Amount
                    End If
                Next ln
                ' Actions are built only after amounts, payment date and check number are final,
                ' because GetWorkflowActions reads the payment type, the check number and the
                ' posting date.
                nInvoice.Actions.AddRange(GetWorkflowActions(workFlowLevel, nInvoice, recur.UseAmounts))
                Dim erHelper As Abstracts.General.ErrorHelperABS = tmpMLDates.GetEmptyErrorHelper

                If nInvoice.Actions.Any(Function(a) a.ActionType = Enums.APEnums.WorkflowActionTypes.AutoCheckCreated) Then
                    ' When an auto-check action will be created, critical validation for the
                    ' post-to-print-queue state runs before saving. Only the first error's message
                    ' is reported, and nothing is saved.
                    Dim errorArray As ValidationError() = nApp.InvoiceValidationErrors(nInvoice, ValidationErrorSeverity.Critical, Enums.InvoiceValidationState.PostToPrintQ)
                    If errorArray IsNot Nothing AndAlso errorArray.Length > 0 Then
                        erMsg = $"An error occurred while trying to create invoice : {errorArray(0).Message}"
                        Return False
                    End If
                End If

                ' Save errors come back through erHelper rather than as exceptions, so
                ' SomethingWrong is checked explicitly.
                nApp.OverrideInvoiceChanges()
                nApp.SaveInvoice(erHelper)
                If erHelper.SomethingWrong Then
                    erMsg = $"An error occurred while trying to create invoice : {erHelper.Message}"
                    Return False
                End If
                Dim sf As New APFunctions.SaveFunctionsBusiness(nApp.APConn)
                ' The recurrence is re-pointed at the new invoice's ID, which is read after
                ' SaveInvoice, and saved without further options.
                recur.InvoiceID = nInvoice.InvoiceID
                sf.SaveRecurrence(recur, False)
            Catch ex As Exception
                erMsg = $"An error occurred while trying to create invoice : {ex.Message}"
                Return False
            End Try
            If nInvoice.InvoiceDetails.PaymentType = AlmeVo.Enums.PaymentTypes.Check Or nInvoice.InvoiceDetails.PaymentType = AlmeVo.Enums.PaymentTypes.ACHPayment_AnylineOLB Then
                If nInvoice.Actions.Any(Function(a) a.ActionType = Enums.APEnums.WorkflowActionTypes.AutoCheckCreated) Then
                    Dim complete As Boolean = True
                    ' The loop body runs at most once: success clears the flag, and every
                    ' exception path returns.
                    While complete
                        Try
                            EventFactory.Factory.RaiseCreateCheckImage(nApp, nInvoice, CInt(nInvoice.InvoiceDetails.PaymentType), Guid.Empty, False)
                            complete = False
                        Catch ipe As Exceptions.PaymentValidationException
                            Dim invNumber As String = ""
                            If nInvoice IsNot Nothing AndAlso nInvoice.InvoiceDetails IsNot Nothing Then
                                invNumber = nInvoice.InvoiceDetails.InvoiceNumber
                            End If
                            ' A payment validation failure happens after the invoice is already
                            ' saved, so the message names the generated invoice number and asks
                            ' for a manual posting.
                            erMsg = $"An invoice ({invNumber}) was generated, but a payment could not be automatically posted. You must manually post the payment.{vbCrLf}{ipe.Message}"
                            Return False
                        Catch ex As Exception
                            erMsg = $"An error occurred while trying to create invoice : {ex.Message}"
                            Return False
                        End Try

                    End While

                    ' Any non-empty erMsg at this point returns False, and that includes a value
                    ' the caller passed in.
                    If Not (erMsg = "") Then
                        Return False
                    End If

                End If

            End If


            Return True
        Catch ex As Exception
            ' Log the exception and rethrow
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Stop the stopwatch
            elapsed.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), elapsed.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds nInv.Actions from scratch, using the client's workflow process loaded through a
    ''' fresh application layer.
    ''' </summary>
    Private Sub AddWFActionsNew(nInv As Abstracts.AP.APInvoiceAbs, WorkFlowLevel As String, PostingDate As Date, APBasis As AlmeVo.Enums.AccountingBasis)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {nInv, WorkFlowLevel, PostingDate, APBasis}, False)
        Dim elapsed As Stopwatch = Stopwatch.StartNew()
        Try

            Dim EmptyClass As New APEmptyClasses.Functions.CreateEmptyClass
            Dim erHelper As Abstracts.General.ErrorHelperABS = EmptyClass.GetEmptyErrorHelper
            Dim nApp As New APApplicationLayer.APInvoiceEntry(Globals.DT.ConnectionString, Globals.DT.URL, CInt(Globals.DT.ConnectionType), SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password, SharedObjects.Globals.gUsr.DisplayFL.ToString)
            nApp.LoadProcess(nInv.ClientID, erHelper)
            nApp.Invoice = nInv

            nInv.Actions = EmptyClass.CreateInvoiceActionList
            ' The list always starts with an ApproveInvoice action stamped with the current time.
            ' Stage actions use the invoice's posting date instead.
            Dim action As Abstracts.AP.APInvoiceActionABS = EmptyClass.CreateInvoiceAction(nInv.InvoiceID, Nothing, Enums.APEnums.WorkFlowActionTypes.ApproveInvoice, SharedObjects.Globals.gUsr.RefID, CStr(SharedObjects.Globals.gUsr.DisplayFL), Date.Now)
            nInv.Actions.Add(action)
            For Each stage As Abstracts.AP.APStageAbs In nApp.GetProcess.Stages
                Dim reachedStage As Boolean = False
                ' Each stage's action is added before the match is tested, so the matching stage
                ' is included and later stages are not. "On Hold", or any unlisted text, never
                ' matches, so every stage gets an action.
                Select Case WorkFlowLevel
                    Case "Received"
                        If stage.Type = Enums.APEnums.WorkFlowTypes.Received Then reachedStage = True
                    Case "Validated"
                        If stage.Type = Enums.APEnums.WorkFlowTypes.Validated Then reachedStage = True
                    Case "On Hold"
                    Case "Post to GL"
                        If stage.Type = Enums.APEnums.WorkFlowTypes.Ready_to_Post Then reachedStage = True
                    Case "AP Approved"
                        If stage.Type = Enums.APEnums.WorkFlowTypes.APApproved Then reachedStage = True
                    Case "Manager Approved"
                        If stage.Type = Enums.APEnums.WorkFlowTypes.ManagerApproved Then reachedStage = True
                    Case "Board Approved"
                        If stage.Type = Enums.APEnums.WorkFlowTypes.BoardApproved Then reachedStage = True
                    Case "Ready to Pay"
                        If stage.Type = Enums.APEnums.WorkFlowTypes.ReadyToPay Then reachedStage = True
                End Select

                Dim approvalAction As Abstracts.AP.APInvoiceActionABS = New APBusiness.Models.InvoiceActions.APAFactory().CreateAction(nInv.InvoiceID, stage, stage.WorkFlowActionType(True),
                                                                                         SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL.ToString(), nInv.InvoiceDates.PostingDate)

                ' Approval, manager-approval and board-approval actions are recorded as
                ' ReAssigned, so those stages appear assigned rather than approved.
                Select Case stage.WorkFlowActionType(True)
                    Case Enums.APEnums.WorkFlowActionTypes.Approval, Enums.APEnums.WorkFlowActionTypes.ManagerApproval, Enums.APEnums.WorkFlowActionTypes.BoardApproval
                        approvalAction.ActionType = Enums.APEnums.WorkFlowActionTypes.ReAssigned
                End Select
                nInv.Actions.Add(approvalAction)
                If reachedStage Then Exit For
            Next stage
        Catch ex As Exception
            ' Log the exception and rethrow
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Stop the stopwatch
            elapsed.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), elapsed.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the actions for a new invoice: a leading None entry, then one action per process
    ''' stage whose ApprovalOrder is above a computed break point. An invoice of Nothing yields an
    ''' empty list.
    ''' </summary>
    Private Function GetWorkflowActions(sWorkflowLevel As String, oInvoice As Abstracts.AP.APInvoiceAbs, bUseAmounts As Boolean) As List(Of Abstracts.AP.APInvoiceActionABS)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sWorkflowLevel, oInvoice, bUseAmounts}, False)
        Dim elapsed As Stopwatch = Stopwatch.StartNew()
        Try


            Dim nApp As New APApplicationLayer.APInvoiceEntry(Globals.DT.ConnectionString, Globals.DT.URL, CInt(Globals.DT.ConnectionType), SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password, SharedObjects.Globals.gUsr.DisplayFL.ToString)
            Dim actionsList As New List(Of Abstracts.AP.APInvoiceActionABS)

            If oInvoice Is Nothing Then Return actionsList
            '--- Determine workflow level based off the string passed in
            Dim ethWF As APStatic.Enums.APEnums.WorkFlowTypes
            Try
                ' Finds the workflow type whose enum description equals the given text. If none
                ' matches, ethWF keeps the enum's zero value, and lookup errors are ignored.
                For Each enumval As APStatic.Enums.APEnums.WorkFlowTypes In [Enum].GetValues(GetType(APStatic.Enums.APEnums.WorkFlowTypes))
                    If enumval.GetDescription() = sWorkflowLevel Then
                        ethWF = enumval
                        Exit For
                    End If
                Next
            Catch ex As Exception
                'bad Work Flow passed in..
            End Try

            Dim erHelper As New Abstracts.General.ErrorHelperABS
            nApp.LoadProcess(oInvoice.ClientID, erHelper)

            '--- Add First Entry To Indicate Invoice Created
            actionsList.Add(APBusiness.APFactory.CreateInvoiceAction(oInvoice.InvoiceID, Enums.APEnums.WorkFlowActionTypes.None, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL.ToString, Enums.APEnums.WorkFlowActionTypes.None.GetDescription()))

            '--- Validate Process
            If nApp.GetProcess Is Nothing Then Return actionsList
            Dim firstStage As APStageAbs
            Dim iBreakPoint As Integer = 0

            ' The first process stage whose type equals the requested level. If there is none,
            ' only the None entry is returned.
            firstStage = nApp.GetProcess.Stages.FirstOrDefault(Function(x) x.Type = ethWF)

            '--- Validate Process
            If firstStage Is Nothing Then Return actionsList
            '--- Add First Stage Actions
            If Not bUseAmounts Or (bUseAmounts And oInvoice.InvoiceDetails.PaymentType = AlmeVo.Enums.PaymentTypes.Check And oInvoice.InvoiceDetails.ManualCheckNumber = 0) Then
                If nApp.GetProcess.Stages.Any(Function(a) a.IsApproval Or a.Type = Enums.APEnums.WorkFlowTypes.ReadyToPay) Then
                    iBreakPoint = nApp.GetProcess.Stages.OrderBy(Function(x) x.ApprovalOrder).FirstOrDefault(Function(s) s.IsApproval Or s.Type = Enums.APEnums.WorkFlowTypes.ReadyToPay).ApprovalOrder - 1
                End If
            Else
                ' Otherwise only stages after the requested one are added. With orders 1 Received,
                ' 2 Validated, 3 AP Approved and 4 ReadyToPay, the level "Validated" gives a break
                ' point of 2, so actions are added for stages 3 and 4.
                iBreakPoint = firstStage.ApprovalOrder
            End If

            For Each stage As Abstracts.AP.APStageAbs In nApp.GetProcess.Stages.Where(Function(x) x.ApprovalOrder > iBreakPoint)
                ' Approval stages get ReAssigned actions, while other stages use their own action
                ' type. Every action is dated with the invoice's posting date.
                If stage.IsApproval Then
                    actionsList.Add(APBusiness.APFactory.CreateInvoiceAction(oInvoice.InvoiceID, stage, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL.ToString, Enums.APEnums.WorkFlowActionTypes.ReAssigned, oInvoice.InvoiceDates.PostingDate))
                Else
                    actionsList.Add(APBusiness.APFactory.CreateInvoiceAction(oInvoice.InvoiceID, stage, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL.ToString, stage.WorkFlowActionType(True), oInvoice.InvoiceDates.PostingDate))
                End If
            Next

            Return actionsList
        Catch ex As Exception
            ' Log the exception and rethrow
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Stop the stopwatch
            elapsed.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), elapsed.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Function

    ''' <summary>
    ''' Adjusts the requested workflow level. With amounts, a check that has a nonzero manual
    ''' number, or an FCC payment, goes straight to "Ready to Pay". Without amounts, any level past
    ''' "Validated" is capped there, so "Board Approved" becomes "Validated". In all other cases the
    ''' level is returned unchanged.
    ''' </summary>
    Public Function GetWorkflowLevel(sWorkflowLevel As String, oInvoice As Abstracts.AP.APInvoiceAbs, bUseAmounts As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AP.Memorized Invoices", New Object() {sWorkflowLevel, oInvoice, bUseAmounts}, False)
        Dim elapsed As Stopwatch = Stopwatch.StartNew
        Try
            ' oInvoice is read only on this branch, so it may be Nothing when bUseAmounts is
            ' False.
            If bUseAmounts Then
                If oInvoice.InvoiceDetails.PaymentType = AlmeVo.Enums.PaymentTypes.Check And oInvoice.InvoiceDetails.ManualCheckNumber <> 0 Then
                    Return "Ready to Pay"
                ElseIf oInvoice.InvoiceDetails.PaymentType = AlmeVo.Enums.PaymentTypes.FCC Then
                    Return "Ready to Pay"
                End If
            Else
                If sWorkflowLevel = "Post to GL" Or sWorkflowLevel = "AP Approved" Or sWorkflowLevel = "Manager Approved" Or sWorkflowLevel = "Board Approved" Or sWorkflowLevel = "Ready to Pay" Then
                    Return "Validated"
                End If
            End If
            Return sWorkflowLevel
        Catch ex As Exception
            ' Log the exception and rethrow
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Stop the stopwatch
            elapsed.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), elapsed.ElapsedMilliseconds, "AP.Memorized Invoices")
        End Try
    End Function
#End Region 'Functions

#End Region 'Generate AP Invoices


End Class
