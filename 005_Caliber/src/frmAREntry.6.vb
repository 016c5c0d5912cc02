Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports Common_Objects
Imports Common_Objects.Enums
Imports Common_Objects.CalendarClickedEventArgs
Imports Common_Objects.FunctionsAR
Imports Common_Objects.Formatting
Imports Common_Objects.Notes
Imports Common_Objects.Feedback
Imports AP_Objects
Imports Common_Objects.FunctionsSQL
Imports System.Threading
Imports ControlsLib.DJWindowsDataGridView
Imports ControlsLib.DJThreadSafeControls
Imports AlmeVo
Imports SharedObjects


Partial Public Class frmAREntry
	Inherits DevExpress.XtraEditors.XtraForm

#Region " Variables "

	'Set the event handling variables
	'Set the needed variables

#End Region 'Variables -----------------------------------------------------------

	''' <summary>
	''' Checks run in order and stop at the first failure. Some checks ask the user to confirm, and
	''' answering No rejects the entry.
	''' </summary>
	Private Function ValidateInput() As Boolean
		'Validates the input in the forms fields and shows message if error


		If cboPaymentType.Enabled Then
			If cboPaymentType.SelectedItem Is Nothing Then
				MsgBox("You must select a payment type before committing this transaction.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
				Return False
			End If
		End If

		'If it doesn't have any posting codes that we be it's fault
		If cboPostingCodes.SelectedItem Is Nothing Then
			MsgBox("You must select a posting code before committing this transaction.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
			Return False 'Return False
		End If

		Dim intCCID As Integer = 0

		If cmbCostCenter.SelectedItem IsNot Nothing Then
			intCCID = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID
		End If

		' With no cost center selected intCCID stays 0, which is only rejected when this client
		' forces cost centers.
		If intCCID <= 0 And SharedObjects.Globals.CCSettings.ForceCostCenters(Me.mCurUnitAccount.ClientID) Then
			MsgBox("You have not selected a Cost Center, this client requires Cost Centers for all transactions.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
			Return False
		End If

		'Or it's amount can't be 0 either silly
		If xNullFunctions.decNull(txtAmount.Text) <= 0 Then
			MsgBox("You have not entered a positive amount, transaction amounts must be greater than 0.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
			Return False
		End If

		'Make sure the applied payments aren't too much
		Dim decAppliedPayments As Decimal = 0
		Dim decChargeBalance As Decimal = 0
		Dim decAppliedPayment As Decimal = 0
		' Cell 4 holds the charge balance and cell 5 the applied amount. Each row's application
		' must stay within its balance, and the total must stay within the payment. Example:
		' applying 60 and 50 against a payment of 100 totals 110 and is rejected.
		For Each r As DataGridViewRow In dgMain.Rows
			decChargeBalance = xNullFunctions.decNull(r.Cells(4).Value)
			decAppliedPayment = xNullFunctions.decNull(r.Cells(5).Value)
			If decAppliedPayment > decChargeBalance Then
				MsgBox("You have attempted to apply an amount that is greater than the balance of the charge, this transaction has not been recorded.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
				Return False
			Else
				decAppliedPayments += decAppliedPayment
			End If
		Next
		If decAppliedPayments > xNullFunctions.decNull(txtAmount.Text) Then
			MsgBox("The amount of applied payments specified is greater than the amount of the payment, this transaction has not been recorded.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
			Return False
		End If

		'Check with user on DoNotAcceptPayment
		If mCurUnitAccount.DoNotAcceptPayment Then
			' The Do Not Accept Payment prompt only appears when a payment type can be chosen.
			If cboPaymentType.Enabled Then
				If MsgBox("The current unit account is at a delinquency status that is specified as 'Do Not Accept Payment'.  Do you wish to continue with posting a payment to this account?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
					Return False
				End If
			End If
		End If

		'Check with user on AccountingHold
		If mCurUnitAccount.AccountingHold Then
			If MsgBox("The current unit account is in a status of 'Accounting Hold'.  Do you wish to continue with posting a transaction to this account?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
				Return False
			End If
		End If

		Try
			Dim selectedPostingDate As DateTime = dtpPostingDate.Value
			' The time is dropped so the limit is checked on calendar days only.
			selectedPostingDate = New DateTime(selectedPostingDate.Year, selectedPostingDate.Month, selectedPostingDate.Day, 0, 0, 0)

			Dim selectedValidator As New Validation.DateValidation(Common_Objects.Globals.gMgmtCoPostingDaysLimit)

			If (selectedValidator.ValidateDate(selectedPostingDate, Date.Today) = False) Then
				Dim selectedResult As MsgBoxResult = MsgBox(selectedValidator.ErrorMessage, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm")
				If (selectedResult = MsgBoxResult.Yes) Then
					selectedValidator.AllowedDates.Add(selectedPostingDate)
				Else
					Return False
				End If
			End If
		Catch ex As Exception

		End Try

		Return True
	End Function

	''' <summary>
	''' Fills the ByRef values from the charge. If chargeTrans is Nothing, they are left as passed
	''' in.
	''' </summary>
	Private Sub GetGLDetails(ByVal chargeTrans As ARTransaction, ByRef dAcctID As Integer, ByRef cAcctID As Integer, ByRef ccID As Integer, ByRef pD As Date)
		'Intended to get Cost Center and the proper debit and credit acct based on basis from either the transaction
		'that does not know them or the account that does not know them.

		If chargeTrans IsNot Nothing Then
			Dim chargeT As ARTransaction = chargeTrans

			Dim results As New DataSet

			ccID = chargeT.CostCenterID

			' Uses the later of the payment date and the charge date.
			If mCurTrans.PostingDate > chargeT.PostingDate Then
				pD = mCurTrans.PostingDate
			Else
				pD = chargeT.PostingDate
			End If
			'set the debit and credit account_id
			If mCurTrans.ARBasis = AlmeVo.Enums.AccountingBasis.CashBasis Then
				dAcctID = mCurTrans.PostingCode.CreditGLAcctID
				cAcctID = chargeT.PostingCode.DebitGLAcctID
			Else
				dAcctID = chargeT.PostingCode.DebitGLAcctID
				cAcctID = chargeT.PostingCode.CreditGLAcctID
			End If
		Else
			Exit Sub
		End If
	End Sub

#Region " Load Open Charges "

	Private Sub RunLoadOpenChargesThread()
		'Kicks off the backgroundworker that loads the Open Charges for this unit account
		If bwLoadOpenCharges Is Nothing OrElse bwLoadOpenCharges.IsBusy = False Then
			bwLoadOpenCharges = New BackgroundWorker()
			bwLoadOpenCharges.RunWorkerAsync()
		End If
	End Sub

	''' <summary>
	''' Runs on the BackgroundWorker thread, so every control is read and written through the
	''' _THREADSAFE helpers. It does nothing while mbLoadingCurrentTransaction is set.
	''' </summary>
	Private Sub LoadOpenCharges_THREADED()
		If mbLoadingCurrentTransaction = False Then
			Dim results As New DataSet
			Dim errorMessage As String = ""

			Dim decApplyAmount As Decimal = 0D
			If GetTextEditText_THREADSAFE(txtAmount) <> "" Then decApplyAmount = xNullFunctions.decNull(GetTextEditText_THREADSAFE(txtAmount)) 'The amount to apply to the open charges

			Dim decApplied As Decimal = 0D
			Dim decCurrentApplication As Decimal

			Dim sql As String = ""

			'Get the open charges and apply the payment.
			ClearDGRows_THREADSAFE(dgMain)

			sql = "EXEC LoadOpenCharges " & xNullFunctions.iNull(mCurTransAccount.TAcctID) & ", " & xNullFunctions.iNull(mCurUnitAccount.ID)
			Globals.DT.SelectFill(sql, "OC", results, errorMessage)

			sql = "EXEC [LoadOpenChargeApplications] " & xNullFunctions.iNull(mCurTransAccount.TAcctID) & ", " & xNullFunctions.iNull(mCurUnitAccount.ID)
			Globals.DT.SelectFill(sql, "AP", results, errorMessage)

			Dim curOrder As AlmeVo.Enums.AppliedPaymentSorting = SharedObjects.Globals.CCSettings.AppliedPaymentSortType(Me.mCurUnitAccount.ClientID)

			' The client's sort setting decides which charges are paid first, either by posting
			' date then precedence, or by precedence then posting date.
			For Each r As DataRow In results.Tables("OC").Select("", If(curOrder = AlmeVo.Enums.AppliedPaymentSorting.PostingDate, "PostingDate,Precedence", "Precedence,PostingDate"))
				Dim ar As New ARTransaction(r, 1)
				Dim dgr As New DataGridViewRow
				decCurrentApplication = 0D

				Dim arTransIDFilter As String = "ARTransactionID = " & xNullFunctions.iNull(ar.ID)

				' Applications for this charge are attached newest reversal first.
				For Each ap As DataRow In results.Tables("AP").Select(arTransIDFilter, "LastReversalDate DESC")
					ar.AppliedPaymentObjects.Add(New AppliedPaymentObject(ap))
				Next

				'Don't worry about AutoApplyPayment if InDispute
				If xNullFunctions.bNull(r("AutoApplyFlag")) And Not xNullFunctions.bNull(r("InDispute")) Then
					ar.TotalAppliedPayments = xNullFunctions.decNull(r("TotalAP"))
					decCurrentApplication = Math.Min(decApplyAmount, ar.Amount - ar.TotalAppliedPayments)
					decApplyAmount -= decCurrentApplication 'Take it away from our remaining amount
					'Add it to the total of all payments
					decApplied += decCurrentApplication
				End If

				dgr.Tag = ar

				CreateDGRow_THREADSAFE(dgMain, dgr, {ar.PostingDate.ToShortDateString, ar.PostingCode.PostingCode, ar.Description, FormatCurrency(ar.Amount, , , , , "$"), FormatCurrency(ar.Amount - ar.TotalAppliedPayments, , , , , "$"), FormatCurrency(decCurrentApplication, , , , , "$")})
				If ar.InDispute Then

					' The row is added only after this check, so the count still excludes it and
					' disputed rows get alternating shades.
					If (GetDGRowCount_THREADSAFE(dgMain) Mod 2 = 0) Then
						SetDGRowBackColor_THREADSAFE(dgMain, dgr, Color.FromArgb(248, 140, 0))
					Else
						SetDGRowBackColor_THREADSAFE(dgMain, dgr, Color.FromArgb(255, 147, 7))

					End If
				End If
				AddDGRow_THREADSAFE(dgMain, dgr)
			Next

			'Set the new Remaining Balance, it's the apply amount out of the total AP's
			decApplyAmount = 0D
			' decApplyAmount was used up in the loop, so the entered amount is read again before
			' the balance is shown.
			If GetTextEditText_THREADSAFE(txtAmount) <> "" Then decApplyAmount = xNullFunctions.decNull(GetTextEditText_THREADSAFE(txtAmount)) 'The amount to apply to the open charges


			SetLabelText_THREADSAFE(lblBalance, FormatCurrency(decApplyAmount - decApplied, , , , , "$"))

			' Lets SetPaymentApplications skip waiting on the worker.
			mOpenChargesLoaded = True
		Else
			Exit Sub
		End If

	End Sub

#End Region

	''' <summary>
	''' Recomputes the applied column (cell 5) and the remaining balance on the UI thread. While
	''' open charges are still loading it polls every 100 ms with DoEvents.
	''' </summary>
	Private Sub SetPaymentApplications()
		'Make sure the background thread that loads the open charges is done
		If Not mOpenChargesLoaded AndAlso bwLoadOpenCharges IsNot Nothing AndAlso bwLoadOpenCharges.IsBusy Then
			Do While bwLoadOpenCharges.IsBusy
				Application.DoEvents()
				Thread.Sleep(100)
			Loop
		End If

		Dim decApplyAmount As Decimal = 0D
		Dim decApplied As Decimal = 0D
		Dim decCurrentApplication As Decimal

		If txtAmount.Text.Trim <> "" Then
			decApplyAmount = xNullFunctions.decNull(txtAmount.Text) 'The amount to apply to the open charges
		End If
		decApplied = 0D
		' Runs through 23:59:59 today, so charges posted at any time today are included.
		Dim dtRunThroughDate As New DateTime(Date.Today.Year, Date.Today.Month, Date.Today.Day, 23, 59, 59)  'Date to run AP up to the end of the day, not the current time on system.

		If rAuto.Checked Then

			For Each r As DataGridViewRow In dgMain.Rows
				decCurrentApplication = 0D

				Dim ar As ARTransaction = CType(r.Tag, ARTransaction)

				' When the client runs applications only through today, rows posted after today
				' keep their current cell 5 value.
				If (SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(Me.mCurUnitAccount.ClientID) And ar.PostingDate <= dtRunThroughDate) Or Not SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(Me.mCurUnitAccount.ClientID) Then

					If ar.PostingCode.AutoApplyPayment And Not ar.InDispute Then
						decCurrentApplication = Math.Min(decApplyAmount, ar.Amount - ar.TotalAppliedPayments)
						decApplyAmount -= decCurrentApplication 'Take it away from our remaining amount
						decApplied += decCurrentApplication
					End If
					r.Cells(5).Value = FormatCurrency(decCurrentApplication, , , , , "$")
				End If
			Next

		Else
			' Manual mode clears every application, so the balance shows the full payment amount.
			For I As Integer = 0 To dgMain.Rows.Count - 1
				dgMain.Rows(I).Cells(5).Value = FormatCurrency(0, , , , , "$")
				decApplied += xNullFunctions.decNull(dgMain.Rows(I).Cells(5).Value)
			Next
		End If

		decApplyAmount = 0D

		' decApplyAmount was reduced in the auto loop, so the entered amount is read again.
		If txtAmount.Text.Trim <> "" Then decApplyAmount = xNullFunctions.decNull(txtAmount.Text) 'The amount to apply to the open charges

		lblBalance.Text = FormatCurrency(decApplyAmount - decApplied, , , , , "$")
	End Sub

#Region " Print Receipt "

	''' <summary>
	''' Returns False if the print dialog is cancelled or rendering fails. The handlers are removed
	''' and the document disposed on each of these exits.
	''' </summary>
	Public Function PrintConfirmationReport(ByVal art As ARTransaction, pd As PrintDialog, ByRef erMsg As String) As Boolean
		Try

			Try

				Dim doc As New PrintDocument
				' Zero margins let the bitmap cover the page from its corner.
				doc.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)
				doc.PrinterSettings.DefaultPageSettings.Margins = New Printing.Margins(0, 0, 0, 0)

				AddHandler doc.PrintPage, AddressOf doc_PrintPage
				AddHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings
				If pd.ShowDialog() = DialogResult.OK Then
					doc.PrinterSettings = pd.PrinterSettings
				Else
					RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
					RemoveHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings
					doc.Dispose()
					Return False
				End If

				'Set up a variable to use for our bitmap, that we will print from to cure the muliple print issues
				mDocBMP = New Bitmap(2550, 1200)

				' At 300 dpi, 2550 x 1200 pixels is 8.5 x 4 inches.
				mDocBMP.SetResolution(300.0F, 300.0F)

				' The confirmation is drawn once into mDocBMP before Print is called.
				Using gr As Graphics = Graphics.FromImage(mDocBMP)


				If PrintOutConfirmation(art, gr, erMsg) = False Then
					MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
					RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
					RemoveHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings
					doc.Dispose()
					doc = Nothing
					Return False
				End If
				End Using

				doc.Print()
				RemoveHandler doc.PrintPage, AddressOf doc_PrintPage
				RemoveHandler doc.QueryPageSettings, AddressOf doc_QueryPageSettings
				doc.Dispose()
				doc = Nothing

			Catch ex As Exception
				MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
				Return False
			End Try
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try

		Return True
	End Function


#End Region

End Class
