' Builds a new budget for a chosen client and fiscal year from that client's posted general-ledger
' actuals. Choosing a client fills the period list with fiscal years, starting from the current
' one and going back to the year of the client's first posting. Next checks the inputs, asks for a
' budget name and runs the CalculateBudgetAmount stored procedure, loading each result into a
' numbered table of one DataSet. Table "0" supplies the account and cost-centre pairs, and tables
' "1" upward supply the amounts. These are optionally scaled, signed, spread over months and saved
' as a Budget whose ID the caller reads after an OK result.
Imports System.Data.OleDb
Imports DevExpress.XtraEditors
Imports SharedObjects
Imports AlmeVo.xNullFunctions
Imports AlmeVo.ToolTips
Imports AlmeVo.BuildParam
Imports CaliberData
Imports LoggingService

Public Class frmBudgetFromActuals
	''' <summary>
	''' Stays 0 until CreateBudget has finished both saves, so a caller should read NewBudgetID only
	''' after the dialog returns OK.
	''' </summary>
	Private mNewBudgetID As Integer = 0

	Public Sub New(ByVal clnts As ArrayList, ByVal selClientID As Integer)
		' This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.Icon = Globals.Favicon

		' Add any initialization after the InitializeComponent() call.
		cmbClients.Items.Clear()
		Dim selClient As Common_Objects.Client = Nothing
		' Each element of clnts is cast to Client by the For Each, so the list must hold only
		' Client objects.
		For Each cln As Common_Objects.Client In clnts
			cmbClients.Items.Add(cln)
			If selClientID = cln.ClientID Then selClient = cln
		Next
		' When no client matches selClientID, nothing is selected and the period list stays empty
		' until the user picks a client.
		If Not selClient Is Nothing Then cmbClients.SelectedItem = selClient

		' The default budget year is the current year in January or February, and the following
		' year from March onward.
		If Date.Today.Month < 3 Then
			txtYear.Text = Date.Today.Year
		Else
			txtYear.Text = Date.Today.AddYears(1).Year
		End If
	End Sub

	Public ReadOnly Property NewBudgetID() As Integer
		Get
			Return mNewBudgetID
		End Get
	End Property


	Private Sub frmBudgetFromActuals_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "GL.Budgeting.Budget From Actuals", New Object() {sender, e}, False)
		Dim functionTimer = Stopwatch.StartNew()
		Try

			' A first period is picked only when the list already has items; otherwise it is
			' filled by the client selection handler.
			If cboPeriods.Items.Count > 0 Then cboPeriods.SelectedIndex = 0
		Catch ex As Exception
			MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			functionTimer.Stop()
			MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), functionTimer.ElapsedMilliseconds, "GL.Budgeting.Budget From Actuals")
		End Try
	End Sub

	Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
		MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "GL.Budgeting.Budget From Actuals", New Object() {sender, e}, False)
		Dim functionTimer = Stopwatch.StartNew()
		Try

			Dim erMsg As String = ""
			' On failure the message is shown and the form stays open so the user can correct the
			' inputs; on success, setting DialogResult closes a modally shown form.
			If Not CreateBudget(erMsg) Then
				MsgBox(erMsg, MsgBoxStyle.Exclamation, "Error")
			Else
				DialogResult = DialogResult.OK
			End If
		Catch ex As Exception
			MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			functionTimer.Stop()
			MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), functionTimer.ElapsedMilliseconds, "GL.Budgeting.Budget From Actuals")
		End Try
	End Sub

	Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
		MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "GL.Budgeting.Budget From Actuals", New Object() {sender, e}, False)
		Dim functionTimer = Stopwatch.StartNew()
		Try

			DialogResult = DialogResult.Cancel
		Catch ex As Exception
			MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			functionTimer.Stop()
			MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), functionTimer.ElapsedMilliseconds, "GL.Budgeting.Budget From Actuals")
		End Try
	End Sub

	''' <summary>
	''' Checks the inputs, gathers actuals and saves the new budget, returning False with the reason
	''' in erMsg on any failure. An exception inside the inner Try is also returned as False rather
	''' than thrown.
	''' </summary>
	Private Function CreateBudget(ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "GL.Budgeting.Budget From Actuals", New Object() {erMsg}, False)
		Dim functionTimer = Stopwatch.StartNew()
		Try
			Try

				Dim clientID As Integer = 0
				Dim clientName As String = ""
				If Not cmbClients.SelectedItem Is Nothing Then
					clientID = DirectCast(cmbClients.SelectedItem, Common_Objects.Client).ClientID
					clientName = DirectCast(cmbClients.SelectedItem, Common_Objects.Client).Name

				Else
					erMsg = "No client has beend selected."
					Return False
				End If

				Dim startDate As Date
				If Not cboPeriods.SelectedItem Is Nothing Then
					' The period's Tag holds the first day of a fiscal year, as built in
					' cmbClients_SelectedIndexChanged.
					startDate = CDate(DirectCast(cboPeriods.SelectedItem, ComboObj).Tag)
				Else
					erMsg = "No period has been selected."
					Return False
				End If

				If txtYear.Text = "" Then
					erMsg = "You have not entered an valid budget year, please try again."
					Return False
				End If

				Try
					' Parsing only proves the text is an integer that Date accepts as a year (1 to
					' 9999); yearStart itself is not used afterwards.
					Dim yearStart As New Date(Integer.Parse(txtYear.Text.Trim), 1, 1)
				Catch ex As Exception
					erMsg = "You have entered an invalid budget year, please try again."
					Return False
				End Try

				Dim budgetName As String = clientName & " " & txtYear.Text.Trim & " Budget"
				budgetName = InputBox("Please enter a name for this budget.", "Name", budgetName)
				' InputBox returns an empty string on Cancel, and also when the user clears the
				' name, so both cases end the operation.
				If budgetName = "" Then
					erMsg = "User canceled operation."
					Return False
				End If

				Application.DoEvents()
				Dim params As New ArrayList
				Dim actualTotals As New DataSet

				If rdoSplitEven.Checked Then

					'Run for entire year
					Dim endDate As Date = startDate.AddYears(1).AddDays(-1)
					' The end is one day short of a year after the start, set to 23:59:59 so
					' postings timed during the last day still count. For example, a start of 1
					' July gives an end of 30 June the next year at 23:59:59.
					endDate = New Date(endDate.Year, endDate.Month, endDate.Day, 23, 59, 59)

					params.Add(BuildParam(OleDbType.Integer, clientID, "@ClientID", ParameterDirection.Input, 0))
					params.Add(BuildParam(OleDbType.Date, startDate, "@StartDate", ParameterDirection.Input, 0))
					params.Add(BuildParam(OleDbType.Date, endDate, "@EndDate", ParameterDirection.Input, 0))

					Dim prams As OleDbParameter() = params.ToArray(GetType(OleDbParameter))
					If Not Common_Objects.Globals.DT.ExecuteSPFill("[CalculateBudgetAmount]", prams, "0", actualTotals, erMsg) Then
						Return False
					End If

					'copy the original table to a table named "1" to prevent errors
					Dim dt1 As New DataTable("1")
					' The amounts loop reads tables from index 1 upward, so this copy lets
					' split-even mode use the whole-year totals as its single amounts table.
					dt1 = actualTotals.Tables("0").Copy
					dt1.TableName = "1"
					actualTotals.Tables.Add(dt1)

					actualTotals.AcceptChanges()

				Else

					'Run for each month of the year
					Dim endDate As Date = startDate.AddYears(1).AddDays(-1)
					endDate = New Date(endDate.Year, endDate.Month, endDate.Day, 23, 59, 59)

					params.Add(BuildParam(OleDbType.Integer, clientID, "@ClientID", ParameterDirection.Input, 0))
					params.Add(BuildParam(OleDbType.Date, startDate, "@StartDate", ParameterDirection.Input, 0))
					params.Add(BuildParam(OleDbType.Date, endDate, "@EndDate", ParameterDirection.Input, 0))

					Dim prams As OleDbParameter() = params.ToArray(GetType(OleDbParameter))
					' In monthly mode table "0" still holds whole-year results; it only supplies
					' the account and cost-centre pairs, while the monthly tables supply the
					' amounts.
					If Not Common_Objects.Globals.DT.ExecuteSPFill("[CalculateBudgetAmount]", prams, "0", actualTotals, erMsg) Then
						Return False
					End If

					' Each pass adds a table named "1" to "12"; the name later becomes the item's
					' month index.
					For j As Integer = 1 To 12

						' Fiscal-year starts are always the 1st of a month, so this end is the
						' last day of the current month.
						Dim endDate2 As Date = startDate.AddMonths(1).AddDays(-1)
						endDate2 = New Date(endDate2.Year, endDate2.Month, endDate2.Day, 23, 59, 59)

						prams = New ArrayList From {
						BuildParam(OleDbType.Integer, clientID, "@ClientID", ParameterDirection.Input, 0),
						BuildParam(OleDbType.Date, startDate, "@StartDate", ParameterDirection.Input, 0),
						BuildParam(OleDbType.Date, endDate2, "@EndDate", ParameterDirection.Input, 0)
					}.ToArray(GetType(OleDbParameter))

						If Not Common_Objects.Globals.DT.ExecuteSPFill("[CalculateBudgetAmount]", prams, j.ToString, actualTotals, erMsg) Then
							Return False
						End If
						' Moves the start forward so the next pass covers the following month.
						startDate = startDate.AddMonths(1)
						Application.DoEvents()
					Next

				End If

				'Create new budget
				Dim newBud As New Common_Objects.Budget

				newBud.Approved = False
				newBud.ClientID = clientID
				newBud.Locked = False
				newBud.Name = budgetName
				newBud.Year = iNull(txtYear.Text, 0, True)

				' This first save comes before any line is built so newBud.BudgetID can be copied
				' into the lines and items; the second save stores those lines.
				If Not newBud.Save(erMsg) Then
					Return False
				End If

				For Each row As DataRow In actualTotals.Tables("0").Rows
					Application.DoEvents()
					Dim incAccount As Boolean = True
					' IsIncomeExpense returns False for income and expense types, so with the box
					' checked only income and expense accounts are kept.
					If chkIncExpOnly.Checked AndAlso IsIncomeExpense(sNull(row.Item("AccountType"), 0, True)) Then incAccount = False

					If incAccount Then
						'Create new budget Line
						Dim newline As New Common_Objects.BudgetLine
						newline.AccountID = iNull(row.Item("AccountID"), 0, True)
						newline.BudgetID = newBud.BudgetID
						newline.CostCenterID = iNull(row.Item("CostCenterID"), 0, True)

						' This loops over a single table in split-even mode and over twelve
						' monthly tables in monthly mode.
						For tcount = 1 To actualTotals.Tables.Count - 1
							Dim budgetTable As DataTable = actualTotals.Tables(tcount)
							Dim rows As DataRow() = budgetTable.Select("AccountID = " & iNull(newline.AccountID, 1, True) & " AND CostCenterID = " & iNull(newline.CostCenterID, 1, True))
							For Each row2 In rows


								' The percentage scales the amount in place, rounded to cents; for
								' example 10 turns 1000.00 into 1100.00 and -500.00 into -550.00.
								' Every sign and DebitPositive branch uses the same formula.
								If nudChange.Value <> 0 Then
									'And add the percent change
									If decNull(row2.Item("BudgetAmount"), 0, True, Nothing) < 0 Then
										If bNull(row2.Item("DebitPositive"), 0, True) Then
											row2.Item("BudgetAmount") = Math.Round(row2.Item("BudgetAmount") * (1 + (nudChange.Value / 100)), 2)
										Else
											row2.Item("BudgetAmount") = Math.Round(row2.Item("BudgetAmount") * (1 + (nudChange.Value / 100)), 2)
										End If
									Else
										If bNull(row2.Item("DebitPositive"), 0, True) Then
											row2.Item("BudgetAmount") = Math.Round(row2.Item("BudgetAmount") * (1 + (nudChange.Value / 100)), 2)
										Else
											row2.Item("BudgetAmount") = Math.Round(row2.Item("BudgetAmount") * (1 + (nudChange.Value / 100)), 2)
										End If
									End If
								End If

								If rdoSplitEven.Checked Then
									'Split into monthly items
									Dim newItem As New Common_Objects.BudgetItem
									' When DebitPositive is true, both the monthly share and the
									' total are negated before they are stored as item amounts.
									Dim amt As Decimal = Math.Round(decNull(row2.Item("BudgetAmount"), 0, True, Nothing) / 12, 2) * IIf(bNull(row2.Item("DebitPositive"), 0, True), -1, 1)
									Dim total As Decimal = Math.Round(decNull(row2.Item("BudgetAmount"), 0, True, Nothing) * IIf(bNull(row2.Item("DebitPositive"), 0, True), -1, 1), 2)
									For month As Integer = 0 To 11
										newItem = New Common_Objects.BudgetItem
										newItem.Amount = amt
										newItem.BudgetID = newBud.BudgetID
										newItem.Month = month
										' The running remainder absorbs rounding. For example,
										' 1000.00 gives 83.33 a month, and after twelve
										' subtractions 0.04 is left, so the last month becomes
										' 83.37 and the year still sums to 1000.00.
										total = total - newItem.Amount
										'If last month of the year and total is not 0 then need to adjust for rounding issues
										If month = 11 AndAlso total <> 0 Then
											newItem.Amount += total
										End If
										' Months whose amount is zero are not stored.
										If newItem.Amount <> 0 Then newline.BudgetItems.Add(newItem)
									Next
								ElseIf rdoUseMonthly.Checked Then
									Dim newItem As New Common_Objects.BudgetItem
									' Table "1" maps to month 0, so monthly items use the same
									' zero-based months as split-even items.
									newItem.Month = iNull(budgetTable.TableName, 0, True) - 1
									newItem.Amount = decNull(row2.Item("BudgetAmount"), 0, True, Nothing) * IIf(bNull(row2.Item("DebitPositive"), 0, True), -1, 1)
									newItem.BudgetID = newBud.BudgetID
									If newItem.Amount <> 0 Then newline.BudgetItems.Add(newItem)
								End If
							Next
						Next

						'Save Budget Line
						If newline.BudgetItems.Count > 0 Then
							' A line whose every amount was zero is left out of the budget.
							newBud.BudgetLines.Add(newline)
						End If
					End If
				Next

				If Not newBud.Save(erMsg) Then
					Return False
				End If

				' The ID is set only after the second save succeeds, so a failed save leaves
				' NewBudgetID at 0.
				mNewBudgetID = newBud.BudgetID

			Catch ex As Exception
				' The exception text becomes the message that btnNext_Click shows to the user.
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch ex As Exception
			MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			functionTimer.Stop()
			MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), functionTimer.ElapsedMilliseconds, "GL.Budgeting.Budget From Actuals")
		End Try
	End Function

	''' <summary>
	''' Returns False for "income" or "expense", ignoring case and surrounding spaces, and True for
	''' any other type name.
	''' </summary>
	Private Function IsIncomeExpense(ByVal AccountTypename As String) As Boolean
		MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "GL.Budgeting.Budget From Actuals", New Object() {AccountTypename}, False)
		Dim functionTimer = Stopwatch.StartNew()
		Try

			Select Case AccountTypename.Trim.ToLower
				Case Is = "income"
					Return False
				Case Is = "expense"
					Return False
				Case Else
					Return True
			End Select
		Catch ex As Exception
			MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			functionTimer.Stop()
			MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), functionTimer.ElapsedMilliseconds, "GL.Budgeting.Budget From Actuals")
		End Try
	End Function

	Private Sub cmbClients_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbClients.SelectedIndexChanged
		MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "GL.Budgeting.Budget From Actuals", New Object() {sender, e}, False)
		Dim functionTimer = Stopwatch.StartNew()
		Try
			Try

				Dim sqlStr As String = ""
				' The previous period's start date is kept so the same fiscal year can be
				' reselected after the list is rebuilt for the new client.
				Dim lastSel As Date = #1/1/2000#
				Dim lastCombo As ComboObj = Nothing
				If Not cboPeriods.SelectedItem Is Nothing Then
					lastSel = CDate(DirectCast(cboPeriods.SelectedItem, ComboObj).Tag)
				End If
				cboPeriods.Items.Clear()

				'Check the client's fiscal year
				Dim client As Common_Objects.Client = DirectCast(cmbClients.SelectedItem, Common_Objects.Client)
				Dim fyStartDate As Date, fyEndDate As Date
				' A fiscal year starting in January is the calendar year. Otherwise the year taken
				' is the one that ends the day before this year's start month; for a July start,
				' that is 1 July last year to 30 June this year.
				If client.FYStartMonth = 1 Then
					fyEndDate = New Date(Date.Today.Year, 12, 31)
					fyStartDate = fyEndDate.AddDays(1).AddYears(-1)
				Else
					fyStartDate = New Date(Date.Today.Year, client.FYStartMonth, 1)
					fyEndDate = fyStartDate.AddDays(-1)
					fyStartDate = fyEndDate.AddDays(1).AddYears(-1)
				End If

				' A fiscal year that has already ended is moved forward a year. In September with
				' a July start, this gives 1 July this year to 30 June next year.
				If fyEndDate < Date.Today Then
					'We are set to the start and end dates of FY financial
					fyStartDate = fyStartDate.AddYears(1)
					fyEndDate = fyEndDate.AddYears(1)
				End If

				Dim newComb As New SharedObjects.ComboObj(0, "Fiscal Year: " & fyStartDate.ToShortDateString & " - " & fyEndDate.ToShortDateString, fyStartDate)
				cboPeriods.Items.Add(newComb)
				If lastSel = newComb.Tag Then lastCombo = newComb

				'Lets get the first date of the client
				Dim minDate As Date
				' The client's earliest general-ledger posting date sets how far back the list
				' reaches.
				sqlStr = "SELECT MIN(PostingDate) from GeneralLedger where ClientID = " & iNull(client.ClientID, 1, True)
				Dim erMsg As String = ""
				If Not Common_Objects.Globals.DT.SelectScalarObject(sqlStr, minDate, "d", erMsg) Then
					MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
					Exit Sub
				End If


				' The condition is checked before stepping back, so the oldest year listed is the
				' one whose start falls before the first posting. If the first posting comes after
				' the current year's start, only the current year is listed.
				Do While fyStartDate >= minDate
					fyEndDate = fyEndDate.AddYears(-1)
					fyStartDate = fyStartDate.AddYears(-1)

					newComb = New SharedObjects.ComboObj(0, "Fiscal Year: " & fyStartDate.ToShortDateString & " - " & fyEndDate.ToShortDateString, fyStartDate)
					cboPeriods.Items.Add(newComb)
					If lastSel = newComb.Tag Then lastCombo = newComb
				Loop
				' The previous period is reselected when the new list has the same start date;
				' otherwise the first item, the current fiscal year, is selected.
				If lastCombo Is Nothing Then
					cboPeriods.SelectedIndex = 0
				Else
					cboPeriods.SelectedItem = lastCombo
				End If
			Catch ex As Exception
				' Errors here are shown to the user instead of being thrown, and the period list
				' may be left partly filled.
				MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
			End Try
		Catch ex As Exception
			MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
			Throw
		Finally
			functionTimer.Stop()
			MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), functionTimer.ElapsedMilliseconds, "GL.Budgeting.Budget From Actuals")
		End Try
	End Sub
End Class
