' Copies a budget edited in a grid back to the budget object and keeps the grid's row and category
' totals current. Save first runs IsValidated, then copies the header fields from the form
' controls into curBudget. It rebuilds the budget lines from the rows of mDT and calls the
' budget's own Save. ComputeTotal sums the twelve month columns of one grid row into "Budget
' Total", and it can then refresh the income and expense totals. When category headers are shown,
' it also calls ComputeSubTotals, which rewrites that category's subtotal rows from its account
' rows. Each method reports its entry and elapsed time to MethodTimeLogger.
Imports System.Reflection
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports LoggingService

Partial Public Class frmBudgeting
	Inherits DevExpress.XtraEditors.XtraForm

	''' <summary>
	''' Returns False when validation fails or the budget's Save fails. The failure message is shown
	''' even when bSuppressMessages is True, because the flag only hides the success message. On
	''' success it disables both save buttons and sets mState to Standard.
	''' </summary>
	Private Function Save(ByVal bSuppressMessages As Boolean) As Boolean

		Dim method As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(method, "GL.Budgeting", New Object() {bSuppressMessages}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
				Dim msg As String = ""

				If IsValidated() Then

					With curBudget

						'New Budget?
						' AKA dupeing a budget, but with a different year?
						' we need to pass in the client ID as this class does not
						
						Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
						Cursor.Show()

						' Year goes through iNull on text that IsValidated has already checked to
						' lie between 1980 and 3000.
						.ClientID = curClient.ClientID
						.Name = txtName.Text
						.Note = txtNote.Text
						.Year = iNull(txtYear.Text)
						.Approved = chkApproved.Checked
						.Locked = chkLocked.Checked

						'clear out the budget lines
						.BudgetLines.Clear()

						' Lines are rebuilt from scratch after the Clear above. Rows whose
						' AccountID is zero or negative are skipped, and this includes the -2
						' subtotal rows that ComputeSubTotals maintains.
						For Each dr As DataRow In mDT.Rows
							If (iNull(dr.Item("AccountID")) > 0) Then
								Dim AcctID As Integer = 0
								Dim CCenterID As Integer = 0
								Dim bSaveItems As Boolean = False
								'New Budget Line

								AcctID = iNull(dr.Item("AccountID"))
								CCenterID = iNull(dr.Item("CostCenterID"))

								Dim oBL As New Common_Objects.BudgetLine
								oBL.AccountID = AcctID
								oBL.BudgetID = curBudget.BudgetID
								oBL.CostCenterID = CCenterID
								oBL.Note = sNull(dr.Item("Note"))

								'EMPTY Existing (if any) Budget Items
								oBL.BudgetItems.Clear()

								' Month columns are named Month0 through Month11, and only
								' non-zero amounts become items. For example, a row with 500 in
								' Month0, 250 in Month3 and zeros elsewhere yields two items, with
								' Month 0 and Month 3.
								For iCounter As Integer = 0 To 11
									'Add a new budget item
									'New Item
									Dim oBI As New Common_Objects.BudgetItem
									With oBI
										.Amount = decNull(dr.Item("Month" & CStr(iCounter)))
										.BudgetLineID = oBL.BudgetLineID
										.BudgetID = curBudget.BudgetID
										.Month = iCounter
									End With

									If oBI.Amount <> 0 Then
										oBL.BudgetItems.Add(oBI)
										bSaveItems = True
									End If
								Next iCounter

								' A line whose twelve months are all zero is not added, so its
								' Note is not saved either.
								If bSaveItems Then

									'add in the budget items HERE!!
									curBudget.BudgetLines.Add(oBL)

								End If

							End If
						Next

						'Save
						If Not .Save(msg) Then
							' The wait cursor set before the save is restored on this failure path
							' as well as on the success path.
							Me.Cursor = System.Windows.Forms.Cursors.Default
							Cursor.Show()

							MsgBox("This budget did not save for the following reason:  " & msg, MsgBoxStyle.Exclamation, "Save Error")
							Return False
						End If

						Me.Cursor = System.Windows.Forms.Cursors.Default
						Cursor.Show()

						bbiSave.Enabled = False
						btnSave.Enabled = False

						mState = ObjectStates.Standard

						If Not bSuppressMessages Then
							MsgBox("This budget was saved.", MsgBoxStyle.Information, "Budget Saved")
						End If

					End With

				Else
					Return False
				End If

				Me.Cursor = System.Windows.Forms.Cursors.Default
				Cursor.Show()

				Return True

		Catch ex As Exception
			MethodTimeLogger.Fault(method, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Budgeting")
		End Try

	End Function

	''' <summary>
	''' Checks run in order: a client is selected, the year is not blank, "1/1/" plus the year
	''' parses as a date, and the year is between 1980 and 3000. The first check that fails shows a
	''' message, focuses its control and returns False. For example, "abc" fails the IsDate check,
	''' while "1975" passes it but fails the range check.
	''' </summary>
	Private Function IsValidated() As Boolean

		Dim method As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(method, "GL.Budgeting", False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
				If cboClients.SelectedItem Is Nothing Then
					MsgBox("You must first select a client.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
					cboClients.Focus()
					Return False
				ElseIf txtYear.Text.Trim = "" Then
					MsgBox("You must first select a budget year.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
					txtYear.Focus()
					Return False
				ElseIf Not IsDate("1/1/" & txtYear.Text) Then
					MsgBox("You must first enter a valid budget year.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
					txtYear.Focus()
					Return False
				ElseIf iNull(txtYear.Text) < 1980 Or iNull(txtYear.Text) > 3000 Then
					MsgBox("You must first enter a valid budget year.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
					txtYear.Focus()
					Return False
				Else
					Return True
				End If
		Catch ex As Exception
			MethodTimeLogger.Fault(method, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Budgeting")
		End Try

	End Function

	Private Sub ComputeTotal(ByVal RowIndex As Integer, ByVal bCalcTotals As Boolean)

		'Get THIS totals for the row
		'w/e - update REAL total

		Dim method As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(method, "GL.Budgeting", New Object() {RowIndex, bCalcTotals}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
				Try
					Dim iCatID As Integer = 0
					' A negative row handle, or a handle with no DataRow, exits early. The outer
					' Finally still runs, so the timing is logged.
					If RowIndex < 0 Or gvBudget.GetDataRow(RowIndex) Is Nothing Then
						Exit Sub
					End If

					iCatID = iNull(gvBudget.GetDataRow(RowIndex).Item("CategoryID"))

					Me.gvBudget.BeginDataUpdate()

					' For example, 100 in Month0, 200 in Month5 and zeros elsewhere give a Budget
					' Total of 300.
					Dim mAmt As Decimal = 0
					Dim dr As DataRow = gvBudget.GetDataRow(RowIndex)
					For iCount As Integer = 0 To 11
						mAmt += decNull(dr.Item("Month" & iCount.ToString))
					Next iCount

					If mAmt <> 0 Then
						dr.Item("Budget Total") = mAmt
					Else
						dr("Budget Total") = 0
					End If

					Me.gvBudget.EndDataUpdate()
					Me.gvBudget.RefreshData()

					If bCalcTotals Then
						ComputeIncomeExpenseTotals(12)
					End If

					' Subtotals are recomputed only when the category header button is down and
					' the row belongs to a category.
					If bmiShowCategoryHeaders.Down And iCatID > 0 Then
						ComputeSubTotals(iCatID)
					End If

				Catch
				End Try
		Catch ex As Exception
			MethodTimeLogger.Fault(method, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Budgeting")
		End Try

	End Sub

	Private Sub ComputeSubTotals(ByVal catid As Integer)

		Dim method As MethodBase = MethodBase.GetCurrentMethod()
		MethodTimeLogger.Enter(method, "GL.Budgeting", New Object() {catid}, False)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
				If bmiShowCategoryHeaders.Down Then

				Me.gvBudget.BeginDataUpdate()

				Dim dt As DataTable = mDT

				'get the subtotal row for this categoryid
				Dim rows As DataRow() = dt.Select("AccountID = -2 AND CategoryID = " & iNull(catid, 1))

				For Each row As DataRow In rows
					Dim icounter As Integer = 0

					'set blanks
					Dim curdr As DataRow = row
					'curdr is the current datarow
					curdr.Item("Budget Total") = 0R
					For icounter = 0 To 11
						curdr.Item("Month" & icounter) = 0.0F
					Next

					'iterate through and add up all the ACCOUNT lines for this category
					Dim acctrows As DataRow() = dt.Select("AccountID > 0 AND CategoryID = " & iNull(catid, 1))
					' Only rows with AccountID above 0 are summed, so subtotal rows are never
					' added into themselves. The total adds each account's Budget Total, which
					' ComputeTotal keeps equal to that row's month sum.
					For Each acctrow As DataRow In acctrows
						curdr.Item("Budget Total") += decNull(acctrow.Item("Budget Total"))

						For icounter = 0 To 11
							curdr.Item("Month" & icounter) += decNull(acctrow.Item("Month" & icounter))
						Next
					Next

				Next

				Me.gvBudget.EndDataUpdate()

				End If
		Catch ex As Exception
			MethodTimeLogger.Fault(method, ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "GL.Budgeting")
		End Try

	End Sub


End Class
