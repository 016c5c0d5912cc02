' Loads a stored budget into the form's grid, keeps its totals in step and saves or restores the
' view toggles. LoadCurrentBudget copies the current budget's header fields into the editors. It
' merges each budget line's notes and monthly amounts into matching rows of the shared table mDT,
' then calls ComputeAllTotals and ApplyFilters. Last, it sets how far the grids can be edited from
' the approved and locked flags. ComputeAllTotals recomputes each account row's yearly total, the
' income-minus-expense net row and the summary labels, then calls ComputeSubTotals for each
' category. SaveSettings and LoadSettings write and read the same key=value lines in
' budgetsettings.ini, and SaveSettings writes nothing while bIsLoading is set.
Imports AlmeVo
Imports Common_Objects
Imports SharedObjects

Imports System.IO

Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Does nothing when curBudget is Nothing. Otherwise the grid stays read-only and bIsLoading
    ''' stays true while values are written, and both are released at the end. If mDT is Nothing it
    ''' clears bIsLoading and exits early, which leaves the grid read-only and Save disabled. Errors
    ''' are sent to the method time logger and rethrown, and the finally block logs the elapsed
    ''' time.
    ''' </summary>
    Private Sub LoadCurrentBudget(ByVal bReloading As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Budgeting", New Object() {bReloading}, False)
        Dim timer = Stopwatch.StartNew()
        Try
            Me.Text = "Budgeting"

            If Not curBudget Is Nothing Then
                gvBudget.OptionsBehavior.ReadOnly = True
                bIsLoading = True

                btnSave.Enabled = False
                txtYear.Text = curBudget.Year
                txtName.Text = curBudget.Name
                txtNote.Text = curBudget.Note
                chkApproved.Checked = curBudget.Approved
                chkLocked.Checked = curBudget.Locked
                ' The client choice and the name are frozen by the lock alone, while the year is
                ' frozen by either approval or the lock.
                cboClients.Enabled = Not chkLocked.Checked
                txtYear.ReadOnly = chkApproved.Checked Or chkLocked.Checked
                txtName.ReadOnly = chkLocked.Checked

                ' With a blank name the title is only the prefix and the client text; otherwise
                ' the name follows after a dash.
                Me.Text = "Budgeting:  " & cboClients.Text & IIf(txtName.Text <> "", " - " & txtName.Text, "")

                'DT has already been created.

                If Not mDT Is Nothing Then
                    'Load the details.
                    For Each lineItem As BudgetLine In curBudget.BudgetLines
                        ' Matching first looks for a row with both the same account and the same
                        ' cost center and takes the first hit. If there is none, it falls back to
                        ' the first row with the same account alone, so a line whose cost center
                        ' has no row of its own lands on its account's row.
                        Dim RowFoundIndex As Integer = -1
                        Dim rows() As DataRow = mDT.Select("AccountID = " & iNull(lineItem.AccountID, 1, True) & " AND CostCenterID = " & iNull(lineItem.CostCenterID, 1, True))
                        For Each row As DataRow In rows
                            RowFoundIndex = mDT.Rows.IndexOf(row)
                            Exit For
                        Next

                        ' A line whose account has no row at all keeps RowFoundIndex at -1, and
                        ' its note and amounts are not written anywhere.
                        If RowFoundIndex = -1 Then
                            rows = mDT.Select("AccountID = " & iNull(lineItem.AccountID, 1, True))
                            For Each row As DataRow In rows
                                RowFoundIndex = mDT.Rows.IndexOf(row)
                                Exit For
                            Next
                        End If

                        If RowFoundIndex >= 0 Then
                            Dim curRow As DataRow = mDT.Rows(RowFoundIndex)

                            ' Notes are added to, not replaced. A row holding "Rent" that receives
                            ' a line noted "Q1" ends up as "Rent, Q1", so several lines that map
                            ' to one row keep all of their notes.
                            Dim oldNote As String = sNull(curRow.Item("Note"), 0, True)
                            Dim newNote As String = lineItem.Note
                            If oldNote = "" Then
                                oldNote = newNote
                            Else
                                oldNote &= ", " & newNote
                            End If
                            curRow.Item("Note") = oldNote

                            'There is only one item for each month of each line.
                            For Each item As BudgetItem In lineItem.BudgetItems
                                ' ComputeAllTotals reads only the columns Month0 through Month11,
                                ' so an item's Month must be 0 to 11 for its amount to count in
                                ' the totals.
                                curRow.Item("Month" & item.Month) = item.Amount
                            Next
                        End If

                        'Compute the totals and net total.
                        Me.ComputeTotal(gvBudget.GetRowHandle(RowFoundIndex), False)
                    Next
                Else
                    'Bad - unable to load the account list.
                    bIsLoading = False
                    Exit Sub
                End If

                ' Totals are recomputed over every row only after all lines are merged, and
                ' ComputeAllTotals also clears bIsLoading.
                ComputeAllTotals()
                ApplyFilters()
                dgBudget.SetProperties(True, gvBudget, False, False)
                dgBudget.SetProperties(gvBudget)
                dgTotals.SetProperties(True, gvTotals, False, False)
                dgTotals.SetProperties(gvTotals)
                ' Both grids are opened up here and then restricted again below when the budget is
                ' locked, so the lock checks must stay after these lines.
                gvBudget.OptionsBehavior.ReadOnly = False
                gvBudget.OptionsBehavior.Editable = True
                gvTotals.OptionsBehavior.ReadOnly = True
                gvTotals.OptionsBehavior.Editable = True

                ' An approval implies a lock: an approved budget is always shown locked, and its
                ' lock box cannot be cleared.
                If chkApproved.Checked Then
                    chkLocked.Checked = True
                    chkLocked.Enabled = False
                Else
                    chkLocked.Enabled = True
                End If

                'Adjust the settings.
                If chkLocked.Checked Then
                    gvBudget.OptionsBehavior.ReadOnly = True
                    gvBudget.OptionsBehavior.Editable = False
                End If

                gvBudget.OptionsSelection.UseIndicatorForSelection = True
                gvBudget.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFocus
                gvBudget.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.True

                If chkLocked.Checked Then
                    gvTotals.OptionsBehavior.ReadOnly = True
                    gvTotals.OptionsBehavior.Editable = False
                End If

                gvTotals.OptionsSelection.UseIndicatorForSelection = False
                gvTotals.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
                gvTotals.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.True
                ' Column widths are copied by position so that the totals grid lines up under the
                ' budget grid. This needs gvTotals to have a column at every index that gvBudget
                ' has.
                For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvBudget.Columns
                    gvTotals.Columns(gvBudget.Columns.IndexOf(col)).Width = col.Width
                Next

                ' The totals grid is shown with no focus, selection or row indicator, so it reads
                ' as a plain footer.
                gvTotals.OptionsSelection.EnableAppearanceFocusedCell = False
                gvTotals.OptionsSelection.EnableAppearanceFocusedRow = False
                gvTotals.OptionsSelection.EnableAppearanceHideSelection = False
                gvTotals.OptionsView.ShowIndicator = False
                bIsLoading = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Skips writing while bIsLoading is true, so toggles set during loading do not overwrite the
    ''' file. Each call writes one key=value line per toggle, with the button's Down state written
    ''' as Boolean text. The inner catch swallows any I/O error, so a failed write never reaches the
    ''' Fault logger.
    ''' </summary>
    Private Sub SaveSettings()

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Budgeting", False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                If bIsLoading Then Exit Sub
                ' Passing False for append means the file is replaced on every save, not added to.
                Dim sw As New StreamWriter(AlmeVo.Globals.gUserSettingsPath & "budgetsettings.ini", False)

                'View Settings
                sw.WriteLine("CheckMoveTotalCol=" & bbiSwitchTotalColumn.Down)
                ' These keys must match the names that LoadSettings compares against, or the
                ' setting is lost on the next load.
                sw.WriteLine("ShowOnlyIncomeAndExpenseAccountsToolStripMenuItem=" & bmiShowOnlyIncomeExpense.Down)
                sw.WriteLine("ShowOnlyItemsWithBudgetAmountsToolStripMenuItem=" & bmiShowOnlyItemsWithBudgetAMount.Down)
                sw.WriteLine("mniShowCats=" & bmiShowCategoryHeaders.Down)
                sw.WriteLine("JanuaryFebruaryToolStripMenuItem=" & bmiFullMonth.Down)
                sw.WriteLine("JanFebToolStripMenuItem=" & bmiMonthAbbrevLower.Down)
                sw.WriteLine("JANFEBToolStripMenuItem1=" & bmiMonthUpper.Down)


                sw.Flush()
                sw.Close()
                sw.Dispose()
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Reads each key=value line and sets the matching toggle through bNull. Unknown keys are
    ''' ignored, and a missing file leaves the toggles as they were. Errors while reading are
    ''' swallowed, but the role check after the file block still runs.
    ''' </summary>
    Private Sub LoadSettings()

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Budgeting", False)
        Dim timer = Stopwatch.StartNew()
        Try
            If File.Exists(AlmeVo.Globals.gUserSettingsPath & "budgetsettings.ini") Then
                Try
                    Dim sr As New StreamReader(AlmeVo.Globals.gUserSettingsPath & "budgetsettings.ini")
                    While sr.Peek > -1
                        Dim iStr = sr.ReadLine.Split("=")
                        ' Lines with no "=" or with more than one are skipped, because the split
                        ' must give exactly two parts.
                        If iStr.Length = 2 Then

                            ' Only this key is compared without regard to case; every other key
                            ' must match its case exactly after trimming.
                            If iStr(0).Trim().ToLower() = "checkmovetotalcol" Then
                                bbiSwitchTotalColumn.Down = bNull(iStr(1), 0, True)

                                ' The caption is chosen from the loaded state and is also copied
                                ' to Hint, which gives the tooltip text.
                                If bbiSwitchTotalColumn.Down Then
                                    bbiSwitchTotalColumn.Caption = "Move Total Column to Right"
                                Else
                                    bbiSwitchTotalColumn.Caption = "Move Total Column to Left"
                                End If
                                'the following line is for the tooltip display.
                                bbiSwitchTotalColumn.Hint = bbiSwitchTotalColumn.Caption
                            ElseIf iStr(0).Trim() = "ShowOnlyIncomeAndExpenseAccountsToolStripMenuItem" Then
                                bmiShowOnlyIncomeExpense.Down = bNull(iStr(1), 0, True)
                            ElseIf iStr(0).Trim() = "ShowOnlyItemsWithBudgetAmountsToolStripMenuItem" Then
                                bmiShowOnlyItemsWithBudgetAMount.Down = bNull(iStr(1), 0, True)
                            ElseIf iStr(0).Trim() = "mniShowCats" Then
                                bmiShowCategoryHeaders.Down = bNull(iStr(1), 0, True)
                            ElseIf iStr(0).Trim() = "JanuaryFebruaryToolStripMenuItem" Then
                                bmiFullMonth.Down = bNull(iStr(1), 0, True)
                            ElseIf iStr(0).Trim() = "JanFebToolStripMenuItem" Then
                                bmiMonthAbbrevLower.Down = bNull(iStr(1), 0, True)
                            ElseIf iStr(0).Trim() = "JANFEBToolStripMenuItem1" Then
                                bmiMonthUpper.Down = bNull(iStr(1), 0, True)
                            End If
                        End If
                    End While
                    sr.Close()
                    sr.Dispose()
                Catch ex As Exception
                End Try
            End If
            ' This check runs whether or not the settings file existed. Users without the "Manage
            ' Budgets" role cannot start a new budget and do not see Save.
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Budgets", True) = False Then
                bbiNew.Enabled = False
                btnSave.Visible = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Exits when the budget grid has no data source. Row edits are made between BeginDataUpdate
    ''' and EndDataUpdate, so the grid refreshes once. Errors inside the inner try are swallowed and
    ''' never reach the Fault logger.
    ''' </summary>
    Private Sub ComputeAllTotals()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Budgeting", False)
        Dim timer = Stopwatch.StartNew()
        Try
            Try
                If dgBudget.DataSource Is Nothing Then Exit Sub
                gvBudget.BeginDataUpdate()
                Dim monthTotals(11) As Decimal
                With mDT
                    For Each oRow As DataRow In .Rows
                        ' Only rows with a positive AccountID are totalled.
                        If iNull(oRow.Item("AccountID"), 0, True) > 0 Then
                            ' The row total is reset before summing, so that running this again
                            ' does not count the months twice.
                            oRow.Item("Budget Total") = 0.0F
                            With oRow
                                For ctr As Integer = 0 To 11
                                    oRow.Item("Budget Total") += decNull(oRow.Item("Month" & ctr), 0, True, Nothing)
                                    ' Income months add to the net and expense months subtract
                                    ' from it, while other account types count only toward their
                                    ' own row total. For example, Month3 income of 1000 and
                                    ' expense of 400 give a net of 600 in Month3.
                                    If iNull(oRow.Item("AccountType"), 0, True) = AccountRow.AccountTypes.Income Then
                                        monthTotals(ctr) += (decNull(oRow.Item("Month" & ctr), 0, True, Nothing))
                                    ElseIf iNull(oRow.Item("AccountType"), 0, True) = AccountRow.AccountTypes.Expense Then
                                        monthTotals(ctr) -= (decNull(oRow.Item("Month" & ctr), 0, True, Nothing))
                                    End If
                                Next
                            End With
                            If iNull(oRow.Item("AccountType"), 0, True) = AccountRow.AccountTypes.Income Then
                                ' iTot and eTot are form fields that this method only adds to and
                                ' never resets.
                                iTot += (decNull(oRow.Item("Budget Total"), 0, True, Nothing))
                            ElseIf iNull(oRow.Item("AccountType"), 0, True) = AccountRow.AccountTypes.Expense Then
                                eTot += (decNull(oRow.Item("Budget Total"), 0, True, Nothing))
                            End If
                        End If
                    Next
                End With
                ' The net row is created once, added to mDT and then reused on later calls.
                If mNetTotalRow Is Nothing Then
                    mNetTotalRow = mDT.NewRow()
                    mDT.Rows.Add(mNetTotalRow)
                End If
                mNetTotalRow.Item("GLAccount") = "    NET TOTAL:  "
                Dim TotalNetTotal As Decimal = 0


                ' The net row's Budget Total is the sum of its twelve monthly nets; for example,
                ' 600 in every month gives 7200.
                For ctr As Integer = 0 To 11
                    mNetTotalRow.Item("Month" & ctr.ToString) = decNull(monthTotals(ctr), 0, True, Nothing)
                    TotalNetTotal += decNull(monthTotals(ctr), 0, True, Nothing)
                Next
                mNetTotalRow.Item("Budget Total") = TotalNetTotal
                ''''income
                lblIncome.Text = FormatCurrency(iTot)
                lblExpense.Text = FormatCurrency(eTot)
                ' The difference label shows the income total minus the expense total.
                lblDiff.Text = FormatCurrency(iTot - eTot)
                'end of income

                For Each cat As ComboObj In mARCategories
                    ComputeSubTotals(cat.ID)
                Next
                gvBudget.EndDataUpdate()
                ' Clearing the flag here lets later SaveSettings calls write to the file again.
                bIsLoading = False
            Catch ex As Exception
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    Private Sub UpdateAllTotals(ByVal ColName As String)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Budgeting", New Object() {ColName}, False)
        Dim timer = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, timer.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub
End Class
