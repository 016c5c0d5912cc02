' Handles part of the rental-unit transaction ledger form: the request menu items, a search for
' existing unpaid invoices that match a refund, a check that reports a helper's error, and grid
' events for row clicks, row colouring, context-menu suppression and margin repainting. Every
' method uses the same wrapper: it logs entry, starts a stopwatch, logs and rethrows any
' exception, and logs elapsed time in Finally. The methods share form state, namely
' mCurUnitAccount, ARTCollection, CustomColors, fView and the lRect/rRect margin rectangles.
Imports System.Data.OleDb
Imports System.Reflection
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo

Partial Public Class frmRentalUnitTransactionAccount
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Returns True only when the helper reports nothing wrong. Otherwise it shows the helper's
	''' message with the brand name as caption. If reading the helper throws, for example when it is
	''' Nothing, the inner Catch returns False without reaching the outer Fault logging.
	''' </summary>
	Private Function CheckHelperAndDisplayError(helper As Abstracts.General.ErrorHelperABS) As Boolean
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {helper}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			Try
				If helper.SomethingWrong Then
					MsgBox(helper.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
					Return False
				End If
			Catch exHelper As Exception
				Return False
			End Try

			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Function


	''' <summary>
	''' Searches for any unpaid invoices belonging to the payee that could be linked to this refunded.
	''' </summary>
	''' <param name="selBucket">selected Bucket</param>
	''' <param name="iPayeeID">Payee</param>
	''' <param name="amt">transaction amount</param>
	''' <param name="iInvoiceID"> passed ByRef</param>
	Private Function ShouldWeUseAnExistingInvoice(selBucket As Bucket, lLineItems As List(Of Abstracts.AP.APInvoiceLineItemAbs), iPayeeID As Integer, amt As Decimal, ByRef iInvoiceID As Integer) As Boolean
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {selBucket, lLineItems, iPayeeID, amt, iInvoiceID}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			Try
				Dim sErr As String = ""

				'[FindExistingInvoice](@PayeeID Int,@Amount Decimal,@UnitAccountID int)
				Dim lParams As New ArrayList
				' Parameters are added in the order of the stored procedure signature in the
				' comment above. The unit account comes from the form's current mCurUnitAccount,
				' not from an argument.
				lParams.Add(BuildParam.BuildParam(OleDbType.Integer, iPayeeID, "@PayeeID", ParameterDirection.Input, 0))
				lParams.Add(BuildParam.BuildParam(OleDbType.Decimal, amt, "@Amount", ParameterDirection.Input, 0))
				lParams.Add(BuildParam.BuildParam(OleDbType.Integer, mCurUnitAccount.ID, "@UnitAccountID", ParameterDirection.Input, 0))

				Dim ds As New DataSet
				' If the fill fails, the method falls through to return False. The later lookups
				' by "Inv" still find the "INV" table because DataSet table names match
				' case-insensitively when only one table fits.
				If DT.ExecuteSPFill("[FindExistingInvoice]", CType(lParams.ToArray(GetType(OleDbParameter)), OleDbParameter()), "INV", ds, sErr) Then
					If ds.Tables("INV").Rows.Count > 0 Then
						Dim lExisting As New ArrayList, iCurInvID As Integer = 0
						' Keeps only rows whose payment GL account equals the selected bucket's
						' posting-code debit account. A Tag that is not a CaliberData.PostingCode
						' throws here, and the inner Catch turns that into False. Only consecutive
						' rows with the same InvoiceID are skipped, so each invoice is evaluated
						' once only if the procedure returns its rows grouped by InvoiceID.
						For Each r As DataRow In ds.Tables("Inv").Select("PaymentGLAccountID = " & iNull(CType(selBucket.Tag, CaliberData.PostingCode).DebitGLAcctID, 0, True))
							If iCurInvID <> iNull(r("InvoiceID"), 0, True) Then
								iCurInvID = iNull(r("InvoiceID"), 0, True)
								Dim bAdd As Boolean = True
								'if the refund has line items, check that their corresponding GL accounts are on this invoice, and check that the amounts are all matching
								If ds.Tables("Inv").Select("InvoiceID = " & iNull(r("InvoiceID"), 1, True)).Count = lLineItems.Count Then
									For Each l As Abstracts.AP.APInvoiceLineItemAbs In lLineItems
										' Each refund line item must find a row on this invoice
										' with the same expense GL account and amount. The amount
										' is formatted with InvariantCulture so the Select
										' expression always uses a period separator (125.50, not
										' 125,50). The first line item with no match rejects the
										' invoice.
										If ds.Tables("INV").Select("InvoiceID = " & iNull(r("InvoiceID"), 1, True) & " AND ExpenseGLAccountID = " & iNull(l.ExpenseGLAccount.AccountID, 1, True) & " AND LineItemAmount = " & Convert.ToString(decNull(l.Amount, 1, True, Nothing), System.Globalization.CultureInfo.InvariantCulture)).Length = 0 Then bAdd = False : Exit For
									Next
								Else
									bAdd = False
								End If
								If bAdd Then lExisting.Add(iNull(r("InvoiceID"), 0, True))
							End If
						Next
						If lExisting.Count > 0 Then
							' IIf picks the singular or plural wording. Answering No skips both
							' branches and ends in Return False with iInvoiceID unchanged.
							If MsgBox("There " & IIf(lExisting.Count = 1, " is an existing invoice for this owner.  Would you like to link the refund to that invoice?", " are existing invoices for this owner.  Would you like to link this refund to an existing invoice?"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Existing Invoice") = vbYes Then
								If lExisting.Count = 1 Then
									' A single candidate is linked directly, without showing the
									' picker.
									iInvoiceID = CType(lExisting(0), Integer)
									Return True
								Else
									' With several candidates, the picker receives the candidate
									' IDs and the whole result set. Cancelling the dialog falls
									' through to Return False.
									Using frm As New frmSelectFromDatagrid(lExisting, ds, True)
										If frm.ShowDialog = DialogResult.OK Then
											iInvoiceID = frm.SelectedInvoiceID
											Return True
										End If
									End Using
								End If
							End If
						End If
					End If
				End If
			Catch exSearch As Exception

			End Try

			' Reached when there were no candidates, the user declined or cancelled, or the search
			' threw. Exceptions inside the search are swallowed and never logged as faults.
			Return False
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try
	End Function

	''' <summary>
	''' The four Request menu handlers differ only in the AccountingRequestTypes value they pass to
	''' LoadRequestForm.
	''' </summary>
	Private Sub RequestNewEntryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequestNewEntryToolStripMenuItem.Click
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			LoadRequestForm(Enums.AccountingRequestTypes.Entry, True)
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub


	Private Sub RequestCorrectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequestCorrectionToolStripMenuItem.Click
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			LoadRequestForm(Enums.AccountingRequestTypes.Correction, True)
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub

	Private Sub RequestReversalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequestReversalToolStripMenuItem.Click
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			LoadRequestForm(Enums.AccountingRequestTypes.Reversal, True)
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub

	Private Sub RequestRefundToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RequestRefundToolStripMenuItem.Click
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			LoadRequestForm(Enums.AccountingRequestTypes.Refund, True)
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub

	Private Sub ViewDetailsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewDetailsToolStripMenuItem.Click
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			' A new view form is created on every click, sized and positioned from this form,
			' before its details are loaded and it is shown.
			fView = New frmViewARTransactionRecord(Me.Width, Me.Location)
			LoadDetailsThreaded()
			ShowFRMView_THREADSAFE()

			' Requires a selected row, because GetSelectedRows(0) fails on an empty selection. The
			' grid row handle is used directly as the index into ARTCollection.
			Dim arCur As Common_Objects.ARTransaction = ARTCollection(gvmain.GetSelectedRows(0))
			Dim bShow As Boolean = arCur.ShowReversal
			' ShowReversal becomes True only when the view's checkbox is checked and the
			' transaction is reversed or has a ReversalID. Example: checked, Reversed False,
			' ReversalID 0 gives False.
			arCur.ShowReversal = fView.chkShowReversal.Checked And (arCur.Reversed Or (arCur.ReversalID > 0))
			' The account reloads only if that flag changed or the view reports it needs a reload,
			' which avoids a reload after every view.
			If bShow <> arCur.ShowReversal Or fView.NeedToReload Then ReloadThisTransactionAccount()

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub

	''' <summary>
	''' The Try body is empty, so each paint only produces the entry and timing log records.
	''' </summary>
	Private Sub frmTransactionAccount_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try

		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub

	Private Sub dgMain_Resize(sender As Object, e As EventArgs) Handles dgMain.Resize
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			' Builds 12-pixel-wide strips beside the left and right edges of the grid. The height
			' argument is dgMain.Bottom, so each strip reaches from the grid's top down past its
			' bottom by the grid's Top offset.
			lRect = New Rectangle(0, dgMain.Top, 12, dgMain.Bottom)
			rRect = New Rectangle(dgMain.Right, dgMain.Top, 12, dgMain.Bottom)

			Me.Invalidate(lRect)
			Me.Invalidate(rRect)
			' Update repaints the invalidated strips immediately instead of waiting for the next
			' queued paint.
			Me.Update()
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub

	Private Sub gvmain_PopupMenuShowing(ByVal sender As Object, ByVal e As PopupMenuShowingEventArgs) Handles gvmain.PopupMenuShowing
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			' Suppresses the grid's built-in context menu for every grid element.
			e.Allow = False
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub


	Private Sub gvmain_RowClick(sender As Object, e As RowClickEventArgs) Handles gvmain.RowClick
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			Try
				' A row click re-runs the selection-changed logic with empty arguments. Any
				' failure is swallowed, so a click never raises.
				dgMain_SelectionChanged(sender, New DevExpress.Data.SelectionChangedEventArgs())
			Catch exSelection As Exception

			End Try
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub


	Private Sub gvmain_RowStyle(sender As Object, e As RowStyleEventArgs) Handles gvmain.RowStyle
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()

		Try
			If e IsNot Nothing Then
				If e.RowHandle >= 0 Then

					' CustomColors is indexed by row handle, and Transparent means no custom
					' colour. Exit Try still runs Finally, so timing is logged and the row keeps
					' its default appearance.
					Dim col As Color = CustomColors(e.RowHandle)
					If col = Color.Transparent Then Exit Try
					' HighPriority lets this appearance override the grid's selection and focus
					' styling. It is turned back off for the first selected row so that row keeps
					' its selection highlight.
					e.HighPriority = True

					Dim ids As Integer() = gvmain.GetSelectedRows()

					If ids IsNot Nothing AndAlso ids.Count > 0 AndAlso e.RowHandle = ids(0) Then e.HighPriority = False

					e.Appearance.GradientMode = Drawing2D.LinearGradientMode.Vertical

					' With a vertical gradient, BackColor is the top and BackColor2 the bottom.
					' Dark text, with every channel below 125 such as black (0,0,0), fades from
					' the default background down to the custom colour. Lighter text, such as
					' white, gets the custom colour on top fading to the original background.
					If e.Appearance.ForeColor.R < 125 And e.Appearance.ForeColor.G < 125 And e.Appearance.ForeColor.B < 125 Then
						e.Appearance.BackColor2 = CustomColors(e.RowHandle)

					Else
						e.Appearance.BackColor2 = e.Appearance.BackColor
						e.Appearance.BackColor = CustomColors(e.RowHandle)
					End If

				End If
			End If
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
		End Try

	End Sub

End Class
