' Builds an owner refund from the refund dialog. The chosen refund lines are grouped by posting
' code, and each group becomes a payable invoice plus a receivable transaction that reverses the
' refunded charges. OldRefund drives the whole path. It calls the form's helpers for payee and
' accounting data, the inverse posting code and the account document, and it reads the shared
' mCurUnitAccount and mCurUnitTransactionAccount fields, which must be set before it runs. A
' matching existing invoice can be reused instead of saving a new one, and after all groups post
' the ledger is reloaded and any accounting requests behind the refunded charges are answered.
#Region " Imports "

Imports System.Windows.Forms
Imports System.IO.Directory
Imports System.Net.Mail
Imports Common_Objects
Imports CaliberData
Imports DevExpress.XtraBars
Imports Caliber.Common
Imports Telmevia.AP.BLL
Imports AlmeVo
Imports APClasses
Imports System.Reflection

#End Region

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Class Level Declarations "

#End Region

#Region " Refunds"

    ''' <summary>
    ''' Everything runs inside one Try, so every exit still disposes the dialog and logs the elapsed
    ''' time in Finally. That includes the early Return on cancel and the Exit Sub calls partway
    ''' through the bucket loop. An Exit Sub inside the loop leaves earlier buckets already saved
    ''' and posted, but skips the ledger reload and the response alerts.
    ''' </summary>
    Private Sub OldRefund()

        ' This is the old code to create a refund invoice.  I am leaving it here in case they decide they want it this
        ' way in the future.

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        ' Declared outside the Try so Finally can dispose it; it stays Nothing if the constructor
        ' throws, which is why Finally checks it first.
        Dim MyRefund As frmRefund = Nothing

        Try

            MyRefund = New frmRefund(mCurUnitAccount.ClientID, mCurUnitTransactionAccount.TAcctID, mCurUnitAccount.ID)
            Dim PostingDate As Date = Today
            Dim RefundReason As String = ""
            ' Collects distinct IDs of refunded charges that carry accounting requests, so each
            ' request gets one response alert at the end even when several refund lines point to
            ' the same charge.
            Dim RequestTransactionsArray As New ArrayList

            ' Make sure we didn't cancel out of the refund.
            If Not MyRefund.ShowDialog() = DialogResult.OK Then Return

            PostingDate = MyRefund.PostingDate
            RefundReason = MyRefund.RefundReason

            ' Gather the cost center.
            Dim CostCenterID As Integer = MyRefund.CostCenterID

            ' Make sure we actually want a refund.
            If MyRefund.RefundAmount <= 0 Then Exit Sub

            Dim ErrMsg As String = ""

            Dim BucketArray As New ArrayList
            ' Walk through the refund lines and place the amounts into "buckets" of AP account ID.
            For Each RefundLine As RefundLine In MyRefund.RefundLines

                Dim RefundLineAmount As Decimal = xNullFunctions.decNull(RefundLine.Amount)
                ' Each refund line's Tag holds the receivable charge it refunds, and that charge's
                ' posting code decides which bucket the line joins.
                Dim ParentTransaction As Common_Objects.ARTransaction = RefundLine.Tag

                Dim NewBucket As Bucket = Nothing

                ' Only charges with at least one accounting request are remembered, and each ID
                ' only once.
                If ParentTransaction.RequestCount > 0 AndAlso Not (RequestTransactionsArray.Contains(ParentTransaction.ID)) Then RequestTransactionsArray.Add(ParentTransaction.ID)

                ' Do we already have a bucket for this AP account ID?
                For Each Bucket As Bucket In BucketArray
                    ' Buckets are keyed on the debit GL account and the posting code, and each
                    ' bucket becomes one payable invoice and one reversing receivable entry.
                    If Bucket.UniqueID = ParentTransaction.PostingCode.DebitGLAcctID AndAlso CType(Bucket.Tag, PostingCode).ID = ParentTransaction.PostingCode.ID Then
                        NewBucket = Bucket
                        Exit For
                    End If
                Next
                ' A bucket is created even for a line whose amount is not above zero, which is why
                ' buckets with empty lists are skipped below.
                If NewBucket Is Nothing Then
                    ' We need to create a new bucket.
                    NewBucket = New Bucket
                    NewBucket.UniqueID = ParentTransaction.PostingCode.DebitGLAcctID
                    ' The bucket's posting code supplies the credit account, description and
                    ' inverse code for all its lines.
                    NewBucket.Tag = ParentTransaction.PostingCode

                    BucketArray.Add(NewBucket)

                End If
                ' Do we need to create a new AR transaction payment line item?
                If RefundLineAmount > 0 Then

                    ' Each positive line becomes an applied payment against its parent charge. The
                    ' line's own description rides in Tag and later takes priority in the invoice
                    ' line text.
                    Dim ARTransPayment As New Common_Objects.AppliedPayment(Common_Objects.AppliedPayment.AppliedPaymentApplicationTypes.Posting)
                    ARTransPayment.Amount = RefundLineAmount
                    ARTransPayment.ARTransPaymentID = ParentTransaction.ID
                    ARTransPayment.Tag = RefundLine.Description

                    NewBucket.List.Add(ARTransPayment)

                End If

            Next
            ' For each bucket, invoice lines are built, an invoice is picked or created, and the
            ' reversing receivable transaction is posted. A failure at the save, inverse-code or
            ' post step ends the whole method.
            For Each bucket As Bucket In BucketArray
                If bucket.List.Count = 0 Then Continue For
                ' Combine all of the same AP transaction payments into one.
                Dim NewARTrans As New Common_Objects.ARTransaction
                ' Sum of the bucket's payments. It becomes the invoice amount, the amount used to
                ' search for an existing invoice and the receivable transaction amount; for
                ' example, lines of 40.00 and 15.50 under one posting code give 55.50.
                Dim NewBucketAmount As Decimal = 0

                Dim BlankInvoice As New Invoice(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

                For Each ARTransPaymnet As Common_Objects.AppliedPayment In bucket.List

                    NewBucketAmount += ARTransPaymnet.Amount

                    ' The description falls back in order: the refund line's text, then the
                    ' posting code's LineItemDescription, then the posting code itself when that
                    ' is empty. Each line expenses the posting code's credit account.
                    BlankInvoice.LineItems.Add(New InvoiceLineItem(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID) With {
                            .Amount = ARTransPaymnet.Amount,
                            .AmountApplied = ARTransPaymnet.Amount,
                            .CostCenterID = CostCenterID,
                            .Description = "[REFUND] - Acct #: " & mCurUnitAccount.AccountNumber & "-" & mCurUnitTransactionAccount.TAcctID & " - " & IIf(ARTransPaymnet.Tag <> "", ARTransPaymnet.Tag, IIf(CType(bucket.Tag, PostingCode).LineItemDescription = "", CType(bucket.Tag, PostingCode).PostingCode, CType(bucket.Tag, PostingCode).LineItemDescription)),
                            .ExpenseGLAccountID = CType(bucket.Tag, PostingCode).CreditGLAcctID,
                            .Is1099Item = False,
                            .PostingDate = PostingDate
                        })

                    ' The same payment objects are attached to the receivable transaction, so
                    ' invoice lines and applied payments correspond one to one.
                    NewARTrans.AppliedPayments.Add(ARTransPaymnet)

                Next

                Dim PayeeID As Integer = 0
                Dim PayeeName As String = ""

                ' PayeeID and PayeeName are filled by reference; the ID drives both the
                ' existing-invoice search and the new invoice's payee.
                GetPayeeInfo(mCurUnitAccount.ID, PayeeID, PayeeName)

                ' See if an invoice already exists for this unit account and posting code and just add it to the existing invoice.
                Dim WantToLink As Boolean = False
                ' Any exception in the search is swallowed. WantToLink is only set after the user
                ' picks an invoice, so a failed lookup falls back to creating a new invoice.
                Try
                    Dim FindChargeInvoiceParams As ArrayList = New ArrayList
                    FindChargeInvoiceParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, PayeeID, "@PayeeID", ParameterDirection.Input))
                    FindChargeInvoiceParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, NewBucketAmount, "@Amount", ParameterDirection.Input))
                    FindChargeInvoiceParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurUnitAccount.ID, "@UnitAccountID", ParameterDirection.Input))
                    Dim InvDS As New DataSet
                    ' FindExistingInvoice is queried by payee, bucket total and unit account. The
                    ' matching below treats each returned row as one invoice line, with InvoiceID,
                    ' PaymentGLAccountID, ExpenseGLAccountID and LineItemAmount columns.
                    If Globals.DT.ExecuteSPFill("[FindExistingInvoice]", CType(FindChargeInvoiceParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "INV", InvDS, ErrMsg) Then
                        ' There is a record.
                        If InvDS.Tables("INV").Rows.Count > 0 Then
                            ' We need to determine which invoice to link up to.
                            Dim ExistingInvoiceIDs As New ArrayList
                            Dim TempInvoiceID As Integer = 0
                            ' Only invoices paid from the bucket's debit GL account are
                            ' candidates.
                            For Each row As DataRow In InvDS.Tables("Inv").Select("PaymentGLAccountID = " & xNullFunctions.iNull(CType(bucket.Tag, PostingCode).DebitGLAcctID))
                                ' TempInvoiceID skips further rows of the invoice just examined,
                                ' so an invoice is checked once per run of consecutive rows
                                ' carrying its ID.
                                If TempInvoiceID <> xNullFunctions.iNull(row("InvoiceID")) Then
                                    TempInvoiceID = xNullFunctions.iNull(row("InvoiceID"))
                                    Dim IsMatch As Boolean = True
                                    ' Do the line items match?
                                    If InvDS.Tables("Inv").Select("InvoiceID = " & xNullFunctions.iNull(row("InvoiceID"), 1)).Count = BlankInvoice.LineItems.Count Then
                                        For Each Row2 As InvoiceLineItem In BlankInvoice.LineItems
                                            ' The amount is formatted with the invariant culture
                                            ' so the filter expression uses a period as the
                                            ' decimal separator whatever the user's locale.
                                            If InvDS.Tables("INV").Select("InvoiceID = " & xNullFunctions.iNull(row("InvoiceID"), 1) & " AND ExpenseGLAccountID = " & xNullFunctions.iNull(Row2.ExpenseGLAccountID, 1) & " AND LineItemAmount = " & Convert.ToString(xNullFunctions.decNull(Row2.Amount, 1), System.Globalization.CultureInfo.InvariantCulture)).Length <= 0 Then
                                                IsMatch = False
                                                Exit For
                                            End If
                                        Next
                                    Else
                                        IsMatch = False
                                    End If
                                    If IsMatch Then ExistingInvoiceIDs.Add(xNullFunctions.iNull(row("InvoiceID")))
                                End If
                            Next
                            If ExistingInvoiceIDs.Count > 0 Then
                                If MsgBox("There " & IIf(ExistingInvoiceIDs.Count = 1, " is an existing invoice for this owner.  Would you like to link the refund to that invoice?", " are existing invoices for this owner.  Would you like to link this refund to an existing invoice?"), MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Existing Invoice") = MsgBoxResult.Yes Then
                                    ' With one candidate, the link is made on Yes. With several,
                                    ' the user picks one in frmSelectFromDatagrid; cancelling
                                    ' there leaves WantToLink False, so a new invoice is created.
                                    If ExistingInvoiceIDs.Count = 1 Then
                                        BlankInvoice.InvoiceID = CInt(ExistingInvoiceIDs(0))
                                        WantToLink = True
                                    Else
                                        Dim linkToInvForm As New frmSelectFromDatagrid(ExistingInvoiceIDs, InvDS, True)
                                        If linkToInvForm.ShowDialog() = DialogResult.OK Then
                                            BlankInvoice.InvoiceID = linkToInvForm.SelectedInvoiceID
                                            WantToLink = True
                                        End If
                                        linkToInvForm.Dispose()
                                    End If
                                End If
                            End If
                        End If

                    End If
                Catch ex As Exception
                End Try

                ' When linking, the existing invoice is not saved again; BlankInvoice only
                ' supplies its InvoiceID to the receivable transaction below.
                If WantToLink = False Then

                    ' No matching invoice.  Create a new invoice.
                    BlankInvoice.Amount = NewBucketAmount
                    ' The client's AP account and accounting basis are filled by reference. On a
                    ' cash basis the invoice is marked AP-posted and also gets the APPosted
                    ' workflow action.
                    GetAccountingInfo(mCurUnitAccount.ClientID, BlankInvoice.APAccountID, BlankInvoice.APBasis)
                    BlankInvoice.APPosted = IIf(BlankInvoice.APBasis = AlmeVo.Enums.AccountingBasis.Cash, True, False)
                    BlankInvoice.ClientID = mCurUnitAccount.ClientID
                    BlankInvoice.CombinePayments = True
                    BlankInvoice.DueDate = PostingDate
                    BlankInvoice.InvoiceDate = PostingDate
                    BlankInvoice.InvoiceNumber = "Refund"
                    BlankInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Created)
                    BlankInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Updated)
                    BlankInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.Prepared)
                    If BlankInvoice.APBasis = AlmeVo.Enums.AccountingBasis.Cash Then BlankInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APPosted)
                    BlankInvoice.PayeeID = PayeeID
                    BlankInvoice.PayeeName = PayeeName
                    BlankInvoice.PayeeType = AlmeVo.Enums.ObjectTypes.Owner
                    BlankInvoice.PaymentGLAccountID1 = CType(bucket.Tag, PostingCode).DebitGLAcctID
                    BlankInvoice.PaymentCCID = CostCenterID
                    BlankInvoice.PaymentTypeID = MyRefund.RefundMethod
                    BlankInvoice.PostingDate = PostingDate
                    BlankInvoice.Received = True
                    BlankInvoice.ReceivedDate = Today
                    BlankInvoice.Validated = True
                    BlankInvoice.ValidatedDate = Today
                    ' The client's payment workflow definition is loaded first so its flags are
                    ' current. When refunds go straight to ready-to-pay, only the approval steps
                    ' the definition enables are stamped, followed by ReadyToPay.
                    gCore.CurrentClientFull.LoadPaymentWorkflowDefinition()
                    If gCore.CurrentClientFull.PaymentWorkflowDef.RefundsToReadyToPay Then
                        If gCore.CurrentClientFull.PaymentWorkflowDef.APApproved Then
                            BlankInvoice.APApproved = True
                            BlankInvoice.APApprovedDate = Today
                            BlankInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.APApproved)
                        End If
                        If gCore.CurrentClientFull.PaymentWorkflowDef.MgrApproved Then
                            BlankInvoice.MgrApproved = True
                            BlankInvoice.MgrApprovedDate = Today
                            BlankInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.MgrApproved)
                        End If
                        If gCore.CurrentClientFull.PaymentWorkflowDef.BoardApproved Then
                            BlankInvoice.BoardApproved = True
                            BlankInvoice.BoardApprovedDate = Today
                            BlankInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.BoardApproved)
                        End If
                        BlankInvoice.ReadyToPay = True
                        BlankInvoice.ReadyToPayDate = Today
                        BlankInvoice.NewWorkFlowActions.Add(AlmeVo.Enums.WorkFlowActionTypes.ReadyToPay)
                    End If

                    BlankInvoice.Refund = True
                    ' The attached document carries the bucket's posting code, the refund reason
                    ' and the bucket total.
                    BlankInvoice.Documents.Add(CreateAccountDocument(CType(bucket.Tag, PostingCode), "[REFUND] - " & MyRefund.RefundReason, NewBucketAmount))

                    ' Only set the continue posting if we have all of the necessary accounts set and a financing account, otherwise we will stop in the set account dialog
                    Dim ContinuePosting As Boolean = True
                    Dim PayingGLDS As New DataSet
                    Dim PayingGLParams As OleDb.OleDbParameter() =
                    CType((New ArrayList From {
                           BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurUnitAccount.ClientID, "@ClientID", ParameterDirection.Input)
                           }).ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
                    Dim RowC As Integer = 0
                    Dim ClientGLrows As DataRow()
                    ' An unset payment account forces the account dialog even if the lookup below
                    ' fails.
                    If BlankInvoice.PaymentGLAccountID1 <= 0 Then
                        ContinuePosting = False
                    End If
                    ' When the lookup succeeds, the result depends only on rows for this payment
                    ' account. ContinuePosting ends True only if the last such row has a BankID
                    ' above zero, and False if there are no such rows; for example, rows with
                    ' BankID 0 then 7 give True, while 7 then 0 give False.
                    If Globals.DT.ExecuteSPFill("LoadPaymentGLAccounts", PayingGLParams, "PGL", PayingGLDS, ErrMsg) Then
                        ContinuePosting = False
                        ClientGLrows = PayingGLDS.Tables("PGL").Select("AccountID = " & xNullFunctions.iNull(BlankInvoice.PaymentGLAccountID1, 1))
                        Do While RowC < ClientGLrows.Length
                            If xNullFunctions.iNull(ClientGLrows(RowC)("BankID")) <= 0 Then
                                ContinuePosting = False
                            Else
                                ContinuePosting = True
                            End If
                            RowC = RowC + 1
                        Loop
                    End If

                    ' The user picks a payment account from the same lookup data. Cancelling keeps
                    ' the current account, and the invoice is saved with it anyway.
                    If ContinuePosting = False Then
                        Dim MyForm As New frmSelectPaymentAccount(PayingGLDS)
                        If MyForm.ShowDialog = DialogResult.OK Then
                            BlankInvoice.PaymentGLAccountID1 = MyForm.SelectedPaymentGL
                        End If
                        MyForm.Dispose()
                    End If

                    BlankInvoice.Save(ErrMsg)
                    ' A save that yields no InvoiceID stops the whole refund without a message,
                    ' leaving any earlier buckets already posted.
                    If BlankInvoice.InvoiceID <= 0 Then Exit Sub

                End If

                Dim CurRefundPostingCode As PostingCode = Nothing
                ' The inverse of the bucket's posting code is looked up for the receivable entry.
                ' If none is found, the refund stops here even though this bucket's invoice may
                ' already be saved.
                If Not GetInversePostingCode(CType(bucket.Tag, PostingCode), CurRefundPostingCode, ErrMsg) Then
                    MsgBox(ErrMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If

                NewARTrans.Amount = NewBucketAmount
                NewARTrans.ARBasis = mCurUnitAccount.ARBasis
                NewARTrans.ClientID = mCurUnitAccount.ClientID
                NewARTrans.Description = "[REFUND] - " & MyRefund.RefundReason
                NewARTrans.PostingCode = CurRefundPostingCode
                NewARTrans.PostingCodeID = CurRefundPostingCode.ID
                NewARTrans.PostingDate = PostingDate
                NewARTrans.Source = AlmeVo.Enums.TransactionSources.Internal
                NewARTrans.UnitAccountID = mCurUnitAccount.ID
                NewARTrans.TAcctID = mCurUnitTransactionAccount.TAcctID
                NewARTrans.Refund = True
                NewARTrans.SupportingText = RefundReason
                ' Ties the receivable entry to the new or linked invoice.
                NewARTrans.RefundInvoiceID = BlankInvoice.InvoiceID
                With NewARTrans
                    ' Sets the type on the inverse posting code object itself, since PostingCode
                    ' refers to CurRefundPostingCode.
                    .PostingCode.Type = AlmeVo.Enums.PostingCodeTypes.CreditRevenue
                    .PaymentType = BlankInvoice.PaymentTypeID
                    .CostCenterID = CostCenterID
                    .CCID = CostCenterID
                    ' On failure the error is shown and the method ends, so later buckets are
                    ' neither invoiced nor posted.
                    If Not .Post(ErrMsg, Globals.DT) Then
                        MsgBox(ErrMsg, MsgBoxStyle.Exclamation, "Refund Transaction Failed")
                        Exit Sub
                    End If
                End With
            Next

            ' Reload this unit account.
            ReloadThisTransactionAccount()

            ' Send a response if there is one.
            If RequestTransactionsArray.Count > 0 Then
                ' Each remembered charge with a request gets one Refund response, sent only after
                ' every bucket has posted.
                For Each AcctRequestID As Integer In RequestTransactionsArray
                    SendResponseAlert(AcctRequestID, AlmeVo.Enums.AccountingRequestTypes.Refund)
                Next
            End If


        Catch ex As Exception
            ' The fault is logged and rethrown, so the caller still sees the exception; Finally
            ' then disposes the dialog and logs the timing.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)

            Throw
        Finally
            If MyRefund IsNot Nothing Then MyRefund.Dispose()
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub
#End Region

End Class
