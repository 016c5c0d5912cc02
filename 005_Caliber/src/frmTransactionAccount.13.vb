' Builds and posts refunds from the transaction account ledger that the form shows for a unit
' account. NewRefund opens the refund dialog and groups the chosen refund lines into buckets by
' posting code. For each bucket it either links to an existing payable invoice or builds a new
' one, routes it through workflow stages and saves it. It then posts a refund AR transaction that
' points at that invoice. CheckHelperAndDisplayError is the gate after each load or save: a False
' result shows the helper's message, and the caller leaves with Exit Sub. Both methods read the
' form's current unit account and transaction account fields, and NewRefund reloads the ledger and
' sends request alerts only after every bucket is done.
Imports Abstracts.AP
Imports APApplicationLayer
Imports APClasses
Imports APEmptyClasses.Functions
Imports APFunctions
Imports APStatic
Imports APStatic.Enums.APEnums
Imports APVBCentralDispersing
Imports Caliber.AP.APHelperMethods
Imports Telmevia.AP.BLL
Imports Caliber.AP.Presenters
Imports Caliber.CreditCardACH.BB
Imports Caliber.CreditCardACH.Presenters
Imports Caliber.Reports.AccountingReports.BB
Imports Caliber.TaskAgent
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports EmailLibrary
Imports AlmeVo
Imports AlmeVo.Enums

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

#Region " Private Variables "

#End Region

