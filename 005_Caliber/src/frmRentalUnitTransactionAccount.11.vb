' Runs a refund for the current unit transaction account and turns it into payables invoices and
' ledger credits. It groups the refund dialog's lines into buckets, one per debit GL account and
' posting code. For each bucket it either links to a matching open invoice or saves a new refund
' invoice. It then posts an AR credit under the inverse posting code, carrying that invoice's ID.
' The invoice must exist before the AR posting, because the credit stores inv.InvoiceID; once all
' buckets are done, the ledger is reloaded and response alerts go out.
#Region " Imports "

Imports Caliber.Common_Objects
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Globals
Imports CaliberPrinting
Imports Common_Objects.PrintObject
Imports Common_Objects.ARTransaction
Imports Common_Objects.DeferredLine
Imports APClasses.Invoice
Imports Common_Objects.Unit
Imports Common_Objects.Bucket
Imports CaliberData.PostingCode
Imports Common_Objects.UnitAccount
Imports DevExpress.Utils
Imports DevExpress.XtraCharts
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports System.ComponentModel
Imports Caliber.Notes.AttachmentHandler
Imports APClasses

#End Region

Partial Public Class frmRentalUnitTransactionAccount
	Inherits DevExpress.XtraEditors.XtraForm

#Region " Class Level Variables "

