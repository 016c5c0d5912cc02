' Issues refunds from a rental unit's transaction account. The lines picked in a refund dialog
' become accounts payable invoices, each with a matching reversing receivable transaction.
' NewRefund groups the lines into buckets by debit GL account and posting code. For each bucket it
' either reuses the invoice that ShouldWeUseAnExistingInvoice reports, or builds, routes and saves
' a new one through an APInvoiceEntry engine. It then posts an ARTransaction on the inverse
' posting code, carrying that invoice's ID. The form's shared fields mCurUnitAccount and
' mCurUnitTransactionAccount supply the account context, and the ledger reload and request alerts
' run only after every bucket succeeds.
#Region "Imports"

Imports System.ComponentModel
Imports System.IO
Imports APApplicationLayer.APApplicationLayer
Imports APBusiness.APFactory
Imports APClasses.APClasses
Imports APEnums
Imports APStatic
Imports AR
Imports Abstracts.AP
Imports AllianceAPI.AllianceRealtimeAPI
Imports CDAcha
Imports CaliberData
Imports CommonClasses
Imports Common_Objects.Common
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports SharedObjects
Imports Reports
Imports System.Data.OleDb
Imports Account_Transaction = Common_Objects.Common.Constants.AccountTransaction
Imports APEmptyClasses.Functions
Imports Common_Objects
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports Caliber.Molecules.FunctionExtensions
Imports Utilities
#End Region
Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs the whole refund flow inside a timing log, and does nothing unless the dialog returns
    ''' OK with a RefundAmount above zero. Each failure shows a message and leaves the sub. Buckets
    ''' already saved and posted stay in place, while later buckets, the ledger reload and the
    ''' alerts are skipped.
    ''' </summary>
    Private Sub NewRefund()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger")
        Dim methodStopwatch = Stopwatch.StartNew()
        Try
            ' Using disposes the dialog when the block ends, so RefundReason, RefundMethod and
            ' RefundLines are all read inside the block after the dialog closes.
            Using frmRefund As New frmRefund(Me.mCurUnitAccount.ClientID, Me.mCurUnitTransactionAccount.TAcctID, Me.mCurUnitAccount.ID)
                ' Today is only a default; the dialog's date replaces it. That date then goes on
                ' every line item, invoice date, due date, workflow action and posted transaction.
                Dim dtPostingDate As Date = Today
                Dim strRefundReason As String = ""
                ' Holds IDs of source transactions that carry accounting requests, so each gets
                ' one response alert once all buckets are posted.
                Dim alRequestIDs As New ArrayList
                If frmRefund.ShowDialog = Windows.Forms.DialogResult.OK Then
                    dtPostingDate = frmRefund.PostingDate
                    strRefundReason = frmRefund.RefundReason
                    ' A single cost center from the dialog applies to every line item, to the
                    ' invoice's payment cost center and to the posted transactions.
                    Dim lngCCID As Long = frmRefund.CostCenterID
                    If frmRefund.RefundAmount > 0 Then
                        Dim strError As String = ""
                        ' Each bucket later becomes one AP invoice and one reversing receivable
                        ' transaction.
                        Dim alBuckets As New ArrayList
                        For Each rfl As RefundLine In frmRefund.RefundLines
                            Dim decAmt As Decimal = xNullFunctions.decNull(rfl.Amount)
                            ' Each refund line carries its source receivable transaction in Tag,
                            ' and the cast relies on that.
                            Dim tmpTrans As ARTransaction = CType(rfl.Tag, ARTransaction)
                            Dim bup As Bucket = Nothing
                            ' The Contains check stops an ID being added twice when several refund
                            ' lines come from the same transaction.
                            If tmpTrans.RequestCount > 0 AndAlso Not alRequestIDs.Contains(tmpTrans.ID) Then alRequestIDs.Add(tmpTrans.ID)
                            ' Example: lines of 50 and 30 on posting code P1 and 20 on P2, where
                            ' both codes debit GL 100, give two buckets: (100, P1) holding 80 and
                            ' (100, P2) holding 20. A match needs both the debit account and the
                            ' posting code ID.
                            For Each bu As Bucket In alBuckets
                                ' Buckets are keyed on the debit GL account and the posting code.
                                ' The Tag keeps that posting code, so its credit account and
                                ' descriptions are used for the whole bucket.
                                If bu.UniqueID = tmpTrans.PostingCode.DebitGLAcctID AndAlso CType(bu.Tag, PostingCode).ID = tmpTrans.PostingCode.ID Then
                                    bup = bu
                                    Exit For
                                End If
                            Next
                            ' A new bucket takes its posting code from the first line that needs
                            ' it.
                            If bup Is Nothing Then
                                bup = New Bucket
                                bup.UniqueID = tmpTrans.PostingCode.DebitGLAcctID
                                bup.Tag = tmpTrans.PostingCode
                                alBuckets.Add(bup)
                            End If
                            ' A zero or negative line adds no applied payment. Its bucket is still
                            ' created, but skipped below while it holds no payment.
                            If decAmt > 0 Then
                                ' Each positive line becomes a Refund-type applied payment tied to
                                ' its source transaction. Its Tag keeps the line's description for
                                ' the invoice line text.
                                Dim apmt As New AppliedPayment(AppliedPayment.AppliedPaymentApplicationTypes.Refund)
                                apmt.Amount = decAmt
                                apmt.ARTransPaymentID = tmpTrans.ID
                                apmt.Tag = rfl.Description
                                bup.List.Add(apmt)
                            End If
                        Next
                        ' Buckets are handled one at a time: build the line items, find or create
                        ' the AP invoice, then post the reversing receivable transaction.
                        For Each bu As Bucket In alBuckets
                            If bu.List.Count = 0 Then Continue For
                            Dim tmpAPInvoice As New ARTransaction
                            Dim decTrAmt As Decimal = 0
                            ' A new engine is made for each bucket and given an empty line item
                            ' list, which the payment loop below fills.
                            Dim PayingEngine As New APApplicationLayer.APInvoiceEntry(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL)
                            PayingEngine.LoadInvoice(0)
                            PayingEngine.Invoice.LineItems = New List(Of APInvoiceLineItemAbs)
                            Dim acf As New CreateEmptyClass
                            Dim myHelper As Abstracts.General.ErrorHelperABS = acf.GetEmptyErrorHelper()
                            Dim lfb As New APFunctions.LoadFunctionsBusiness(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL)
                            ' The client's GL accounts are loaded once per bucket and searched
                            ' again for each payment in it.
                            Dim gls As List(Of Abstracts.General.AccountDisplayObjABS) = lfb.LoadGLAccounts(Me.mCurUnitAccount.ClientID, myHelper)
                            If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub
                            ' decTrAmt totals the bucket's payments. That total becomes both the
                            ' new invoice amount and the posted transaction amount.
                            For Each apmt As AppliedPayment In bu.List
                                decTrAmt += apmt.Amount
                                Dim lidtmp As APInvoiceLineItemAbs = acf.GetEmptyInvoiceLineItem()
                                lidtmp.ObjectState = AlmeVo.Enums.ObjectStates.Normal
                                Dim exAc As Abstracts.General.AccountDisplayObjABS = Nothing
                                If gls IsNot Nothing AndAlso gls.Count > 0 Then
                                    For Each acl As Abstracts.General.AccountDisplayObjABS In gls
                                        ' The expense account is the posting code's credit GL
                                        ' account. If the client's accounts don't include it, the
                                        ' refund stops before this bucket saves anything.
                                        If acl.AccountID = CType(bu.Tag, PostingCode).CreditGLAcctID Then
                                            exAc = acl
                                            Exit For
                                        End If
                                    Next
                                End If
                                If exAc Is Nothing Then MsgBox("Unable to load GL Account from Posting Code.", MsgBoxStyle.Exclamation, Globals.gBrandName) : Exit Sub
                                lidtmp.Amount = apmt.Amount
                                lidtmp.CostCenterID = lngCCID
                                ' The text uses the refund line's description if there is one,
                                ' else the posting code's line item description, else the posting
                                ' code itself. For example, account 1234, transaction account 5,
                                ' no line text and a blank line item description give "[REFUND] -
                                ' Acct #: 1234-5 - " followed by the posting code.
                                lidtmp.ShortDesc = "[REFUND] - Acct #: " & Me.mCurUnitAccount.AccountNumber & "-" & mCurUnitTransactionAccount.TAcctID & " - " & IIf(apmt.Tag <> "", apmt.Tag, IIf(CType(bu.Tag, PostingCode).LineItemDescription = "", CType(bu.Tag, PostingCode).PostingCode, CType(bu.Tag, PostingCode).LineItemDescription))
                                lidtmp.ExpenseGLAccount = exAc
                                lidtmp.Is1099Item = False
                                lidtmp.PostingDate = dtPostingDate
                                PayingEngine.Invoice.LineItems.Add(lidtmp)
                                ' The same applied payments go on the receivable transaction,
                                ' tying it to the same source transactions as the invoice lines.
                                tmpAPInvoice.AppliedPayments.Add(apmt)
                            Next
                            '    Get Unit owners/renter list
                            Dim lngPS As Integer = 0
                            Dim lngIDSelected As Integer = 0
                            Dim strTmp As String = ""
                            ' GetPayeeInfo fills lngIDSelected with the payee for this unit
                            ' account. That ID is passed to the existing-invoice check and looked
                            ' up among the engine's payees below.
                            GetPayeeInfo(Me.mCurUnitAccount.ID, lngIDSelected, strTmp)
                            ' Reports whether an invoice already exists for this bucket, and sets
                            ' lngPS to its ID when one is found.
                            Dim foundInvoice As Boolean = ShouldWeUseAnExistingInvoice(bu, PayingEngine.Invoice.LineItems, lngIDSelected, decTrAmt, lngPS)
                            ' When an invoice is reused, a fresh engine loads it, so the line
                            ' items built above are never saved. The receivable transaction still
                            ' posts and points at the reused invoice's ID.
                            If foundInvoice And lngPS > 0 Then
                                PayingEngine = New APApplicationLayer.APInvoiceEntry(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr.RefID, gUsr.Username, gUsr.Password, gUsr.DisplayFL)
                                PayingEngine.LoadInvoice(lngPS)
                            ElseIf foundInvoice And lngPS = 0 Then
                                myHelper.SomethingWrong = True
                                myHelper.Message = "Error loading linked Invoice."
                                If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub
                            Else
                                ' New invoice: the amount is the bucket total and both dates are
                                ' the posting date. The accounting basis comes from
                                ' GetAccountingInfo for the client and starts as Cash.
                                PayingEngine.Invoice.InvoiceDetails.Amount = decTrAmt
                                Dim lngCBT As Integer = 0
                                Dim eABT As AlmeVo.Enums.AccountingBasis = AlmeVo.Enums.AccountingBasis.Cash
                                Me.GetAccountingInfo(Me.mCurUnitAccount.ClientID, lngCBT, eABT)
                                PayingEngine.Invoice.APBasis = eABT
                                PayingEngine.Invoice.ClientID = Me.mCurUnitAccount.ClientID
                                PayingEngine.Invoice.InvoiceDetails.CombineWithOtherPayments = True
                                PayingEngine.Invoice.InvoiceDates.DueDate = dtPostingDate
                                PayingEngine.Invoice.InvoiceDates.InvoiceDate = dtPostingDate
                                PayingEngine.Invoice.InvoiceDetails.InvoiceNumber = "Refund"
                                ' The client's AP process has to be loaded here, because its
                                ' stages are searched below to add workflow actions.
                                PayingEngine.LoadProcess(PayingEngine.Invoice.ClientID, myHelper)
                                If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub
                                ' The action list starts empty. Certification and secondary
                                ' certification actions are added only when the process has those
                                ' stages, and a received action is added only on cash basis.
                                PayingEngine.Invoice.Actions = acf.CreateInvoiceActionList
                                Dim searchStage As APStageAbs = PayingEngine.GetProcess().Stages.Find(Function(c As APStageAbs) c.Type = Enums.APEnums.WorkFlowTypes.Certification)
                                If searchStage IsNot Nothing Then
                                    Dim iatmp = acf.CreateInvoiceAction(0, searchStage, Enums.APEnums.WorkFlowActionTypes.Create, gUsr.RefID, CStr(gUsr.DisplayFL), dtPostingDate)
                                    CType(PayingEngine.Invoice.Actions, List(Of APInvoiceActionABS)).Add(iatmp)
                                End If
                                Dim searchStage2 As APStageAbs = PayingEngine.GetProcess().Stages.Find(Function(c As APStageAbs) c.Type = Enums.APEnums.WorkFlowTypes.SecondaryCertification)
                                If searchStage2 IsNot Nothing Then
                                    Dim iatmp = acf.CreateInvoiceAction(0, searchStage2, Enums.APEnums.WorkFlowActionTypes.SecondaryCertify, gUsr.RefID, CStr(gUsr.DisplayFL), dtPostingDate)
                                    CType(PayingEngine.Invoice.Actions, List(Of APInvoiceActionABS)).Add(iatmp)
                                End If
                                If eABT = AlmeVo.Enums.AccountingBasis.Cash Then
                                    Dim searchStage3 As APStageAbs = PayingEngine.GetProcess().Stages.Find(Function(c As APStageAbs) c.Type = Enums.APEnums.WorkFlowTypes.Receival)
                                    If searchStage3 IsNot Nothing Then
                                        Dim iatmp = acf.CreateInvoiceAction(0, searchStage3, Enums.APEnums.WorkFlowActionTypes.Received, gUsr.RefID, CStr(gUsr.DisplayFL), dtPostingDate)
                                        CType(PayingEngine.Invoice.Actions, List(Of APInvoiceActionABS)).Add(iatmp)
                                    End If
                                End If
                                ' Payees are loaded so the selected payee can be found. If that
                                ' payee is missing, the refund stops.
                                PayingEngine.LoadPayees(myHelper, False)
                                If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub

                                Dim thePayee As APPayeeAbs = PayingEngine.Payees.Find(Function(p As APPayeeAbs) p.PayeeID = lngIDSelected)
                                If thePayee IsNot Nothing Then
                                    PayingEngine.Invoice.InvoiceDetails.Payee = thePayee
                                    PayingEngine.Invoice.InvoiceDetails.PayeeID = thePayee.PayeeID
                                    PayingEngine.Invoice.InvoiceDetails.PayeeType = AlmeVo.Enums.ObjectTypes.Homeowner
                                Else
                                    myHelper.SomethingWrong = True
                                    myHelper.Message = "Payee could not be loaded."
                                End If
                                If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub

                                ' The payment GL account is set to the bucket's debit GL account
                                ' only when that account is among the payment GL accounts.
                                ' Otherwise it stays unset and the bank account prompt below must
                                ' supply one.
                                Dim gls2 As List(Of Abstracts.General.AccountDisplayObjABS) = lfb.LoadPaymentGLAccounts(myHelper)
                                If gls2 IsNot Nothing Then
                                    Dim exAc As Abstracts.General.AccountDisplayObjABS = gls2.Find(Function(g As Abstracts.General.AccountDisplayObjABS) g.AccountID = CType(bu.Tag, PostingCode).DebitGLAcctID)
                                    If exAc IsNot Nothing Then
                                        PayingEngine.Invoice.InvoiceDetails.PaymentGLAccount = exAc
                                    End If
                                Else
                                    myHelper.SomethingWrong = True
                                    myHelper.Message = "List of Payment GL Accounts could not be loaded."
                                End If
                                If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub

                                ' A cost center missing from the list is quietly left unset on the
                                ' payment, but a list that fails to load stops the refund.
                                Dim CostCenters As List(Of Abstracts.General.CostCenterDisplayObjABS) = lfb.LoadCostCenters(myHelper)
                                If CostCenters IsNot Nothing Then
                                    Dim exCC As Abstracts.General.CostCenterDisplayObjABS = CostCenters.Find(Function(cc As Abstracts.General.CostCenterDisplayObjABS) cc.CostCenterID = lngCCID)
                                    If exCC IsNot Nothing Then
                                        PayingEngine.Invoice.InvoiceDetails.PaymentCCID = lngCCID
                                        PayingEngine.Invoice.InvoiceDetails.PaymentCostCenter = exCC
                                    End If
                                Else
                                    myHelper.SomethingWrong = True
                                    myHelper.Message = "Cost Center list could not be loaded."
                                End If
                                If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub
                                PayingEngine.Invoice.InvoiceDetails.PaymentType = frmRefund.RefundMethod
                                ' With automatic ready-to-pay for homeowner refunds, a
                                ' ready-to-pay action is added for each approval stage present.
                                ' The ready-to-pay approval stage itself is required, and without
                                ' it the refund stops.
                                If PayingEngine.GetProcess().Options.AutoHomeownerRefundRTP Then
                                    Dim primaryApprovalStage As APStageAbs = PayingEngine.GetProcess().Stages.Find(Function(c As APStageAbs) c.Type = Enums.APEnums.WorkFlowTypes.PrimaryApproval)
                                    If primaryApprovalStage IsNot Nothing Then
                                        Dim iatmp = APBusiness.APFactory.CreateInvoiceAction(0, primaryApprovalStage, gUsr.RefID, CStr(gUsr.DisplayFL), Enums.APEnums.WorkFlowActionTypes.ReadytoPay, dtPostingDate)
                                        CType(PayingEngine.Invoice.Actions, List(Of APInvoiceActionABS)).Add(iatmp)
                                    End If
                                    Dim secondaryApprovalStage As APStageAbs = PayingEngine.GetProcess().Stages.Find(Function(c As APStageAbs) c.Type = Enums.APEnums.WorkFlowTypes.SecondaryApproval)
                                    If secondaryApprovalStage IsNot Nothing Then
                                        Dim iatmp = APBusiness.APFactory.CreateInvoiceAction(0, secondaryApprovalStage, gUsr.RefID, CStr(gUsr.DisplayFL), Enums.APEnums.WorkFlowActionTypes.ReadytoPay, dtPostingDate)
                                        CType(PayingEngine.Invoice.Actions, List(Of APInvoiceActionABS)).Add(iatmp)
                                    End If
                                    Dim searchStage3 As APStageAbs = PayingEngine.GetProcess().Stages.Find(Function(c As APStageAbs) c.Type = Enums.APEnums.WorkFlowTypes.TertiaryApproval)
                                    If searchStage3 IsNot Nothing Then
                                        Dim iatmp = APBusiness.APFactory.CreateInvoiceAction(0, searchStage3, gUsr.RefID, CStr(gUsr.DisplayFL), Enums.APEnums.WorkFlowActionTypes.ReadytoPay, dtPostingDate)
                                        CType(PayingEngine.Invoice.Actions, List(Of APInvoiceActionABS)).Add(iatmp)
                                    End If
                                    Dim searchStage4 As APStageAbs = PayingEngine.GetProcess().Stages.Find(Function(c As APStageAbs) c.Type = Enums.APEnums.WorkFlowTypes.ReadytoPayApproral)
                                    If searchStage4 IsNot Nothing Then
                                        Dim iatmp = acf.CreateInvoiceAction(0, searchStage4, Enums.APEnums.WorkFlowActionTypes.AutoReadyToPay, gUsr.RefID, CStr(gUsr.DisplayFL), dtPostingDate)
                                        CType(PayingEngine.Invoice.Actions, List(Of APInvoiceActionABS)).Add(iatmp)
                                    Else
                                        myHelper.SomethingWrong = True
                                        myHelper.Message = "Ready to Pay stage is missing. Cannot continue."
                                    End If
                                End If
                                If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub

                                ' The invoice is flagged as a refund and gets one document built
                                ' from the bucket's posting code, the reason and the bucket total.
                                PayingEngine.Invoice.Refund = True
                                PayingEngine.InvoiceDocuments = New List(Of Document)
                                PayingEngine.InvoiceDocuments.Add(CreateAccountDocument(CType(bu.Tag, PostingCode), "[REFUND] - " & frmRefund.RefundReason, decTrAmt))
                                Dim ManualPayment As Boolean = True
                                Dim mDS As New DataSet
                                Dim rmparam() As OleDbParameter = New ArrayList() From {
                                    BuildParam.BuildParam(OleDbType.Integer, Me.mCurUnitAccount.ClientID, "@ClientID")
                                }.ToArray(GetType(OleDbParameter))
                                ' The payment account prompt is skipped only when a payment GL
                                ' account is already set and has a bank (BankID above zero). In
                                ' every other case the user must pick one.
                                If PayingEngine.Invoice.InvoiceDetails.PaymentGLAccount IsNot Nothing Then
                                    If PayingEngine.Invoice.InvoiceDetails.PaymentGLAccount.BankID <= 0 Then
                                        ManualPayment = False
                                    End If
                                Else
                                    ManualPayment = False
                                End If
                                If Not ManualPayment Then
                                    ' The stored procedure fills table PGL of mDS with the
                                    ' client's payment GL accounts for the selection dialog.
                                    If Not Globals.DT.ExecuteSPFill("LoadPaymentGLAccounts", rmparam, "PGL", mDS, strError) Then
                                        myHelper.SomethingWrong = True
                                        myHelper.Message = "Unable to load Payment GL Accounts for selection."
                                    End If
                                    If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub
                                    Using frmSelPG As New frmSelectPaymentAccount(mDS)
                                        If frmSelPG.ShowDialog = Windows.Forms.DialogResult.OK Then
                                            ' The dialog lists bank GL accounts by AccountID, so the
                                            ' selected ID is compared with AccountID. gls2 is not Nothing
                                            ' here, because the earlier check exits when it is.
                                            PayingEngine.Invoice.InvoiceDetails.PaymentGLAccount = gls2.Find(Function(p As Abstracts.General.AccountDisplayObjABS) p.AccountID = frmSelPG.SelectedPaymentGL)
                                            ' A chosen account with no bank is rejected. A chosen
                                            ' ID not found leaves the account Nothing, which is
                                            ' also an error, and cancelling the dialog is an error
                                            ' too.
                                            If PayingEngine.Invoice.InvoiceDetails.PaymentGLAccount IsNot Nothing AndAlso PayingEngine.Invoice.InvoiceDetails.PaymentGLAccount.BankID <= 0 Then
                                                myHelper.SomethingWrong = True
                                                myHelper.Message = "Selected Payment GL Account is not connected to a Bank."
                                            End If
                                            If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub
                                            If PayingEngine.Invoice.InvoiceDetails.PaymentGLAccount Is Nothing Then
                                                myHelper.SomethingWrong = True
                                                myHelper.Message = "Could not load the details for the Payment GL Account."
                                            End If
                                        Else
                                            myHelper.SomethingWrong = True
                                            myHelper.Message = "Cannot make a Refund without a Payment GL Account."
                                        End If
                                    End Using
                                End If
                                If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub
                                ' Only errors reported through myHelper stop the refund here. An
                                ' exception from SaveInvoice is reported through myHelper.
                                Try
                                    PayingEngine.SaveInvoice(myHelper)
                                Catch saveEx As Exception
                                    myHelper.SomethingWrong = True
                                    myHelper.Message = saveEx.Message
                                End Try
                                If Not CheckHelperAndDisplayError(myHelper) Then Exit Sub
                            End If
                            Dim invPC As PostingCode = Nothing
                            ' The receivable side posts on the inverse of the bucket's posting
                            ' code. If none is found, the refund stops even though this bucket's
                            ' invoice may already be saved.
                            If Not GetInversePostingCode(CType(bu.Tag, PostingCode), invPC, strError) Then MsgBox(strError, MsgBoxStyle.Exclamation, Globals.gBrandName) : Exit Sub
                            tmpAPInvoice.Amount = decTrAmt
                            tmpAPInvoice.ARBasis = Me.mCurUnitAccount.ARBasis
                            tmpAPInvoice.ClientID = Me.mCurUnitAccount.ClientID
                            tmpAPInvoice.Description = "[REFUND] - " & frmRefund.RefundReason
                            tmpAPInvoice.PostingCode = invPC
                            tmpAPInvoice.PostingCodeID = invPC.ID
                            tmpAPInvoice.PostingDate = dtPostingDate
                            tmpAPInvoice.Source = AlmeVo.Enums.TransactionSources.Manual
                            tmpAPInvoice.UnitAccountID = Me.mCurUnitAccount.ID
                            tmpAPInvoice.TAcctID = Me.mCurUnitTransactionAccount.TAcctID
                            tmpAPInvoice.Refund = True
                            tmpAPInvoice.SupportingText = strRefundReason
                            ' Links the transaction to the invoice that was just saved or reused.
                            tmpAPInvoice.RefundInvoiceID = PayingEngine.Invoice.InvoiceID
                            With tmpAPInvoice
                                ' .PostingCode is the same object as invPC, so this sets the
                                ' inverse posting code's own Type to Normal before posting.
                                .PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Normal
                                .PaymentType = PayingEngine.Invoice.InvoiceDetails.PaymentType
                                .CostCenterID = lngCCID
                                .CCID = lngCCID
                                ' Post writes through Globals.DT. On failure the message shows
                                ' strError and the refund ends, leaving this bucket's invoice in
                                ' place.
                                If Not .Post(strError, Globals.DT) Then
                                    MsgBox(strError, MsgBoxStyle.Exclamation, "Refund Transaction Failed")
                                    Exit Sub
                                End If
                            End With
                        Next
                        ' Reached only after every bucket has posted, so the reload and the alerts
                        ' cover all refunds made here.
                        ReloadThisTransactionAccount()
                        If alRequestIDs.Count > 0 Then
                            For Each lngRID As Integer In alRequestIDs
                                ' Sends one Refund response alert for each distinct request ID
                                ' gathered from the refund lines.
                                SendResponseAlert(lngRID, AlmeVo.Enums.AccountingRequestTypes.Refund)
                            Next
                        End If
                    End If
                End If
            End Using
        Catch ex As Exception
            ' The exception is logged as a fault and then rethrown, so the caller still receives
            ' it.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Finally runs on every exit, each early Exit Sub included, so elapsed time is logged
            ' under the same category as Enter.
            methodStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), methodStopwatch.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

End Class
