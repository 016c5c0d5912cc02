' Prepares the budgeting form's grids for display and scales budget amounts by a percentage.
' SetMasterDGDatasource binds mDT and mDTTotals to their grids, positions the Budget Total column,
' hides helper columns and formats money columns, calling ReloadMonthHeaders and ApplyFilters
' along the way. ApplyFilters recomputes each row's Visible field in mDT from the toolbar toggles
' and the selected cost center, sets read-only from the lock checkbox, and rebinds the grid
' afterwards. ReloadMonthHeaders captions the Month0 to Month11 columns, starting at the client's
' fiscal year start month. ApplyPercentageChange scales every nonzero item amount of every line in
' curBudget.
Imports Common_Objects
Imports AlmeVo
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars

Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Recomputes the Visible field of every row in mDT, with one branch for each combination of
    ''' bmiShowOnlyIncomeExpense and bmiShowOnlyItemsWithBudgetAMount. In every branch, rows whose
    ''' AccountID is -1 or -2 follow bmiShowCategoryHeaders. All other rows also need a matching
    ''' CostCenterID unless no cost center is selected.
    ''' </summary>
    Private Sub ApplyFilters()

        Try
            ' With no table loaded there is nothing to filter, and the current grid binding is
            ' left untouched.
            If mDT Is Nothing Then Return
            Dim i As Integer
            ' Unbinds the grid while each row's Visible value is rewritten; it is bound to mDT
            ' again once every row is set.
            dgBudget.DataSource = Nothing
            ' -1 means no cost center is selected, which lets rows through regardless of their
            ' CostCenterID.
            Dim costCenterID As Integer = -1
            ' The selected item must be a SharedObjects.ComboObj or DirectCast throws.
            If Not cmbCostCenters.SelectedItem Is Nothing Then costCenterID = DirectCast(cmbCostCenters.SelectedItem, SharedObjects.ComboObj).ID

            Cursor = Cursors.WaitCursor
            ' Lets the wait cursor paint before the row loop starts.
            Application.DoEvents()
            If bmiShowOnlyIncomeExpense.Down Then
                ' With both toggles down, a row with a positive AccountID needs a nonzero Budget
                ' Total and an Expense or Income AccountType.
                If bmiShowOnlyItemsWithBudgetAMount.Down Then
                    For i = 0 To mDT.Rows.Count - 1
                        Dim dr As DataRow = mDT.Rows(i)
                        If iNull(dr("AccountID"), 0, True) = -1 Or iNull(dr("AccountID"), 0, True) = -2 Then
                            If Not bmiShowCategoryHeaders.Down Then
                                dr("Visible") = False
                            Else
                                dr("Visible") = True
                                Dim OtherDetailAccountsExist As Boolean = False
                                ' A -2 row looks back to the nearest earlier -1 row. If no row
                                ' with a positive AccountID between them is currently visible,
                                ' both that -1 row and this -2 row are hidden. This relies on the
                                ' forward loop having already set Visible on those earlier rows in
                                ' this pass. Example: rows -1, 5 (hidden, zero total), -2: the
                                ' scan finds 5 not visible, reaches -1 and hides it, then hides
                                ' the -2 row.
                                If iNull(dr("AccountID"), 0, True) = -2 Then
                                    Dim j As Integer
                                    For j = i - 1 To 0 Step -1
                                        If iNull(mDT.Rows(j)("AccountID"), 0, True) = -1 Then
                                            ' Exit For stops at the first -1 row, so groups
                                            ' further up are never touched.
                                            If Not OtherDetailAccountsExist Then mDT.Rows(j)("Visible") = False
                                            Exit For
                                        Else
                                            If xNullFunctions.bNull(mDT.Rows(j)("Visible"), 0, True) AndAlso iNull(mDT.Rows(j)("AccountID"), 0, True) > 0 Then OtherDetailAccountsExist = True
                                        End If

                                    Next
                                    If Not OtherDetailAccountsExist Then dr("Visible") = False
                                End If
                            End If
                        Else
                            If xNullFunctions.decNull(dr("Budget Total"), 0, True, Nothing) <> 0 And (iNull(dr("AccountType"), 0, True) = AccountRow.AccountTypes.Expense Or iNull(dr("AccountType"), 0, True) = AccountRow.AccountTypes.Income) Then
                                If costCenterID = -1 Then
                                    dr("Visible") = True
                                ElseIf costCenterID = iNull(dr("CostCenterID"), 0, True) Then
                                    dr("Visible") = True
                                Else
                                    dr("Visible") = False
                                End If
                            Else
                                dr("Visible") = False
                            End If
                        End If
                    Next
                Else
                    ' Here -1 and -2 rows only follow bmiShowCategoryHeaders, with no back-scan,
                    ' so such a pair stays visible even when every row between them is hidden.
                    For i = 0 To mDT.Rows.Count - 1
                        Dim dr As DataRow = mDT.Rows(i)
                        If iNull(dr("AccountID"), 0, True) = -1 Or iNull(dr("AccountID"), 0, True) = -2 Then
                            If Not bmiShowCategoryHeaders.Down Then
                                dr("Visible") = False
                            Else
                                dr("Visible") = True
                            End If
                        Else
                            If iNull(dr("AccountType"), 0, True) = AccountRow.AccountTypes.Expense Or iNull(dr("AccountType"), 0, True) = AccountRow.AccountTypes.Income Then
                                If costCenterID = -1 Then
                                    dr("Visible") = True
                                ElseIf costCenterID = iNull(dr("CostCenterID"), 0, True) Then
                                    dr("Visible") = True
                                Else
                                    dr("Visible") = False
                                End If
                            Else
                                dr("Visible") = False
                            End If
                        End If
                    Next
                End If
            ElseIf bmiShowOnlyItemsWithBudgetAMount.Down Then
                For i = 0 To mDT.Rows.Count - 1
                    Dim dr As DataRow = mDT.Rows(i)
                    If iNull(dr("AccountID"), 0, True) = -1 Or iNull(dr("AccountID"), 0, True) = -2 Then
                        If Not bmiShowCategoryHeaders.Down Then
                            dr("Visible") = False
                        Else
                            dr("Visible") = True
                            Dim OtherDetailAccountsExist As Boolean = False
                            If iNull(dr("AccountID"), 0, True) = -2 Then
                                Dim j As Integer
                                For j = i - 1 To 0 Step -1
                                    If iNull(mDT.Rows(j)("AccountID"), 0, True) = -1 Then
                                        If Not OtherDetailAccountsExist Then mDT.Rows(j)("Visible") = False
                                        Exit For
                                    Else
                                        If CBool(xNullFunctions.bNull(mDT.Rows(j)("Visible"), 0, True)) AndAlso iNull(mDT.Rows(j)("AccountID"), 0, True) > 0 Then OtherDetailAccountsExist = True
                                    End If
                                Next
                                If Not OtherDetailAccountsExist Then dr("Visible") = False
                            End If
                        End If
                    Else
                        If xNullFunctions.decNull(dr("Budget Total"), 0, True, Nothing) <> 0 Then
                            If costCenterID = -1 Then
                                dr("Visible") = True
                            ElseIf costCenterID = iNull(dr("CostCenterID"), 0, True) Then
                                dr("Visible") = True
                            Else
                                dr("Visible") = False
                            End If
                        Else
                            dr("Visible") = False
                        End If
                    End If
                Next
            Else
                ' With neither toggle down, every row with a positive AccountID passes unless the
                ' selected cost center filters it out.
                For i = 0 To mDT.Rows.Count - 1
                    Dim dr As DataRow = mDT.Rows(i)
                    If iNull(dr("AccountID"), 0, True) = -1 Or iNull(dr("AccountID"), 0, True) = -2 Then
                        If Not bmiShowCategoryHeaders.Down Then
                            dr("Visible") = False
                        Else
                            dr("Visible") = True
                        End If
                    ElseIf costCenterID = -1 Then
                        dr("Visible") = True
                    Else
                        If costCenterID = iNull(dr("CostCenterID"), 0, True) Then
                            dr("Visible") = True
                        Else
                            dr("Visible") = False
                        End If
                    End If
                Next
            End If

            ' Grid editing is disabled while chkLocked is checked and re-enabled otherwise, on
            ' every filter pass.
            If chkLocked.Checked Then
                gvBudget.OptionsBehavior.ReadOnly = True
            Else
                gvBudget.OptionsBehavior.ReadOnly = False
            End If
            ' Rebinding after the loop lets the grid pick up the new Visible values, and
            ' RefreshData then reloads the view's rows.
            dgBudget.DataSource = Nothing
            dgBudget.DataSource = mDT
            Application.DoEvents()
            gvBudget.RefreshData()
            Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            ' Rethrows the original exception with its stack trace intact, leaving handling to the
            ' caller.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Captions Month0..Month11 by calendar month, starting from curClient.FYStartMonth; with no
    ''' client, Month0 is January. Example: FYStartMonth = 7 gives Month0 = 7 (July). Month5 = 12
    ''' Mod 12 = 0, mapped to 12 (December). Month6 = 13 Mod 12 = 1 (January).
    ''' </summary>
    Private Sub ReloadMonthHeaders()
        Try
            For i As Integer = 0 To 11
                Dim monthNo As Integer
                If Not curClient Is Nothing Then
                    monthNo = (curClient.FYStartMonth + i) Mod 12
                Else
                    monthNo = i + 1
                End If
                ' Mod 12 yields 0 for December, and Choose is 1-based, so 0 must become 12.
                If monthNo = 0 Then monthNo = 12
                For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvBudget.Columns
                    ' Matching uses the trimmed, lower-cased field name, so "Month3" and "month3"
                    ' both match.
                    If col.FieldName.Trim.ToLower = "month" & i.ToString Then
                        ' There are three caption styles: full names, title-case abbreviations,
                        ' or, when neither toggle is down, upper-case abbreviations.
                        If bmiFullMonth.Down Then
                            col.Caption = Choose(monthNo, "January", "February", "March", "April", "May", "June", "July", "August", "September", "October", "November", "December")
                        ElseIf bmiMonthAbbrevLower.Down Then
                            col.Caption = Choose(monthNo, "Jan", "Feb", "Mar", "Apr", "May", "Jun", "Jul", "Aug", "Sep", "Oct", "Nov", "Dec")
                        Else
                            col.Caption = Choose(monthNo, "JAN", "FEB", "MAR", "APR", "MAY", "JUN", "JUL", "AUG", "SEP", "OCT", "NOV", "DEC")
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Runs the same column setup on gvBudget and then gvTotals, so both grids share column order,
    ''' hidden columns and formatting. bShowCostCenters only matters when Budget Total is placed
    ''' before the months.
    ''' </summary>
    Private Sub SetMasterDGDatasource(bShowCostCenters As Boolean)

        Try
            dgBudget.DataSource = mDT
            dgTotals.DataSource = mDTTotals
            gvTotals.OptionsView.ShowColumnHeaders = False

            For ix As Integer = 0 To 1
                Dim view As DevExpress.XtraGrid.Views.Grid.GridView
                If ix = 0 Then
                    view = gvBudget
                Else
                    view = gvTotals
                End If
                Dim budgetIndex As Integer = 0
                For Each col As DevExpress.XtraGrid.Columns.GridColumn In view.Columns
                    If col.FieldName = "GLAccount" Then
                        Dim index As Integer = view.Columns.IndexOf(col)
                    ElseIf col.FieldName = "Budget Total" Then
                        budgetIndex = view.Columns.IndexOf(col)
                    End If
                Next
                ' Example: with GLAccount at visible index 0, showing cost centers puts Budget
                ' Total at index 2; without them it goes to index 1. Otherwise Budget Total
                ' follows Month11, the last month column.
                If bbiSwitchTotalColumn.Down Then
                    view.Columns(budgetIndex).VisibleIndex = view.Columns("GLAccount").VisibleIndex + 1 + IIf(bShowCostCenters, 1, 0)
                Else
                    Dim endPoint As Integer = mDT.Columns.IndexOf("Month11")
                    Dim count = mDT.Columns.Count() - 4
                    view.Columns(budgetIndex).VisibleIndex = view.Columns("Month11").VisibleIndex + 1
                End If
                ' Both views must contain columns with these field names. They hold data that
                ' ApplyFilters reads, and they are hidden from the user.
                view.Columns("AccountID").Visible = False
                view.Columns("CostCenterID").Visible = False
                view.Columns("AccountType").Visible = False
                view.Columns("Visible").Visible = False
                view.Columns("CategoryID").Visible = False

                ' Both calls act on gvBudget and mDT only, whichever view the loop is on, and they
                ' run once per pass.
                ReloadMonthHeaders()
                ApplyFilters()

                For Each col As DevExpress.XtraGrid.Columns.GridColumn In view.Columns
                    ' Any column whose field name contains "month" or "total", Budget Total
                    ' included, is shown as currency with two decimals.
                    If col.FieldName.Trim.ToLower.Contains("month") Or col.FieldName.Trim.ToLower.Contains("total") Then
                        col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        col.DisplayFormat.FormatString = "c2"
                    End If
                Next
                For Each col As DevExpress.XtraGrid.Columns.GridColumn In view.Columns
                    If col.FieldName.ToLower.Contains("month") Or col.FieldName.Trim.ToLower.Contains("total") Then
                        col.MaxWidth = 80
                    End If
                    ' Filtering and sorting are turned off on every column, so rows keep the order
                    ' of mDT. The -2 back-scan in ApplyFilters depends on that order.
                    col.OptionsFilter.AllowFilter = False
                    col.OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
                Next
            Next


            gvBudget.OptionsBehavior.EditorShowMode = DevExpress.Utils.EditorShowMode.MouseUp
            ' Column moving and the column menu are disabled, so users cannot change the column
            ' positions set above.
            gvBudget.OptionsCustomization.AllowColumnMoving = False
            gvBudget.OptionsMenu.EnableColumnMenu = False
            gvBudget.Columns("GLAccount").OptionsColumn.ReadOnly = True
            ' The Cost Center column may be absent, hence the null check before locking it.
            If Not gvBudget.Columns("Cost Center") Is Nothing Then
                gvBudget.Columns("Cost Center").OptionsColumn.ReadOnly = True
                gvBudget.Columns("Cost Center").OptionsColumn.AllowEdit = False
            End If

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' amt is a percentage. Each nonzero item amount of every line in curBudget is multiplied by (1
    ''' + amt/100).
    ''' </summary>
    Private Sub ApplyPercentageChange(amt As Decimal)

        Try
            For Each bl As BudgetLine In curBudget.BudgetLines
                ApplyPercentageChangeToLine(bl, amt)
            Next
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Example: amt = 10 turns 200 into 1.1 × 200 = 220, and amt = -25 turns 200 into 150. Zero
    ''' amounts are skipped and stay zero. Nothing here rounds the result, so repeated changes can
    ''' leave more than two decimal places.
    ''' </summary>
    Private Sub ApplyPercentageChangeToLine(bl As BudgetLine, amt As Decimal)

        Try
            For Each i As BudgetItem In bl.BudgetItems
                If i.Amount <> 0 Then
                    i.Amount = (1 + (amt / 100)) * i.Amount
                End If
            Next
        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