#Region " Private Methods "
    ''' <summary>
    ''' Runs the whole refund flow in one pass. Any failed check shows a message and leaves with
    ''' Exit Sub. Buckets handled before that point stay saved and posted, but the ledger reload and
    ''' request alerts at the end are skipped.
    ''' </summary>
    Private Sub NewRefund()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", False)
        Dim sw1 = Stopwatch.StartNew()
        Dim FormRefund As frmRefund = Nothing
        Try
            ' The dialog is built from the current unit account's client, transaction account and
            ' ID, so both form fields must be set before this runs.
            FormRefund = New frmRefund(mCurUnitAccount.ClientID, mCurUnitTransactionAccount.TAcctID, mCurUnitAccount.ID)
            ' These defaults are replaced from the dialog only when it returns OK; otherwise
            ' nothing below runs.
            Dim RefundPostingDate As Date = Today
            Dim SupportingText As String = ""
            ' Holds the AR transaction IDs that need a response alert once every bucket is done,
            ' each ID at most once.
            Dim InvoiceList As New ArrayList

            If FormRefund.ShowDialog = Windows.Forms.DialogResult.OK Then
                'Ok, this is optimized to deal with the hard times of refunds. The current way makes me want to do something drastic.
                'Processing and Posting a refund transaction for each refund line is not only a waste of time, but is way overkill, both
                'on processing time, and coding time, as well as WAY more complicated. What we, rather than a quick-n-dirty way, will be used going
                'forward will be to build out the AP with the lines, bucket the applied payments based on their credit gl account id. Once said bucketing is 
                'complete, for each bucket, we will create an invoice with the aggregate of all refund transactions in that bucket as the line item

                RefundPostingDate = FormRefund.PostingDate
                SupportingText = FormRefund.RefundReason
                ' This one cost center goes to every invoice line, to the payment cost center
                ' lookup and to the posted transaction.
                Dim RefundCostCenterID = FormRefund.CostCenterID

                ' A total of zero or less skips all work; the dialog is still disposed in Finally.
                If FormRefund.RefundAmount > 0 Then
                    Dim ErrorMessage As String = ""

                    '1
                    Dim Buckets As New ArrayList
                    ' Example: lines of 40 and 60 on posting code P and a line of 25 on code Q
                    ' give two buckets. P holds two payments totalling 100 and Q holds one of 25,
                    ' so two invoices and two refund transactions are made.
                    For Each curRefundLine As RefundLine In FormRefund.RefundLines
                        '2
                        Dim RefundAmount As Decimal = xNullFunctions.decNull(curRefundLine.Amount, 0, True, Nothing)
                        '3
                        Dim curARTrans As Common_Objects.ARTransaction = curRefundLine.Tag
                        '4
                        Dim curBucket As Bucket = Nothing
                        ' This runs before the amount test, so a charge with requests is queued
                        ' for an alert even when its refund line is zero. The Contains test keeps
                        ' one entry per ID.
                        If curARTrans.RequestCount > 0 AndAlso InvoiceList.Contains(curARTrans.ID) = False Then InvoiceList.Add(curARTrans.ID)
                        '5
                        For Each ABucket As Bucket In Buckets
                            ' Refund lines are grouped by the posting code's DebitGLAcctID and by
                            ' the posting code itself, so only charges with the same posting code go
                            ' into one bucket and one invoice. The bucket keeps the Tag of that
                            ' posting code, and that code supplies the expense account, the
                            ' fallback description and the inverse code for the whole group.
                            If ABucket.UniqueID = curARTrans.PostingCode.DebitGLAcctID AndAlso CType(ABucket.Tag, PostingCode).ID = curARTrans.PostingCode.ID Then
                                curBucket = ABucket
                                Exit For
                            End If
                        Next
                        '6
                        If curBucket Is Nothing Then
                            ' Every bucket gets the same payment type, the dialog's refund method,
                            ' and that value later picks the payment GL account.
                            curBucket = New Bucket With {
                                .UniqueID = curARTrans.PostingCode.DebitGLAcctID,
                                .Tag = curARTrans.PostingCode,
                                .PaymentTypeID = FormRefund.RefundMethod
                            }
                            Buckets.Add(curBucket)
                        End If
                        '7
                        If RefundAmount > 0 Then
                            ' Zero or negative lines add no payment, but the bucket was already
                            ' created above. A bucket whose lines are all zero still reaches the
                            ' invoice loop with no payments and is skipped there.
                            Dim AppliedPayment As New Common_Objects.AppliedPayment(Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Blanket) With {
                                .Amount = RefundAmount,
                                .ARTransPaymentID = curARTrans.ID,
                                .Tag = curRefundLine.Description
                            }

                            curBucket.List.Add(AppliedPayment)
                        End If
                    Next

                    ' Each bucket is handled end to end, invoice first and AR transaction second,
                    ' before the next bucket starts.
                    For Each Bucket As Bucket In Buckets
                        If Bucket.List.Count = 0 Then Continue For
                        '8
                        Dim APTrans As New Common_Objects.ARTransaction
                        Dim invoiceLineAmount As Decimal = 0.0
                        ' A new invoice entry per bucket keeps one bucket's line items and actions
                        ' out of the next.
                        Dim AP As APInvoiceEntry = New APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password, SharedObjects.Globals.gUsr.DisplayFL)
                        '14
                        AP.LoadInvoice(0)
                        ' LoadInvoice(0) starts a blank invoice, and its line item list is
                        ' replaced by an empty one so only this bucket's lines are added.
                        AP.Invoice.LineItems = New List(Of Abstracts.AP.APInvoiceLineItemAbs)
                        Dim EmptyClass As New CreateEmptyClass
                        ' The helper is made per bucket, so a flag set in one bucket never reaches
                        ' the next; any flag stops the method anyway.
                        Dim ErrorHelper = EmptyClass.GetEmptyErrorHelper
                        Dim APFunctionClass As New APFunctions.LoadFunctionsBusiness(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password, SharedObjects.Globals.gUsr.DisplayFL)
                        ' GL accounts are loaded once per bucket for the client and searched for
                        ' each line below; a load failure flagged on the helper stops the refund
                        ' here.
                        Dim GLAccounts As List(Of Abstracts.General.AccountDisplayObjABS) = APFunctionClass.LoadGLAccounts(mCurUnitAccount.ClientID, ErrorHelper)
                        If Not CheckHelperAndDisplayError(ErrorHelper) Then Exit Sub

                        '9
                        For Each bucketPayment As Common_Objects.AppliedPayment In Bucket.List
                            '10
                            invoiceLineAmount += bucketPayment.Amount
                            '11
                            Dim aLineItem As Abstracts.AP.APInvoiceLineItemAbs = EmptyClass.GetEmptyInvoiceLineItem
                            ' Each applied payment becomes its own invoice line, so bucket P from
                            ' the example gets two lines on one invoice.
                            aLineItem.ObjectState = ObjectStates.Add
                            Dim expenseGLAccount As Abstracts.General.AccountDisplayObjABS = Nothing

                            If GLAccounts IsNot Nothing AndAlso GLAccounts.Count > 0 Then
                                For Each GLAccount In GLAccounts
                                    ' The expense account comes from the posting code's
                                    ' CreditGLAcctID, while the bucket key is its DebitGLAcctID.
                                    ' Every payment in a bucket shares the posting code, so each
                                    ' pass finds the same account.
                                    If GLAccount.AccountID = CType(Bucket.Tag, PostingCode).CreditGLAcctID Then
                                        expenseGLAccount = GLAccount
                                        Exit For
                                    End If
                                Next
                            End If
                            ' No matching account, or no accounts loaded at all, stops the whole
                            ' refund rather than skipping this bucket.
                            If expenseGLAccount Is Nothing Then
                                MsgBox("Unable to load GL Account from Posting Code.",
                                       MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If

                            '12
                            aLineItem.Amount = bucketPayment.Amount
                            aLineItem.CostCenterID = RefundCostCenterID
                            ' The text uses the refund line's description first, then the posting
                            ' code's LineItemDescription, then the PostingCode value. With both of
                            ' the first two empty, it ends in the code. IIf evaluates both
                            ' branches, so Bucket.Tag must be a PostingCode even when the first
                            ' choice wins.
                            aLineItem.ShortDesc = "[REFUND] - Acct #: " & mCurUnitAccount.AccountNumber & "-" & mCurUnitTransactionAccount.TAcctID & " - " &
                                                IIf((bucketPayment.Tag <> ""), bucketPayment.Tag, IIf(CType(Bucket.Tag, PostingCode).LineItemDescription = "", CType(Bucket.Tag, PostingCode).PostingCode, CType(Bucket.Tag, PostingCode).LineItemDescription))
                            aLineItem.ExpenseGLAccount = expenseGLAccount
                            aLineItem.Is1099Item = False
                            aLineItem.PostingDate = RefundPostingDate
                            '13
                            AP.Invoice.LineItems.Add(aLineItem)
                            '14
                            APTrans.AppliedPayments.Add(bucketPayment)
                        Next

                        '15
                        Dim existingInvoiceID = 0
                        Dim existingPayeeID As Integer = 0
                        Dim existingPayeeName As String = ""
                        ' GetPayeeInfo fills the payee ID and name from the unit account ID. The
                        ' ID feeds both the existing-invoice check and the payee lookup for a new
                        ' invoice.
                        GetPayeeInfo(mCurUnitAccount.ID, existingPayeeID, existingPayeeName)
                        ' Three outcomes follow. An invoice with a positive ID is reused, a reuse
                        ' request with no ID is an error, and otherwise a new invoice is built.
                        Dim useExistingInvoice = ShouldWeUseAnExistingInvoice(Bucket, AP.Invoice.LineItems, existingPayeeID, invoiceLineAmount, existingInvoiceID)

                        ' VB's And does not short-circuit, but both sides are plain values, so
                        ' nothing depends on evaluation order.
                        If useExistingInvoice And existingInvoiceID > 0 Then
                            '15
                            AP = New APInvoiceEntry(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.Username, SharedObjects.Globals.gUsr.Password, SharedObjects.Globals.gUsr.DisplayFL)
                            AP.LoadInvoice(existingInvoiceID)
                        ElseIf useExistingInvoice And existingInvoiceID = 0 Then
                            ' A reuse request without an invoice ID is reported through the helper
                            ' and stops the refund.
                            ErrorHelper.SomethingWrong = True
                            ErrorHelper.Message = "Error loading linked Invoice."
                            If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub
                        Else 'New Invoice
                            '15
                            AP.Invoice.InvoiceDetails.Amount = invoiceLineAmount
                            Dim APTransactionTrackingID As Integer = 0
                            ' The basis starts as Cash before GetAccountingInfo receives it. The
                            ' Posted action below is added only when the basis is Cash afterwards.
                            Dim APBasis = AccountingBasis.Cash
                            GetAccountingInfo(mCurUnitAccount.ClientID, APTransactionTrackingID, APBasis)
                            AP.Invoice.APBasis = APBasis
                            AP.Invoice.ClientID = mCurUnitAccount.ClientID
                            AP.Invoice.InvoiceDetails.CombineWithOtherPayments = True
                            AP.Invoice.InvoiceDates.DueDate = RefundPostingDate
                            AP.Invoice.InvoiceDates.InvoiceDate = RefundPostingDate
                            AP.Invoice.InvoiceDetails.InvoiceNumber = "Refund"
                            ' LoadProcess must succeed before GetProcess is read for stages and
                            ' options below.
                            AP.LoadProcess(AP.Invoice.ClientID, ErrorHelper)
                            If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub

                            ' Actions are added in stage order: Received, Verified, Posted on cash
                            ' basis, then the ready stages. A stage missing from the process is
                            ' skipped without error, except Ready to Pay when the auto refund
                            ' option is on.
                            AP.Invoice.Actions = EmptyClass.CreateInvoiceActionList
                            'InvoiceAction Received
                            Dim curStage As Abstracts.AP.APStageAbs = AP.GetProcess.Stages.Find(Function(c) c.Type = WorkFlowTypes.Received)
                            If curStage IsNot Nothing Then
                                Dim AddedAction = EmptyClass.CreateInvoiceAction(0, curStage, APStatic.Enums.APEnums.WorkFlowActionTypes.Receive, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL, RefundPostingDate)
                                AP.Invoice.Actions.Add(AddedAction)
                            End If

                            Dim curStageVerify As Abstracts.AP.APStageAbs = AP.GetProcess.Stages.Find(Function(c) c.Type = WorkFlowTypes.Verified)
                            If curStageVerify IsNot Nothing Then
                                Dim AddedAction = EmptyClass.CreateInvoiceAction(0, curStageVerify, APStatic.Enums.APEnums.WorkFlowActionTypes.Verify, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL, RefundPostingDate)
                                AP.Invoice.Actions.Add(AddedAction)
                            End If
                            'InvoiceAction Posted if Cash Basis 
                            If APBasis = AccountingBasis.Cash Then
                                Dim curStagePosted As Abstracts.AP.APStageAbs = AP.GetProcess.Stages.Find(Function(c) c.Type = WorkFlowTypes.Posted)
                                If curStagePosted IsNot Nothing Then
                                    Dim AddedAction = EmptyClass.CreateInvoiceAction(0, curStagePosted, APStatic.Enums.APEnums.WorkFlowActionTypes.Post, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL, RefundPostingDate)
                                    AP.Invoice.Actions.Add(AddedAction)
                                End If
                            End If
                            '16
                            AP.LoadPayees(ErrorHelper, False)
                            If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub
                            ' The payee is matched on existingPayeeID and, when found, gets
                            ' PayeeType Title. No match flags the helper and stops the refund.
                            Dim selPayee As Abstracts.AP.APPayeeAbs = AP.Payees.Find(Function(c) c.PayeeID = existingPayeeID)

                            If selPayee IsNot Nothing Then
                                AP.Invoice.InvoiceDetails.Payee = selPayee
                                AP.Invoice.InvoiceDetails.PayeeID = selPayee.PayeeID
                                AP.Invoice.InvoiceDetails.PayeeType = ObjectTypes.Title
                            Else
                                ErrorHelper.SomethingWrong = True
                                ErrorHelper.Message = "Payee could not be loaded."

                            End If
                            If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub
                            '17
                            Dim PaymentGLAccounts As List(Of Abstracts.General.AccountDisplayObjABS) = APFunctionClass.LoadPaymentGLAccounts(ErrorHelper)
                            If PaymentGLAccounts IsNot Nothing Then
                                ' The payment GL account is matched on the bucket's payment type.
                                ' No match leaves it unset, which the bank check below treats as
                                ' invalid.
                                Dim selPayGL As Abstracts.General.AccountDisplayObjABS = PaymentGLAccounts.Find(Function(c) c.PaymentTypeID = Bucket.PaymentTypeID)

                                If selPayGL IsNot Nothing Then
                                    AP.Invoice.InvoiceDetails.PaymentGLAccount = selPayGL
                                End If
                            Else
                                ErrorHelper.SomethingWrong = True
                                ErrorHelper.Message = "List of Payment GL Accounts could not be loaded."
                            End If
                            If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub

                            Dim CCList = APFunctionClass.LoadCostCenters(ErrorHelper)
                            If CCList IsNot Nothing Then
                                ' The cost center is matched on its CostCenterID against the
                                ' form's CostCenterID. No match leaves the payment cost center unset
                                ' without any error.
                                Dim selPayCC As Abstracts.General.CostCenterDisplayObjABS = CCList.Find(Function(c) c.CostCenterID = RefundCostCenterID)
                                If selPayCC IsNot Nothing Then
                                    AP.Invoice.InvoiceDetails.PaymentCCID = RefundCostCenterID
                                    AP.Invoice.InvoiceDetails.PaymentCostCenter = selPayCC
                                End If
                            Else
                                ErrorHelper.SomethingWrong = True
                                ErrorHelper.Message = "Cost Center list could not be loaded."
                            End If
                            If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub

                            AP.Invoice.InvoiceDetails.PaymentType = FormRefund.RefundMethod

                            ' With this process option on, Ready to Schedule, Ready to Order and
                            ' Ready to Approve actions are added when those stages exist, and
                            ' Ready to Pay is required. The factory call here takes the action
                            ' type fifth, while EmptyClass.CreateInvoiceAction takes it third.
                            If AP.GetProcess.Options.AutoHomeownerRefundRTP = True Then
                                'ReadyToScheduleAdded Action
                                Dim curStageRTS As Abstracts.AP.APStageAbs = AP.GetProcess.Stages.Find(Function(c) c.Type = WorkFlowTypes.ReadyToSchedule)
                                If curStageRTS IsNot Nothing Then
                                    Dim AddedAction = APBusiness.APFactory.CreateInvoiceAction(0, curStageRTS, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL, APStatic.Enums.APEnums.WorkFlowActionTypes.RTP, RefundPostingDate)
                                    AP.Invoice.Actions.Add(AddedAction)
                                End If
                                Dim curStageRTO As Abstracts.AP.APStageAbs = AP.GetProcess.Stages.Find(Function(c) c.Type = WorkFlowTypes.ReadyToOrder)
                                If curStageRTO IsNot Nothing Then
                                    Dim AddedAction = APBusiness.APFactory.CreateInvoiceAction(0, curStageRTO, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL, APStatic.Enums.APEnums.WorkFlowActionTypes.RTP, RefundPostingDate)
                                    AP.Invoice.Actions.Add(AddedAction)
                                End If
                                Dim curStageRTA As Abstracts.AP.APStageAbs = AP.GetProcess.Stages.Find(Function(c) c.Type = WorkFlowTypes.ReadyToApprove)
                                If curStageRTA IsNot Nothing Then
                                    Dim AddedAction = APBusiness.APFactory.CreateInvoiceAction(0, curStageRTA, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL, APStatic.Enums.APEnums.WorkFlowActionTypes.RTP, RefundPostingDate)
                                    AP.Invoice.Actions.Add(AddedAction)
                                End If

                                Dim curStageRTP As Abstracts.AP.APStageAbs = AP.GetProcess.Stages.Find(Function(c) c.Type = WorkFlowTypes.ReadyToPay)
                                If curStageRTP IsNot Nothing Then
                                    ' The Ready to Pay stage uses the queue-based automatic action
                                    ' type rather than RTP.
                                    Dim AddedAction = EmptyClass.CreateInvoiceAction(0, curStageRTP, APStatic.Enums.APEnums.WorkFlowActionTypes.ReadyToPayAutomaticViaQueue, SharedObjects.Globals.gUsr.RefID, SharedObjects.Globals.gUsr.DisplayFL, RefundPostingDate)
                                    AP.Invoice.Actions.Add(AddedAction)
                                Else
                                    ErrorHelper.SomethingWrong = True
                                    ErrorHelper.Message = "Ready to Pay stage is missing. Cannot continue."
                                End If
                            End If
                            ' This check catches a missing Ready to Pay stage; when the option is
                            ' off it passes.
                            If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub

                            AP.Invoice.Refund = True
                            AP.InvoiceDocuments = New List(Of Document)
                            '2
                            AP.InvoiceDocuments.Add(CreateAccountDocument(CType(Bucket.Tag, PostingCode), "[REFUND] - " & FormRefund.RefundReason, invoiceLineAmount))

                            ' A payment GL account counts as valid only when it is set and its
                            ' BankID is above zero; otherwise the user must choose one before the
                            ' save.
                            Dim paymentGLIsValid As Boolean = True

                            Dim RetDS As New DataSet
                            ' The parameters are built whether or not the fallback list is needed;
                            ' only the stored procedure call below uses them.
                            Dim RetParams As OleDb.OleDbParameter() = New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurUnitAccount.ClientID, "@ClientID", ParameterDirection.Input, 0)}.ToArray(GetType(OleDb.OleDbParameter))
                            If AP.Invoice.InvoiceDetails.PaymentGLAccount IsNot Nothing Then

                                If AP.Invoice.InvoiceDetails.PaymentGLAccount.BankID <= 0 Then paymentGLIsValid = False
                            Else
                                paymentGLIsValid = False
                            End If
                            If paymentGLIsValid = False Then
                                ' Fills a table named PGL in RetDS for the selection dialog. A
                                ' failed fill flags the helper, and the next check stops the
                                ' refund.
                                If DT.ExecuteSPFill("LoadPaymentGLAccounts", RetParams, "PGL", RetDS, ErrorMessage) = False Then
                                    ErrorHelper.SomethingWrong = True
                                    ErrorHelper.Message = "Unable to load Payment GL Accounts for selection."

                                End If
                                If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub

                                Using FormSelectPaymentAccount As New frmSelectPaymentAccount(RetDS)
                                    If FormSelectPaymentAccount.ShowDialog = DialogResult.OK Then
                                        ' The chosen ID is resolved against the PaymentGLAccounts
                                        ' list loaded earlier. An ID missing from that list gives
                                        ' the detail error, and a chosen account with no bank is
                                        ' rejected too.
                                        AP.Invoice.InvoiceDetails.PaymentGLAccount = PaymentGLAccounts.Find(Function(a) a.AccountID = FormSelectPaymentAccount.SelectedPaymentGL)
                                        If AP.Invoice.InvoiceDetails.PaymentGLAccount Is Nothing Then
                                            ErrorHelper.SomethingWrong = True
                                            ErrorHelper.Message = "Could not load the details for the Payment GL Account."
                                        ElseIf AP.Invoice.InvoiceDetails.PaymentGLAccount.BankID <= 0 Then
                                            ErrorHelper.SomethingWrong = True
                                            ErrorHelper.Message = "Selected Payment GL Account is not connected to a Bank."

                                        End If
                                        If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub
                                    Else
                                        ' Cancelling the selection dialog is an error, and the
                                        ' check after the Using block stops the refund.
                                        ErrorHelper.SomethingWrong = True
                                        ErrorHelper.Message = "Cannot make a Refund without a Payment GL Account."

                                    End If
                                End Using
                            End If
                            If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub
                            Try
                                ' The process is attached just before saving. An exception from
                                ' the save becomes a helper message, so the same check handles it.
                                AP.Invoice.Process = AP.GetProcess
                                AP.SaveInvoice(ErrorHelper)
                            Catch ex As Exception
                                ErrorHelper.SomethingWrong = True
                                ErrorHelper.Message = ex.Message
                            End Try

                            If CheckHelperAndDisplayError(ErrorHelper) = False Then Exit Sub
                        End If

                        Dim InverseCode As PostingCode = Nothing
                        ' The refund transaction posts with the inverse of the bucket's posting
                        ' code. If that code cannot be found, the method shows the message and
                        ' stops after this bucket's invoice step has already run.
                        If GetInversePostingCode(CType(Bucket.Tag, PostingCode), InverseCode, ErrorMessage) = False Then
                            MsgBox(ErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        APTrans.Amount = invoiceLineAmount 'Refunds only occur on Debit Accounts
                        APTrans.ARBasis = mCurUnitAccount.ARBasis
                        APTrans.ClientID = mCurUnitAccount.ClientID
                        APTrans.Description = "[REFUND] - " & FormRefund.RefundReason
                        APTrans.PostingCode = InverseCode
                        APTrans.PostingCodeID = InverseCode.ID
                        APTrans.PostingDate = RefundPostingDate
                        APTrans.Source = TransactionSources.Automatic
                        APTrans.UnitAccountID = mCurUnitAccount.ID
                        APTrans.TAcctID = mCurUnitTransactionAccount.TAcctID
                        APTrans.Refund = True
                        APTrans.SupportingText = SupportingText
                        ' Takes whatever InvoiceID the entry holds after the load or save above,
                        ' so the invoice step must come before the transaction.
                        APTrans.RefundInvoiceID = AP.Invoice.InvoiceID

                        With APTrans
                            ' This sets Type on the InverseCode object itself, which is also the
                            ' transaction's PostingCode.
                            .PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.Miscellaneous
                            ' For a new invoice this is the dialog's refund method; for a reused
                            ' invoice it is the value that invoice holds.
                            .PaymentType = AP.Invoice.InvoiceDetails.PaymentType
                            .CostCenterID = RefundCostCenterID
                            .CCID = RefundCostCenterID

                            ' ErrorMessage is shared with the inverse-code lookup and across
                            ' buckets. A posting failure exits with earlier buckets already
                            ' posted.
                            If Not .Post(ErrorMessage, DT) Then
                                MsgBox(ErrorMessage, MsgBoxStyle.Exclamation, "Refund Transaction Failed")
                                Exit Sub
                            End If
                        End With

                    Next

                    ' The ledger reloads only after every bucket is posted, so it shows all the
                    ' new refund transactions at once.
                    ReloadThisTransactionAccount()

                    If InvoiceList.Count > 0 Then
                        For Each TransId As Integer In InvoiceList
                            ' Each queued charge ID gets an alert with the refund request type;
                            ' this loop runs only when no bucket exited early.
                            SendResponseAlert(TransId, AccountingRequestTypes.Refund)
                        Next
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            ' The fault is logged, then Throw rethrows the same exception with its stack trace.
            Throw

        Finally
            ' Finally runs on Exit Sub too, so every early exit above still disposes the dialog.
            If FormRefund IsNot Nothing Then FormRefund.Dispose()
            sw1.Stop()

            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw1.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when the helper reports no problem. Otherwise it shows the helper's message in
    ''' a box titled with gBrandName and returns False, which callers answer with Exit Sub.
    ''' </summary>
    Private Function CheckHelperAndDisplayError(ByVal helper As Abstracts.General.ErrorHelperABS) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", New Object() {helper}, False)

        Dim sw1 = Stopwatch.StartNew()
        Try
            ' The inner Try turns any exception while reading the helper, such as a Nothing
            ' helper, into False with no message. The outer Catch is reached only by failures
            ' outside it.
            Try
                If helper.SomethingWrong = True Then
                    MsgBox(helper.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw

        Finally
            sw1.Stop()

            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw1.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Function

#End Region

#Region " Event Handlers "

#End Region

#Region "Interface Methods and Properties"

#End Region

End Class
