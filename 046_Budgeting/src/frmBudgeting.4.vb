' Builds and loads the budget grid for the current client. LoadChartOfAccounts fills mARAccounts
' with account rows, LoadCostCenters fills arCC and the cost-center combo, and LoadDataTable
' combines both into mDT: category header and total rows around the account rows, plus one row per
' cost center in cost-center mode. LoadDataTable reads mARAccounts and arCC, so both loaders must
' run before it. Each method logs entry and elapsed time through MethodTimeLogger, and logs then
' rethrows any exception.
Imports DevExpress.XtraGrid.Views.Grid
Imports SharedObjects
Imports Common_Objects
Imports AlmeVo
Imports LoggingService

Partial Public Class frmBudgeting
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Members "

#End Region

    ''' <summary>
    ''' Rebuilds mDT from scratch and hands it to the grids through SetMasterDGDatasource. Rows use
    ''' AccountID -1 for a category header and -2 for a category total. Real account rows carry the
    ''' account's own ID. mDTTotals gets the same schema with a single NET TOTAL row.
    ''' </summary>
    Private Sub LoadDataTable()
        ' Same timing pattern in every method here: Enter, start a stopwatch, on failure log the
        ' fault and rethrow with Throw so the original stack is kept, and always log the elapsed
        ' milliseconds in Finally.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Budgeting", False)
        Dim sw As New Stopwatch(): sw.Start()
        Try
            ' Holds cost center IDs already checked, so each distinct ID in the budget lines is
            ' examined once, however many lines share it.
            Dim dtCCID As New ArrayList
            mDT = New DataTable

            For Each aBudgetLine As BudgetLine In curBudget.BudgetLines
                If Not dtCCID.Contains(aBudgetLine.CostCenterID) Then
                    dtCCID.Add(aBudgetLine.CostCenterID)

                    Dim bFound As Boolean = False
                    For Each ascc As ComboObj In arCC
                        If ascc.ID = aBudgetLine.CostCenterID Then
                            bFound = True
                        End If
                    Next
                    ' Only an ID of 0 gets an entry here; other IDs from budget lines missing from
                    ' arCC are not added. The arCC copy gets Tag 0 because the detail rows take
                    ' CostCenterID from Tag, not from ID.
                    If Not bFound AndAlso aBudgetLine.CostCenterID = 0 Then
                        Dim asc As New ComboObj(0, "NONE")
                        asc.Tag = 0
                        arCC.Add(asc)
                        cmbCostCenters.Items.Add(New ComboObj(0, "NONE"))
                    End If
                End If
            Next

            Dim iCount As Integer = 0

            'Check all the rows(on the DataGridView) to see if any data exists and col hdr and total(for each col)
            Dim arAllRowsWithData As New ArrayList
            For Each dgvr As DataGridViewRow In mDT.Rows
                For i As Integer = 0 To CInt(dgvr.Cells.Count = 1)
                    If xNullFunctions.sNull(dgvr.Cells(i).Value, 0, True) <> "" Then
                        arAllRowsWithData.Add(dgvr)
                        Exit For
                    End If
                Next
            Next

            If curClient IsNot Nothing Then
                ' When cost centers are optional and at least one real cost center exists, a NONE
                ' choice (ID 0) must appear in both arCC and the combo so amounts can be budgeted
                ' without one. Each list is checked separately, so neither gets a duplicate.
                If Not curClient.ForceCostCenters Then
                    If arCC.Count > 1 Then
                        Dim bFound As Boolean = False
                        For Each ascc As ComboObj In arCC
                            If ascc.ID = 0 Then bFound = True : Exit For
                        Next
                        If Not bFound Then
                            Dim asc As New ComboObj(0, "NONE")
                            arCC.Add(asc)
                        End If

                        bFound = False
                        For Each ascc As ComboObj In cmbCostCenters.Items
                            If ascc.ID = 0 Then bFound = True : Exit For
                        Next
                        If Not bFound Then cmbCostCenters.Items.Add(New ComboObj(0, "NONE"))
                    End If
                End If

                ' Column names are read elsewhere by name, for example "Cost Center" on both grid
                ' views below, so renaming one here means renaming it there too.
                mDT.Columns.Add("AccountID", GetType(Integer))
                mDT.Columns.Add("CostCenterID", GetType(Integer))
                mDT.Columns.Add("AccountType", GetType(Integer))
                mDT.Columns.Add("GLAccount", GetType(String))
                mDT.Columns.Add("Cost Center", GetType(String))
                ' Twelve monthly amount columns, Month0 through Month11, come before Budget Total.
                For x As Integer = 0 To 11
                    mDT.Columns.Add("Month" & x.ToString, GetType(Decimal))
                Next
                mDT.Columns.Add("Budget Total", GetType(Decimal))
                mDT.Columns.Add("Note", GetType(String))
                mDT.Columns.Add("Visible", GetType(Boolean))
                mDT.Columns.Add("CategoryID", GetType(Integer))

                Dim blnLoadCategories As Boolean = True
                Dim iCurCategory As Integer = 0
                Dim sCurCategory As SharedObjects.ComboObj = Nothing
                Dim bMessageShown As Boolean = False
                mARCategories = New List(Of SharedObjects.ComboObj)
                ' Category rows depend on accounts arriving grouped by CategoryID, which
                ' LoadChartOfAccounts ensures by sorting when headers are shown. Example with
                ' categories 0,0,2,2,5: acc, acc, header 2, acc, acc, total 2, header 5, acc, then
                ' total 5 after the loop. Unsorted input such as 2,5,2 repeats the header and
                ' total for 2 and adds it to mARCategories twice.
                For Each drAccount As DataRow In mARAccounts
                    iCount = 0
                    If blnLoadCategories Then
                        ' Nothing changes while consecutive accounts share a category.
                        ' iCurCategory is only updated for positive IDs, so after a drop to 0 it
                        ' keeps the old value. Later 0 accounts then re-enter the Else branch, but
                        ' find sCurCategory already Nothing.
                        If Not xNullFunctions.iNull(drAccount("CategoryID"), 0, True) = iCurCategory Then
                            ' A new positive category first closes the open one with its total
                            ' row, then opens a header row. The new category is kept in
                            ' sCurCategory and mARCategories for totaling.
                            If xNullFunctions.iNull(drAccount("CategoryID"), 0, True) > 0 Then
                                'Insert Total line
                                If sCurCategory IsNot Nothing Then
                                    Dim drTotal As DataRow = mDT.NewRow()

                                    drTotal("GLaccount") = "Total " & sCurCategory.ToString
                                    drTotal("CategoryID") = sCurCategory.ID
                                    drTotal("Visible") = True
                                    drTotal("accountID") = -2

                                    mDT.Rows.Add(drTotal)
                                    sCurCategory = Nothing
                                End If

                                'Insert Category Row
                                iCurCategory = xNullFunctions.iNull(drAccount("CategoryID"), 0, True)
                                Dim drNewRow As DataRow = mDT.NewRow()
                                drNewRow("CategoryID") = iCurCategory
                                drNewRow("GLaccount") = xNullFunctions.sNull(drAccount("CategoryName"), 0, True)
                                drNewRow("Visible") = True
                                drNewRow("accountID") = -1
                                mDT.Rows.Add(drNewRow)

                                'Store category for totaling below
                                sCurCategory = New SharedObjects.ComboObj(xNullFunctions.iNull(drAccount("CategoryID"), 0, True), xNullFunctions.sNull(drAccount("CategoryName"), 0, True))

                                'Update mARCategories
                                mARCategories.Add(sCurCategory)

                            Else
                                'Category 0 (None)
                                If sCurCategory IsNot Nothing Then
                                    ' Moving to category 0 only closes the open category, because
                                    ' uncategorized accounts get no header or total rows.
                                    Dim drTotal As DataRow = mDT.NewRow()

                                    drTotal("GLaccount") = "Total " & sCurCategory.ToString
                                    drTotal("CategoryID") = sCurCategory.ID
                                    drTotal("Visible") = True
                                    drTotal("accountID") = -2

                                    mDT.Rows.Add(drTotal)
                                    sCurCategory = Nothing
                                End If
                            End If
                        End If
                    End If

                    ' The warning is shown at most once per load, even though it is checked for
                    ' every account. arCC always holds the NONE entry, so a count of 1 or less
                    ' means no real cost center was loaded.
                    If curClient.ForceCostCenters And arCC.Count <= 1 Then
                        If Not bMessageShown Then
                            MsgBox("The currently selected client is configured to force the use of cost centers for all transactions, but has no cost centers configured.  You will not be able to enter any budget information under these conditions.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                            bMessageShown = True
                        End If
                    End If

                    ' In cost-center mode each account is repeated once per arCC entry, NONE
                    ' included. Example: 3 accounts and arCC holding NONE plus two cost centers
                    ' give 9 detail rows.
                    If curClient.ForceCostCenters Or arCC.Count > 1 Then
                        For Each asc As SharedObjects.ComboObj In arCC
                            Dim dtNewRow As DataRow = mDT.NewRow()
                            dtNewRow.Item("GLAccount") = "  " & xNullFunctions.sNull(drAccount("DisplayName"), 0, True)
                            dtNewRow.Item("Cost Center") = asc.Text
                            dtNewRow.Item("AccountID") = xNullFunctions.iNull(drAccount.Item("AccountID"), 0, True)
                            dtNewRow.Item("CostCenterID") = xNullFunctions.iNull(asc.Tag, 0, True)
                            ' Income wins over expense when both flags are set. An account with
                            ' neither flag is Other.
                            dtNewRow.Item("AccountTYpe") = IIf(xNullFunctions.bNull(drAccount.Item("IsIncomeAccount"), 0, True), AccountRow.AccountTypes.Income, IIf(xNullFunctions.bNull(drAccount.Item("IsExpenseAccount"), 0, True), AccountRow.AccountTypes.Expense, AccountRow.AccountTypes.Other))
                            dtNewRow.Item("Visible") = True
                            dtNewRow.Item("CategoryID") = xNullFunctions.iNull(drAccount("CategoryID"), 0, True)
                            mDT.Rows.Add(dtNewRow)
                            iCount += 1
                        Next
                    Else
                        Dim dtNewRow As New DataGridViewRow
                        Dim tarow As New AccountRow
                        tarow.AccountID = xNullFunctions.iNull(drAccount.Item("AccountID"), 0, True)
                        tarow.CostCenterID = 0
                        tarow.AccountType = IIf(xNullFunctions.bNull(drAccount.Item("IsIncomeAccount"), 0, True), AccountRow.AccountTypes.Income, IIf(xNullFunctions.bNull(drAccount.Item("IsExpenseAccount"), 0, True), AccountRow.AccountTypes.Expense, AccountRow.AccountTypes.Other))

                        'Add Regular Account Row
                        Dim drNewRow As DataRow = mDT.NewRow()
                        ' Outside cost-center mode each account gets one row with CostCenterID 0
                        ' and a blank Cost Center. The leading spaces indent account names under
                        ' the category header text.
                        drNewRow.Item("GLAccount") = "  " & xNullFunctions.sNull(drAccount("DisplayName"), 0, True)
                        drNewRow.Item("Cost Center") = ""
                        drNewRow.Item("AccountID") = xNullFunctions.iNull(drAccount.Item("AccountID"), 0, True)
                        drNewRow.Item("CostCenterID") = 0
                        drNewRow.Item("AccountType") = IIf(xNullFunctions.bNull(drAccount.Item("IsIncomeAccount"), 0, True), AccountRow.AccountTypes.Income, IIf(xNullFunctions.bNull(drAccount.Item("IsExpenseAccount"), 0, True), AccountRow.AccountTypes.Expense, AccountRow.AccountTypes.Other))
                        drNewRow.Item("Visible") = True
                        drNewRow("CategoryID") = xNullFunctions.iNull(drAccount("CategoryID"), 0, True)
                        mDT.Rows.Add(drNewRow)

                    End If
                Next

                'Insert Total line
                If sCurCategory IsNot Nothing Then
                    ' Closes the last open category, since the loop only writes a total when the
                    ' next category begins.
                    Dim drTotal As DataRow = mDT.NewRow()

                    drTotal("GLaccount") = "Total " & sCurCategory.ToString
                    drTotal("CategoryID") = sCurCategory.ID
                    drTotal("Visible") = True
                    drTotal("accountID") = -2

                    mDT.Rows.Add(drTotal)
                    sCurCategory = Nothing
                End If

                ' Clone copies the columns but no rows, so the totals grid shares mDT's layout
                ' with just the NET TOTAL row. mNetTotalRow is kept so its values can be set
                ' later.
                mDTTotals = mDT.Clone
                mNetTotalRow = mDTTotals.NewRow
                mDTTotals.Rows.Add(mNetTotalRow)
                mNetTotalRow("GLAccount") = "    NET TOTAL:  "

                ' The same condition as the row loop, so the grid setup matches whether rows were
                ' repeated per cost center.
                SetMasterDGDatasource(curClient.ForceCostCenters Or arCC.Count > 1)
                If curClient.ForceCostCenters Or arCC.Count > 1 Then
                    Me.gvBudget.Columns("Cost Center").Visible = True
                    Me.gvTotals.Columns("Cost Center").Visible = True
                Else
                    ' The column is hidden only when arCC holds just NONE. With an empty arCC and
                    ' no forcing, its visibility is left as it was.
                    If arCC.Count = 1 Then
                        Me.gvBudget.Columns("Cost Center").Visible = False
                        Me.gvTotals.Columns("Cost Center").Visible = False
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Fills mARAccounts with the client's chart of accounts for budgeting. With no client, or when
    ''' the query reports failure, the list is left empty and strError is not inspected, so
    ''' LoadDataTable then builds no account rows.
    ''' </summary>
    Private Sub LoadChartOfAccounts()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Budgeting", False)
        Dim sw As New Stopwatch(): sw.Start()
        Try
            Dim strError As String = ""
            Dim DS As New DataSet
            Dim strSQL As String
            Dim coadr As DataRow
            mARAccounts = New ArrayList

            If curClient IsNot Nothing Then
                strSQL = ""
                strSQL = "EXEC [LoadChartOfAccountsShortBudgets] " & xNullFunctions.iNull(curClient.ClientID, 1, True)
                If Common_Objects.Globals.DT.SelectFill(strSQL, "COA", DS, strError) Then
                    ' Sorting by CategoryID groups accounts for the header and total rows in
                    ' LoadDataTable. Without header display, the stored procedure's order is kept.
                    If bmiShowCategoryHeaders.Down Then
                        DS.Tables("COA").DefaultView.Sort = "CategoryID"
                    End If
                    ' ToTable materializes the view in its current order, so mARAccounts holds
                    ' rows of a new table sorted the same way, not the rows of DS itself.
                    For Each coadr In DS.Tables("COA").DefaultView.ToTable.Rows
                        mARAccounts.Add(coadr)
                    Next
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Resets arCC and cmbCostCenters, then refills them from the database. The combo starts with
    ''' an "All" entry (ID -1) and NONE (ID 0), while arCC starts with NONE only. So in arCC a count
    ''' above 1 means at least one real cost center, which LoadDataTable relies on.
    ''' </summary>
    Private Sub LoadCostCenters()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Budgeting", False)
        Dim sw As New Stopwatch(): sw.Start()
        Try
            Dim strError As String = ""
            Dim DS As New DataSet
            arCC.Clear()
            cmbCostCenters.Items.Clear()
            ' The "All" label depends on the same assigned-only condition that picks the stored
            ' procedure below.
            cmbCostCenters.Items.Add(New ComboObj(-1, IIf(mgmtco.AssignUsersBasedOnCostCenters And Not SharedObjects.Globals.gUsr.AllCostCenters, "All Assigned Cost Centers", "All Cost Centers")))
            Dim dr As DataRow
            Dim ccNone As New ComboObj(0, "NONE")
            cmbCostCenters.Items.Add(ccNone)
            arCC.Add(ccNone)
            Dim strSQL As String = ""
            ' Users limited to assigned cost centers get only those, selected by client and user
            ' RefID. Everyone else gets every cost center of the client.
            If mgmtco.AssignUsersBasedOnCostCenters And Not SharedObjects.Globals.gUsr.AllCostCenters Then
                strSQL = "EXEC LoadAssignedCostCenters " & xNullFunctions.iNull(curClient.ClientID, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
            Else
                strSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(curClient.ClientID, 1, True)
            End If
            If Common_Objects.Globals.DT.SelectFill(strSQL, "CC", DS, strError) Then
                For Each dr In DS.Tables("CC").Rows
                    ' Display text is "number - name" when the number is positive, for example 12
                    ' and Sales give "12 - Sales", otherwise just the name.
                    arCC.Add(New ComboObj(xNullFunctions.iNull(dr.Item("CostCenterID"), 0, True), IIf(xNullFunctions.iNull(dr.Item("CostCenterNumber"), 0, True) > 0, xNullFunctions.iNull(dr.Item("CostCenterNumber"), 0, True) & " - ", "") & xNullFunctions.sNull(dr.Item("CostCenterName"), 0, True)))
                    ' Only the arCC copy gets the ID as Tag, which LoadDataTable writes into
                    ' CostCenterID. The combo copy is built separately and has no Tag.
                    CType(arCC(arCC.Count - 1), ComboObj).Tag = xNullFunctions.iNull(dr.Item("CostCenterID"), 0, True)
                    cmbCostCenters.Items.Add(New ComboObj(xNullFunctions.iNull(dr.Item("CostCenterID"), 0, True), IIf(xNullFunctions.iNull(dr.Item("CostCenterNumber"), 0, True) > 0, xNullFunctions.iNull(dr.Item("CostCenterNumber"), 0, True) & " - ", "") & xNullFunctions.sNull(dr.Item("CostCenterName"), 0, True)))
                Next
                ' Index 0 is always the "All" entry added first.
                cmbCostCenters.SelectedIndex = 0
                ' Selection and visibility are only updated when the query succeeds. On failure
                ' the combo keeps its two fixed entries and its previous visibility.
                If curClient.ForceCostCenters Or arCC.Count > 1 Then
                    cmbCostCenters.Visible = True
                Else
                    cmbCostCenters.Visible = False
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

    ''' <summary>
    ''' Save button handler that runs Save(False) inside the same timing and fault logging as the
    ''' loaders.
    ''' </summary>
    Private Sub SaveClick()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "GL.Budgeting", False)
        Dim sw As New Stopwatch(): sw.Start()
        Try
            Save(False)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "GL.Budgeting")
        End Try
    End Sub

End Class