#End Region

	Private Sub OldRefund()
		' Enter here is paired with the Log call in Finally, so the elapsed time is logged whether
		' the refund completes, returns early or throws.
		LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Transaction Account Ledger", False)
		Dim timeToExecute As Stopwatch = Stopwatch.StartNew()
		' Declared outside the Try so that Finally can dispose the dialog on every exit path.
		Dim dlg As frmRefund = Nothing
		Try
			dlg = New frmRefund(Me.mCurUnitAccount.ClientID, Me.mCurUnitTransactionAccount.TAcctID, Me.mCurUnitAccount.ID)
			Dim dteEffectiveDate As Date = Today
			Dim strRefundComment As String = ""
			' Holds distinct AR transaction IDs that carry accounting requests; alerts are sent
			' only after every bucket has posted.
			Dim _unitsNeedingARResponse As New ArrayList
			If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
				dteEffectiveDate = dlg.PostingDate
				strRefundComment = dlg.RefundReason
				Dim intCostCenterID As Integer = dlg.CostCenterID

				' A zero or negative refund total does nothing, so no invoice or posting is
				' created.
				If dlg.RefundAmount > 0 Then
					'Create AP count first
					Dim strMsg As String = ""
					'first group by debit posting code
					Dim lstBuckets As New ArrayList
					For Each refundline As RefundLine In dlg.RefundLines
						' A null line amount counts as 0, so such a line still creates its bucket
						' but adds no applied payment.
						Dim amount As Decimal = xNullFunctions.decNull(refundline.Amount, 0, True)
						Dim artrans As ARTransaction = refundline.Tag

						Dim targetBucket As Bucket = Nothing
						' The ID is recorded even when the line's amount is zero, and the Contains
						' check keeps it from being recorded twice.
						If artrans.RequestCount > 0 AndAlso Not _unitsNeedingARResponse.Contains(artrans.ID) Then
							_unitsNeedingARResponse.Add(artrans.ID)
						End If

						' There is one bucket per debit GL account and posting code. The
						' bucket's Tag keeps that posting code, whose credit GL and
						' descriptions serve all the bucket's lines.
						For Each b As Bucket In lstBuckets
							' A bucket matches only on both debit GL and posting code ID. For
							' example, two lines with code 7 on GL 100 share one bucket, while
							' code 8 on GL 100 gets its own.
							If b.UniqueID = artrans.PostingCode.DebitGLAcctID AndAlso CType(b.Tag, CaliberData.PostingCode).ID = artrans.PostingCode.ID Then
								targetBucket = b
								Exit For
							End If
						Next
						' Buckets are created before the amount check, so a bucket may end with an
						' empty list; the loop below skips those.
						If targetBucket Is Nothing Then
							targetBucket = New Bucket
							targetBucket.UniqueID = artrans.PostingCode.DebitGLAcctID
							targetBucket.Tag = artrans.PostingCode
							lstBuckets.Add(targetBucket)
						End If
						' Only positive amounts become applied payments, each tied back to the AR
						' transaction it refunds through ARTransPaymentID.
						If amount > 0 Then
							Dim newRefund As New AppliedPayment(AppliedPayment.AppliedPaymentApplicationTypes.Refund)
							newRefund.Amount = amount
							newRefund.ARTransPaymentID = artrans.ID

							''create a line item on the invoice
							newRefund.Tag = refundline.Description

							targetBucket.List.Add(newRefund)
						End If
					Next

					For Each b As Bucket In lstBuckets
						' Empty buckets produce neither an invoice nor an AR posting.
						If b.List.Count = 0 Then Continue For
						'see if we should see if we already have an invoice send to them
						Dim atx As New ARTransaction
						' This sum drives the invoice amount, the existing-invoice search and the
						' AR credit. For example, lines of 25.00 and 15.50 give 40.50.
						Dim totalAmount As Decimal = 0
						' A fresh invoice object is built per bucket; it is saved only when no
						' existing invoice is linked.
						Dim inv As New APClasses.Invoice(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)

						For Each ap As AppliedPayment In b.List
							totalAmount += ap.Amount
							Dim lineItem As New APClasses.InvoiceLineItem(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
							With lineItem
								.Amount = ap.Amount
								.AmountApplied = ap.Amount
								.CostCenterID = intCostCenterID
								' The description uses the refund line's own text first, then the
								' posting code's line item description, then the posting code
								' itself.
								.Description = "[REFUND] - Acct #: " & Me.mCurUnitAccount.AccountNumber & "-" & Me.mCurUnitTransactionAccount.TAcctID & " - " & _
									IIf(ap.Tag <> "", ap.Tag, IIf(CType(b.Tag, CaliberData.PostingCode).LineItemDescription = "", CType(b.Tag, CaliberData.PostingCode).PostingCode, CType(b.Tag, CaliberData.PostingCode).LineItemDescription))
								' The expense side uses the posting code's credit GL, while the
								' payment GL set later uses its debit GL.
								.ExpenseGLAccountID = CType(b.Tag, CaliberData.PostingCode).CreditGLAcctID
								.Is1099Item = False
								.PostingDate = dteEffectiveDate
							End With
							inv.LineItems.Add(lineItem)

							' The same applied payment objects go onto the AR transaction, so each
							' one credits the AR transaction it came from.
							atx.AppliedPayments.Add(ap)
						Next

						Dim payeeID As Integer = 0
						Dim payeeName As String = ""
						' The payee found here is used both for the invoice search and for a new
						' invoice.
						GetPayeeInfo(mCurUnitAccount.ID, payeeID, payeeName)

						'check to see if any of the line items of any invoice matches now
						Dim boolAddedToInvoice As Boolean = False
						Try
							Dim alParams As New ArrayList
							' Candidate invoices are sought by payee, exact bucket total and unit
							' account.
							alParams.Add(BuildParam(OleDb.OleDbType.Integer, payeeID, "@PayeeID", ParameterDirection.Input, 0))
							alParams.Add(BuildParam(OleDb.OleDbType.Decimal, totalAmount, "@Amount", ParameterDirection.Input, 0))
							alParams.Add(BuildParam(OleDb.OleDbType.Integer, Me.mCurUnitAccount.ID, "@UnitAccountID", ParameterDirection.Input, 0))

							Dim ds As New DataSet
							If Globals.DT.ExecuteSPFill("[FindExistingInvoice]", CType(alParams.ToArray(GetType(OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter()), "INV", ds, strMsg) Then
								'did we find anything??
								'if we found anything, then see if our line items match, probably not worth spending a lot of time on this, but just check line items matching
								'if we find anything we need to relink all the a/r transactions to the new invoice [just show the existing invoices if there are any (only accept open invoices)]
								If ds.Tables("INV").Rows.Count > 0 Then
									Dim alInvoices As New ArrayList
									Dim lastinvid As Integer = 0
									' Only rows whose payment GL equals the bucket's debit GL are
									' considered. lastinvid skips repeated rows of the same
									' invoice, so consecutive rows for one invoice are checked
									' once.
									For Each dr As DataRow In ds.Tables("Inv").Select("PaymentGLAccountID = " & xNullFunctions.iNull(CType(b.Tag, CaliberData.PostingCode).DebitGLAcctID, 0, True))
										If lastinvid <> xNullFunctions.iNull(dr.Item("InvoiceID"), 0, True) Then
											lastinvid = xNullFunctions.iNull(dr.Item("InvoiceID"), 0, True)
											Dim invidLineItemMatch As Boolean = True
											'if the line item count does not match for this invoice id, than don't add it to the list of matching invoices
											If ds.Tables("Inv").Select("InvoiceID = " & xNullFunctions.iNull((dr.Item("InvoiceID")), 1, True)).Count = inv.LineItems.Count Then
												'loop through all the line items now
												For Each li As APClasses.InvoiceLineItem In inv.LineItems
													' Every new line must find a row with the same
													' expense GL and amount. The invariant culture
													' writes the decimal with a period so the Select
													' filter parses it.
													If ds.Tables("INV").Select("InvoiceID = " & xNullFunctions.iNull(dr.Item("InvoiceID"), 1, True) & " AND ExpenseGLAccountID = " & xNullFunctions.iNull(li.ExpenseGLAccountID, 1, True) & " AND LineItemAmount = " & Convert.ToString(xNullFunctions.decNull(li.Amount, 1, True), System.Globalization.CultureInfo.InvariantCulture)).Length <= 0 Then
														invidLineItemMatch = False
														Exit For
													End If
												Next
											Else
												invidLineItemMatch = False
											End If

											If invidLineItemMatch Then alInvoices.Add(xNullFunctions.iNull(dr.Item("InvoiceID"), 0, True))
										End If
									Next

									If alInvoices.Count > 0 Then
										If MsgBox("There " & IIf(alInvoices.Count = 1, " is an existing invoice for this owner.  Would you like to link the refund to that invoice?", " are existing invoices for this owner.  Would you like to link this refund to an existing invoice?"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Existing Invoice") = MsgBoxResult.Yes Then
											' A single match is linked directly. Several matches
											' go through a selection dialog, and cancelling it
											' leaves boolAddedToInvoice False, so a new invoice is
											' saved instead.
											If alInvoices.Count = 1 Then
												inv.InvoiceID = alInvoices(0)
												boolAddedToInvoice = True
											Else
												'show them a dialog to select the proper invoice
												Using dlg2 As New frmSelectFromDatagrid(alInvoices, ds, True)
													If dlg2.ShowDialog() = Windows.Forms.DialogResult.OK Then
														inv.InvoiceID = dlg2.SelectedInvoiceID
														boolAddedToInvoice = True
													End If
												End Using
											End If
										End If
									End If
								End If
							End If
						Catch ex As Exception
						End Try

						' A linked invoice keeps its stored fields and gets only its ID set here;
						' only a new invoice is filled in and saved.
						If Not boolAddedToInvoice Then
							With inv
								.Amount = totalAmount
								GetAccountingInfo(mCurUnitAccount.ClientID, .APAccountID, .APBasis)
								' Accrual-basis clients get the invoice posted at once, and the
								' Posted workflow action is added just below.
								.APPosted = IIf(.APBasis = Enums.AccountingBasis.Accrual, True, False)
								.ClientID = Me.mCurUnitAccount.ClientID
								.CombinePayments = True
								.DueDate = dteEffectiveDate
								.InvoiceDate = dteEffectiveDate
								.InvoiceNumber = "Refund"
								.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Processed)
								.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Validated)
								.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Received)
								If inv.APBasis = Enums.AccountingBasis.Accrual Then
									.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Posted)
								End If
								.PayeeID = payeeID
								.PayeeName = payeeName
								.PayeeType = Enums.ObjectTypes.ObjOwner
								'set payment gls to the debit gl of the bucket
								.PaymentGLAccountID1 = CType(b.Tag, CaliberData.PostingCode).DebitGLAcctID
								.PaymentCCID = intCostCenterID
								.PaymentTypeID = dlg.RefundMethod
								.PostingDate = dteEffectiveDate
								.Received = True
								.ReceivedDate = Today
								.Validated = True
								.ValidatedDate = Today

								'see if we should do anything special
								Globals.gCore.CurrentClientFull.LoadPaymentWorkflowDefinition(0)
								' When refunds go straight to ready-to-pay, each approval the
								' workflow requires is marked done today before the ReadyToPay
								' flag is set.
								If Globals.gCore.CurrentClientFull.PaymentWorkflowDef.RefundsToReadyToPay Then
									If Globals.gCore.CurrentClientFull.PaymentWorkflowDef.APApproved Then
										.APApproved = True
										.APApprovedDate = Today
										.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.APApproved)
									End If
									If Globals.gCore.CurrentClientFull.PaymentWorkflowDef.MgrApproved Then
										.MgrApproved = True
										.MgrApprovedDate = Today
										.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.MgrApproved)
									End If
									If Globals.gCore.CurrentClientFull.PaymentWorkflowDef.BoardApproved Then
										.BoardApproved = True
										.BoardApprovedDate = Today
										.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.BoardApproved)
									End If

									.ReadyToPay = True
									.ReadyToPayDate = Today
									.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.ReadyToPay)
								End If
								.Refund = True

								.Documents.Add(CreateAccountDocument(CType(b.Tag, CaliberData.PostingCode), "[REFUND] - " & dlg.RefundReason, totalAmount))

								'check for a payment account
								Dim boolHasAccount As Boolean = True
								Dim dsAccount As New DataSet
								Dim alAccountParams As New ArrayList
								alAccountParams.Add(BuildParam(OleDb.OleDbType.Integer, Me.mCurUnitAccount.ClientID, "@ClientID", ParameterDirection.Input, 0))
								' Without a positive payment GL the invoice is treated as lacking
								' a payment account.
								If inv.PaymentGLAccountID1 <= 0 Then
									boolHasAccount = False
								End If

								' When this lookup succeeds, the flag is reset and ends up as
								' whether the last row for the payment GL has a positive BankID.
								' No matching row leaves it False.
								If Globals.DT.ExecuteSPFill("LoadPaymentGLAccounts", CType(alAccountParams.ToArray(GetType(OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter()), "PGL", dsAccount, strMsg) Then
									boolHasAccount = False
									Dim drPayGL() As DataRow = dsAccount.Tables("PGL").Select("AccountID = " & xNullFunctions.iNull(inv.PaymentGLAccountID1, 1, True))
									For i As Integer = 0 To drPayGL.Length - 1
										If xNullFunctions.iNull(drPayGL(i).Item("BankID"), 0, True) <= 0 Then
											boolHasAccount = False
										Else
											boolHasAccount = True
										End If
									Next
								End If

								' The user picks a payment account from the loaded list;
								' cancelling keeps the bucket's debit GL.
								If Not boolHasAccount Then
									Using dlgPayAccount As New frmSelectPaymentAccount(dsAccount)
										If dlgPayAccount.ShowDialog() = Windows.Forms.DialogResult.OK Then
											inv.PaymentGLAccountID1 = dlgPayAccount.SelectedPaymentGL
										End If
									End Using
								End If
								.Save(strMsg)
								' An unsaved invoice ends the whole refund. Buckets already
								' processed stay saved and posted, while the reload and alerts are
								' skipped.
								If .InvoiceID <= 0 Then
									Return
								End If
							End With
						End If

						Dim pc As PostingCode = Nothing
						' The AR credit uses the inverse of the bucket's posting code; if none is
						' found the refund stops here.
						If Not GetInversePostingCode(CType(b.Tag, CaliberData.PostingCode), pc, strMsg) Then
							MsgBox(strMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
							Return
						End If

						' The AR credit records the refund against the unit account and
						' transaction account. RefundInvoiceID points at either the new or the
						' linked invoice.
						With atx
							.Amount = totalAmount
							.ARBasis = Me.mCurUnitAccount.ARBasis
							.ClientID = Me.mCurUnitAccount.ClientID
							.Description = "[REFUND] - " & dlg.RefundReason
							.PostingCode = pc
							.PostingCodeID = pc.ID
							.PostingDate = dteEffectiveDate
							.Source = AlmeVo.Enums.TransactionSources.Manual
							.UnitAccountID = Me.mCurUnitAccount.ID
							.TAcctID = Me.mCurUnitTransactionAccount.TAcctID
							.Refund = True
							.SupportingText = strRefundComment
							.RefundInvoiceID = inv.InvoiceID
							' The posting code is forced to Credit so the refund posts as a
							' credit.
							With .PostingCode
								.Type = AlmeVo.Enums.PostingCodeTypes.Credit
							End With
							.PaymentType = inv.PaymentTypeID
							.CostCenterID = intCostCenterID
							.CCID = intCostCenterID
							' A failed post stops further buckets, and the earlier invoices and
							' postings are left in place.
							If Not .Post(strMsg, Globals.DT) Then
								MsgBox(strMsg, MsgBoxStyle.Exclamation, "Refund Transaction Failed")
								Return
							End If
						End With

					Next
					' The ledger is reloaded once, after all buckets have posted.
					ReloadThisTransactionAccount()

					'send output response
					If _unitsNeedingARResponse.Count > 0 Then
						For Each id As Integer In _unitsNeedingARResponse
							' One refund response alert is sent per recorded AR transaction.
							SendResponseAlert(id, Enums.AccountingRequestTypes.Refund)
						Next
					End If

				End If
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
			' The fault is logged and then rethrown, so callers still see the exception.
			Throw
		Finally
			timeToExecute.Stop()
			' The refund dialog is disposed here because it is not wrapped in a Using block.
			If dlg IsNot Nothing Then dlg.Dispose()
			LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, timeToExecute.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try
	End Sub

End Class
