' Implements part of the reconciliation form: a date-window test, saving and restoring an
' in-progress reconciliation to a binary file, reading the ledger balance as of the statement
' date, and copying a deposit row's check state to related rows. Each method wraps its body in
' MethodTimeLogger Enter, Fault and Log calls timed by a Stopwatch, and rethrows anything that
' escapes its inner handler. SaveState and LoadState share the ReconciliationSave shape: header
' values from the text boxes and combos, plus a flat list of GL IDs taken from checked rows.
' LoadState re-checks the rows currently in the grids by matching those IDs, then recalculates the
' reconciled balance.
#Region " Imports "

Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports BelteLin
Imports CaliberData
Imports CommonClasses
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports EmailLibrary
Imports EO.Pdf
Imports AlmeVo
Imports SearchDialog
Imports SharedObjects
Imports System.IO
#End Region

Partial Public Class frmReconciliation
	Inherits System.Windows.Forms.Form

#Region " Member Variables "

#End Region

#Region " Reconciliation File Functions "

	' This function helps manage whether or not a row is within the proper date range to be auto checked by the system
	' CaliberDate is the first instance of when the user triggered a check box
	' RecItemDate is the TransactionDate at the current point of the flow
	' DayWindow is the default +/-'s of the CaliberDate to see if the RecItemDate is in the range
	Private Function IsInDateRange(CaliberDate As Date, RecItemDate As Date, Optional DayWindow As Integer = 7) As Boolean
		' The method is looked up by reflection from its exact parameter types, so a change to the
		' signature must be made in the Enter, Fault and Log calls as well.
		LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("IsInDateRange", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Date), GetType(Date), GetType(Integer)}, Nothing), "GL.Reconciliation", New Object() {CaliberDate, RecItemDate, DayWindow}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
 Try
		' Both bounds are inclusive, and times of day take part in the comparison. With
		' CaliberDate 10th at 00:00 and the default window of 7, the range is 3rd 00:00 to 17th
		' 00:00, so a RecItemDate of 17th at noon falls outside it.
		If RecItemDate >= CaliberDate.AddDays(DayWindow * -1) And RecItemDate <= CaliberDate.AddDays(DayWindow) Then
			Return True
		Else
			Return False
		End If
 Catch ex As Exception
	LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("IsInDateRange", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Date), GetType(Date), GetType(Integer)}, Nothing), ex)
 Throw
 Finally
  ' The Finally block runs on every exit, including the Return statements, so the elapsed time is
  ' logged whether the method returns or throws.
  sw.Stop()
  LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("IsInDateRange", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Date), GetType(Date), GetType(Integer)}, Nothing), sw.ElapsedMilliseconds, "GL.Reconciliation")
 End Try
	End Function

	''' <summary>
	''' Writes the form's current reconciliation to fileName. Returns False after showing a message
	''' box if anything fails; a failure inside the inner Try is not rethrown, so it never reaches
	''' the Fault logger.
	''' </summary>
	Private Function SaveState(ByVal fileName As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("SaveState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), "GL.Reconciliation", New Object() {fileName}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
 Try
		Dim recSave As New ReconciliationSave
		Try
				' Each amount is read through decNull with 0 as the fallback value. A combo with
				' no selection leaves its ID field at the value it had on the new
				' ReconciliationSave.
				recSave.BankFeeAmount = AlmeVo.xNullFunctions.decNull(txtBankFees.Text, 0, True, Nothing)
				If cmbBankFeeCC.SelectedItem IsNot Nothing Then recSave.BankFeeCCID = AlmeVo.xNullFunctions.iNull(CType(cmbBankFeeCC.SelectedItem, ComboObj).ID, 0, True)
				If cmbBankFeeGLAccount.SelectedItem IsNot Nothing Then recSave.BankFeePCID = AlmeVo.xNullFunctions.iNull(CType(cmbBankFeeGLAccount.SelectedItem, ComboObj).ID, 0, True)
				recSave.InterestAmount = AlmeVo.xNullFunctions.decNull(txtInterestEarned.Text, 0, True, Nothing)
				recSave.InterestCCs = mARCCTotals
				If cmbInterestGLAccount.SelectedItem IsNot Nothing Then recSave.InterestFeePCID = AlmeVo.xNullFunctions.iNull(CType(cmbInterestGLAccount.SelectedItem, ComboObj).ID, 0, True)
				recSave.StatementAmount = AlmeVo.xNullFunctions.decNull(txtStatementBalance.Text, 0, True, Nothing)
				recSave.StatementDate = dtpStatementDate.Value


				' Save the current set of checked items
				For Each cRow As DataGridViewRow In dgChecks.AllRows
					' Column 0 holds the row's check box; only checked rows are recorded.
					If dgChecks.GetCellValue(cRow, 0) Then
						' A check row may carry several GL IDs, and every one of them is saved.
						For Each glID As Integer In CType(cRow.Tag, ReconciliationItem).GLIDS
							recSave.ReconciliationItems.Add(AlmeVo.xNullFunctions.iNull(glID, 0, True))
						Next
					End If
				Next

				' Save the current set of checked items
				For Each cRow As DataGridViewRow In dgDeposits.AllRows
					If dgDeposits.GetCellValue(cRow, 0) Then
						If TypeOf cRow.Tag Is ReconciliationItem Then
							For Each glID As Integer In CType(cRow.Tag, ReconciliationItem).GLIDS
								recSave.ReconciliationItems.Add(AlmeVo.xNullFunctions.iNull(glID, 0, True))
							Next
						ElseIf TypeOf cRow.Tag Is ReconciliationDepositSlip Then
							' For a deposit slip, only the first GL ID of each of its items is
							' saved; LoadState and UpdateOtherRows also match deposits on
							' GLIDS(0).
							For Each rItem As ReconciliationItem In CType(cRow.Tag, ReconciliationDepositSlip).ReconciliationItems
								recSave.ReconciliationItems.Add(AlmeVo.xNullFunctions.iNull(rItem.GLIDS.Item(0), 0, True))
							Next
						End If
					End If
				Next

				recSave.HideTransactionsAfterStatementDate = chkHide.Checked
				recSave.CombineDeposits = chkCombineDeposits.Checked
				recSave.AccountID = mAccountID
				recSave.Documents = mDocuments
				' Auto reconciliation items are saved by the popup itself, separately from the
				' file written here.
				If bEnableAutoRecItems Then fRecPopup.SaveItems()

				' FileMode.Create replaces any existing file at this path.
				Using strm As New FileStream(fileName, FileMode.Create, FileAccess.ReadWrite)
					Dim bFormat As New BinaryFormatter
					' BinaryFormatter writes the whole object graph, so ReconciliationSave and
					' every object it references must be serializable.
					bFormat.Serialize(strm, recSave)
					strm.Flush()
					strm.Close()
					strm.Dispose()
				End Using
			Catch ex As Exception
				MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
				Return False
			End Try
		Return True
 Catch ex As Exception
	LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("SaveState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), ex)
 Throw
 Finally
  sw.Stop()
  LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("SaveState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), sw.ElapsedMilliseconds, "GL.Reconciliation")
 End Try
	End Function

	''' <summary>
	''' Restores a reconciliation written by SaveState. Returns False if the file belongs to another
	''' account or if any step fails; failures are shown in a message box rather than rethrown.
	''' </summary>
	Private Function LoadState(ByVal fileName As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("LoadState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), "GL.Reconciliation", New Object() {fileName}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
 Try
		Try

			Dim recSave As ReconciliationSave
			Using strm As New FileStream(fileName, FileMode.Open, FileAccess.Read)
				Dim bFormat As New BinaryFormatter()
				' The binder controls how type names stored in the file are resolved to types
				' during deserialization.
				bFormat.Binder = New CustomFormatBinder
				' Deserialize returns Object and the assignment converts it implicitly; if the
				' file holds another type, the resulting exception is caught below.
				recSave = bFormat.Deserialize(strm)
				strm.Flush()
				strm.Close()
				strm.Dispose()
			End Using

			' The account check runs before any control is changed, so a rejected file leaves the
			' form as it was.
			If recSave.AccountID <> mAccountID Then
				MsgBox("The reconciliation record Is For another account And cannot be reloaded.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
				Return False
			End If

			txtBankFees.Text = recSave.BankFeeAmount
			' Combo entries are matched by ID. When no entry matches, the combo keeps its current
			' selection.
			For Each cboObj As ComboObj In cmbBankFeeCC.Items
				If cboObj.ID = recSave.BankFeeCCID Then
					cmbBankFeeCC.SelectedItem = cboObj
					Exit For
				End If
			Next
			For Each cboObj As ComboObj In cmbBankFeeGLAccount.Items
				If cboObj.ID = recSave.BankFeePCID Then
					cmbBankFeeGLAccount.SelectedItem = cboObj
					Exit For
				End If
			Next
			txtInterestEarned.Text = recSave.InterestAmount.ToString
			For Each cboObj As ComboObj In cmbInterestGLAccount.Items
				If cboObj.ID = recSave.InterestFeePCID Then
					cmbInterestGLAccount.SelectedItem = cboObj
					Exit For
				End If
			Next
			txtStatementBalance.Text = recSave.StatementAmount.ToString
			dtpStatementDate.Value = recSave.StatementDate
			chkHide.Checked = recSave.HideTransactionsAfterStatementDate
			chkCombineDeposits.Checked = recSave.CombineDeposits
			' Lets pending UI messages be processed, including events raised by the control
			' changes made above, before the grids are read.
			Application.DoEvents()
			mARCCTotals = recSave.InterestCCs
			Dim iCounter As Integer = 0
			' Waits for the auto reconciliation worker, but gives up after 5000 passes. After that
			' the method continues even if the worker is still busy.
			While bwAutoRec.IsBusy
				Application.DoEvents()
				iCounter += 1
				If iCounter > 5000 Then Exit While
			End While
			' Now retrieve the reconciliation items that the user has chosen at the selected statement date
			Dim gChecks As New List(Of DataGridViewRow)
			For Each cRow As DataGridViewRow In dgChecks.AllRows
				gChecks.Add(cRow)
			Next
			For Each cRow As DataGridViewRow In gChecks
				For Each glID As Integer In CType(cRow.Tag, ReconciliationItem).GLIDS
					' A check row is checked if any one of its GL IDs was saved. Rows with no
					' match are left as they are, not unchecked.
					If recSave.ReconciliationItems.Contains(AlmeVo.xNullFunctions.iNull(glID, 0, True)) Then
						dgChecks.SetCellValue(cRow, 0, True)
					End If
				Next
			Next
			Dim gDeposits As New List(Of DataGridViewRow)
			For Each cRow As DataGridViewRow In dgDeposits.AllRows
				gDeposits.Add(cRow)
			Next

			For Each cRow As DataGridViewRow In gDeposits
				If TypeOf cRow.Tag Is ReconciliationItem Then
					' A single deposit item is matched only on its first GL ID, the same ID that
					' SaveState stores for deposits.
					If recSave.ReconciliationItems.Contains(CType(cRow.Tag, ReconciliationItem).GLIDS.Item(0)) Then
						dgDeposits.SetCellValue(cRow, 0, True)
					End If
				ElseIf TypeOf cRow.Tag Is ReconciliationDepositSlip Then
					' A deposit slip is checked as soon as any one of its items matches; Exit For
					' skips the remaining items.
					For Each recItem As ReconciliationItem In CType(cRow.Tag, ReconciliationDepositSlip).ReconciliationItems
						If recSave.ReconciliationItems.Contains(recItem.GLIDS.Item(0)) Then
							dgDeposits.SetCellValue(cRow, 0, True)
							Exit For
						End If
					Next
				End If
			Next

			mDocuments = recSave.Documents
			SetupDocumentButton()
			btnAttachDocument.Refresh()
			' Recomputes the reconciled balance now that the restored checks and amounts are in
			' place.
			UpdateReconciledBalance()
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
			Return False
		End Try
		Return True
 Catch ex As Exception
	LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("LoadState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), ex)
 Throw
 Finally
  sw.Stop()
  LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("LoadState", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String)}, Nothing), sw.ElapsedMilliseconds, "GL.Reconciliation")
 End Try
	End Function

	''' <summary>
	''' Reads the ledger balance for mAccountID as of the statement date into mCurBalance, then
	''' starts the bank-balance worker. Returns False, with erMsg filled in and shown, if the query
	''' fails.
	''' </summary>
	Private Function GetCurrentBalance(ByRef erMsg As String) As Boolean
		LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("GetCurrentBalance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), "GL.Reconciliation", New Object() {erMsg}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
 Try
		Dim strSQL As String = ""
		Dim ds As New DataSet
		Dim dtComp As Date
		' The time is set to 23:59:59 on the statement day, so transactions at any time on that
		' day fall on or before the cutoff.
		strSQL = "EXEC [GetCurrentStatementBalance] " &
		 xNullFunctions.iNull(mAccountID, 1, True) & ", " &
		 xNullFunctions.dNull(New Date(dtpStatementDate.Value.Year, dtpStatementDate.Value.Month, dtpStatementDate.Value.Day, 23, 59, 59), 1, True)
		If Globals.DT.SelectFill(strSQL, "CurrentBalance", ds, erMsg) = False Then
			MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
			Return False
		End If
		' When several rows come back, the last one wins; when none come back, mCurBalance keeps
		' its previous value.
		For Each dr As DataRow In ds.Tables("CurrentBalance").Rows
			mCurBalance = xNullFunctions.decNull(dr.Item("CurrentBalance"), 0, True, Nothing)
		Next
		' The worker date is the statement date with its time removed when that date is before
		' today, and today otherwise. A statement date of yesterday 15:00 gives yesterday 00:00; a
		' future statement date gives today.
		dtComp = Today
		If dtpStatementDate.Value < Today Then dtComp = CType(dtpStatementDate.Value.ToShortDateString, Date)
		bwGetBankBalance = New BackgroundWorker
		' The worker is started without waiting, so this method returns True before the bank
		' balance is known.
		bwGetBankBalance.RunWorkerAsync(dtComp)
		Return True
 Catch ex As Exception
	LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("GetCurrentBalance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), ex)
 Throw
 Finally
  sw.Stop()
  LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("GetCurrentBalance", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(String).MakeByRefType}, Nothing), sw.ElapsedMilliseconds, "GL.Reconciliation")
 End Try
	End Function

	''' <summary>
	''' For each row in archanged, copies that row's check state to every other deposit row that
	''' shares one of its GL IDs or its nonzero DepositID. Only the rows passed in are used as
	''' sources, so a row that is synced here does not pass its state on to further rows.
	''' </summary>
	Private Function UpdateOtherRows(ByVal archanged As ArrayList)
		LoggingService.MethodTimeLogger.Enter(GetType(frmReconciliation).GetMethod("UpdateOtherRows", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(ArrayList)}, Nothing), "GL.Reconciliation", New Object() {archanged}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
 Try
		Try
			' The flag stays True while rows are being changed, and it is cleared on both the
			' success path and the failure path.
			mBUpdatingRows = True
			Dim rowsUpdated As New ArrayList
			rowsUpdated = New ArrayList
			For count = 0 To archanged.Count - 1
				Dim changedRow As DataGridViewRow = CType(archanged.Item(count), DataGridViewRow)
				Dim changedRowGLs As New ArrayList
				Dim changedRowDeposit As Integer = 0
				' A single item contributes all of its GL IDs. A deposit slip contributes only the
				' first GL ID of each of its items.
				If TypeOf changedRow.Tag Is ReconciliationItem Then
					For Each gl As Integer In CType(changedRow.Tag, ReconciliationItem).GLIDS
						changedRowGLs.Add(CType(gl, Integer))
					Next
					changedRowDeposit = CType(changedRow.Tag, ReconciliationItem).DepositID
				ElseIf TypeOf changedRow.Tag Is ReconciliationDepositSlip Then
					For Each rec As ReconciliationItem In CType(changedRow.Tag, ReconciliationDepositSlip).ReconciliationItems
						changedRowGLs.Add(rec.GLIDS.Item(0))
					Next
					changedRowDeposit = CType(changedRow.Tag, ReconciliationDepositSlip).DepositID
				End If

				' Find all rows with the same GLID; these are the rows to keep in sync
				For Each cRow As DataGridViewRow In dgDeposits.AllRows
					Dim wasSynced As Boolean = False
					Dim deposit As Integer = 0
					If cRow IsNot changedRow Then
						If TypeOf cRow.Tag Is ReconciliationItem Then
							' The state is copied only when it differs, which avoids setting cells
							' that already match.
							If changedRowGLs.Contains(CType(cRow.Tag, ReconciliationItem).GLIDS.Item(0)) AndAlso Not dgDeposits.GetCellValue(cRow, 0) = dgDeposits.GetCellValue(changedRow, 0) Then
								dgDeposits.SetCellValue(cRow, 0, dgDeposits.GetCellValue(changedRow, 0))
								rowsUpdated.Add(cRow)
								wasSynced = True
							End If
							deposit = CType(cRow.Tag, ReconciliationItem).DepositID
						ElseIf TypeOf cRow.Tag Is ReconciliationDepositSlip Then
							For Each rec As ReconciliationItem In CType(cRow.Tag, ReconciliationDepositSlip).ReconciliationItems
								If changedRowGLs.Contains(rec.GLIDS.Item(0)) AndAlso Not dgDeposits.GetCellValue(cRow, 0) = dgDeposits.GetCellValue(changedRow, 0) Then
									dgDeposits.SetCellValue(cRow, 0, dgDeposits.GetCellValue(changedRow, 0))
									rowsUpdated.Add(cRow)
									wasSynced = True
								End If
							Next
							deposit = CType(cRow.Tag, ReconciliationDepositSlip).DepositID
						End If
						' This is a fallback grouping by deposit. For example, if the changed row
						' has DepositID 42 and another row with DepositID 42 shares none of its GL
						' IDs, that row still receives the changed row's state. A DepositID of 0
						' means there is no group, so no fallback applies.
						If Not wasSynced And Not changedRowDeposit = 0 AndAlso deposit = changedRowDeposit Then
							If Not dgDeposits.GetCellValue(cRow, 0) = dgDeposits.GetCellValue(changedRow, 0) Then
								dgDeposits.SetCellValue(cRow, 0, dgDeposits.GetCellValue(changedRow, 0))
								If Not rowsUpdated.Contains(cRow) Then rowsUpdated.Add(cRow)
							End If
						End If
					End If
				Next
			Next
			mBUpdatingRows = False
		Catch ex As Exception
			' The error is shown here and not rethrown, so the outer Fault logger is not reached
			' for failures that occur inside this block.
			mBUpdatingRows = False
			MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
		End Try
 Catch ex As Exception
	LoggingService.MethodTimeLogger.Fault(GetType(frmReconciliation).GetMethod("UpdateOtherRows", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(ArrayList)}, Nothing), ex)
 Throw
 Finally
  sw.Stop()
  LoggingService.MethodTimeLogger.Log(GetType(frmReconciliation).GetMethod("UpdateOtherRows", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(ArrayList)}, Nothing), sw.ElapsedMilliseconds, "GL.Reconciliation")
 End Try
	End Function

#End Region

#Region " Designer Declarations "

#End Region

End Class
