' Turns the report's balance and budget tables into four groups of child accounts (Income,
' Expense, Reserve Income and Reserve Expense) for a budget comparison report. ParseOutData makes
' three passes over the shared dataset mDSBalances. The first pass handles top-level Balances
' rows, the second handles ytdBalances rows left unclaimed, and the third handles AnnualBudget
' rows left unclaimed. A Used column added to each source table marks rows already summed, so a
' later pass skips what an earlier one took. Because each pass depends on the marks left before
' it, the passes must run in this order.
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo
Imports System.Data
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList
Partial Public Class BudgetComparisonSummary
    Inherits ReportBase


    ''' <summary>
    ''' Returns True once all three passes finish. On any exception it puts the message in erMsg and
    ''' returns False. bShowAccountNumber is only handed on to the methods that build each child
    ''' account.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
        Try

            ' With no report settings object, zero balances are hidden by default.
            Dim bHideZeroBalances As Boolean = True
            If mURD IsNot Nothing Then
                bHideZeroBalances = mURD.HideZeroBalances
            End If

            ' New groups replace any from an earlier run, so every entry added below goes into a
            ' fresh group.
            mIncome = New PrimaryType("Income")
            mExpense = New PrimaryType("Expense")
            mReserveIncome = New PrimaryType("Reserve Income")
            mReserveExpense = New PrimaryType("Reserve Expense")

            ' These marker columns start as null in every row, so a Select with Used IS NULL finds
            ' only rows not yet summed. Columns.Add throws if the column already exists, so on a
            ' dataset that already has them the method falls into the Catch and returns False.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))
            mDSBalances.Tables("Budgeted").Columns.Add("Used", GetType(Integer))
            mDSBalances.Tables("ytdBudgeted").Columns.Add("Used", GetType(Integer))
            ' AnnualBudget's marker is text, set to X. Passes one and two read annual budgets
            ' without checking it, and only pass three uses it to find unclaimed rows.
            mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(String))

            ' The sort below names SortOrder, so the column is added empty when missing. With
            ' every value null, the order falls to CategoryName and then AccountNumber.
            If Not mDSBalances.Tables("Balances").Columns.Contains("SortOrder") Then
                mDSBalances.Tables("Balances").Columns.Add("SortOrder", GetType(Integer))
            End If

            ' Pass one: each top-level account (ParentID 0 or null) becomes one candidate entry
            ' that rolls up its Balances children and its matching rows in the other tables.
            Dim balanceRows() As DataRow = _
                mDSBalances.Tables("Balances").Select("ParentID = 0  OR ParentID IS NULL", "SortOrder,CategoryName, AccountNumber")
            For Each balanceRow As DataRow In balanceRows

                Dim MTDAmt As Decimal = xNullFunctions.decNull(balanceRow("Balance"), 0, True)
                Dim ytdAmt As Decimal = 0
                Dim iTranCnt As Int32 = xNullFunctions.iNull(balanceRow("TransactionCount"), 0, True)
                Dim MTDBudget As Decimal = 0
                Dim ytdBudget As Decimal = 0
                ' Only a count above zero adds an entry. When zero balances are shown, an account
                ' with no transactions of its own is raised to 1 so it can pass that test, and
                ' children's counts add on top.
                If Not bHideZeroBalances And iTranCnt = 0 Then iTranCnt = 1

                ' Direct children in Balances add their balance and count. Balances rows are never
                ' marked, since that table gets no Used column.
                Dim lowerlevelRows() As DataRow = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(balanceRow("AccountID"), 0, True))
                For Each lowerlevelRow As DataRow In lowerlevelRows

                    MTDAmt += xNullFunctions.decNull(lowerlevelRow("Balance"), 0, True)
                    iTranCnt += xNullFunctions.iNull(lowerlevelRow("TransactionCount"), 0, True)
                    ' Each child's month budget rows are claimed here, so later loops selecting
                    ' the same child's Budgeted rows with Used IS NULL do not add them again.
                    Dim MTDBudgetRows() As DataRow = mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(lowerlevelRow("AccountID"), 0, True))
                    For Each MTDBudgetRow As DataRow In MTDBudgetRows
                        MTDBudget += xNullFunctions.decNull(MTDBudgetRow("BudgetedAmount"), 0, True)
                        MTDBudgetRow("Used") = 1
                    Next

                Next

                ' Year-to-date rows for the account itself are summed into ytdAmt, and their
                ' counts raise iTranCnt. Each is marked so that pass two skips it.
                Dim ytdLowerLevelRows() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(balanceRow("AccountID"), 0, True))
                For Each ytdLowerLevelRow As DataRow In ytdLowerLevelRows
                    ytdAmt += xNullFunctions.decNull(ytdLowerLevelRow("Balance"), 0, True)
                    iTranCnt += xNullFunctions.iNull(ytdLowerLevelRow("TransactionCount"), 0, True)
                    ytdLowerLevelRow("Used") = 1

                    ' Year-to-date children are found by ParentID, so they need no Balances row of
                    ' their own. They are marked as they are taken, so only the first parent row
                    ' to run this lookup collects them.
                    Dim ytdChildRows() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(balanceRow("AccountID"), 0, True))
                    For Each ytdChildRow As DataRow In ytdChildRows
                        ytdAmt += xNullFunctions.decNull(ytdChildRow("Balance"), 0, True)
                        iTranCnt += xNullFunctions.iNull(ytdChildRow("TransactionCount"), 0, True)
                        ytdChildRow("Used") = 1

                        ' DataTableCollection matches table names case-insensitively when no exact
                        ' match exists, so YTDBudgeted here is the ytdBudgeted table that got the
                        ' Used column above.
                        Dim ytdBudgetRows() As DataRow = mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(ytdChildRow("AccountID"), 0, True))
                        For Each ytdBudgetRow As DataRow In ytdBudgetRows
                            ytdBudget += xNullFunctions.decNull(ytdBudgetRow("BudgetedAmount"), 0, True)
                            ytdBudgetRow("Used") = 1
                        Next
                    Next
                Next

                ' The account's own month budget is added after its children's. The test is on the
                ' running total, not on the row. With 100 already taken from children, an own row
                ' of 0 still adds 1 to the count; a first row of 0 with nothing before it adds
                ' nothing.
                Dim MTDBudgetAllRows() As DataRow = mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(balanceRow("AccountID"), 0, True))
                For Each MTDBudgetRow As DataRow In MTDBudgetAllRows
                    MTDBudget += xNullFunctions.decNull(MTDBudgetRow("BudgetedAmount"), 0, True)
                    MTDBudgetRow("Used") = 1
                    If MTDBudget <> 0 Then
                        iTranCnt += 1
                    End If
                Next

                ' The same running-total rule applies to the account's own year-to-date budget
                ' rows, tested against ytdBudget.
                Dim ytdBudgetAllRows() As DataRow = mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(balanceRow("AccountID"), 0, True))
                For Each ytdBudgetRow As DataRow In ytdBudgetAllRows
                    ytdBudget += xNullFunctions.decNull(ytdBudgetRow("BudgetedAmount"), 0, True)
                    ytdBudgetRow("Used") = 1
                    If ytdBudget <> 0 Then
                        iTranCnt += 1
                    End If
                Next

                ' Balances children are visited again to pick up any of their budget rows still
                ' unmarked, such as the year-to-date budget of a child with no ytdBalances row.
                Dim LowerLevelBudgetRows() As DataRow = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(balanceRow("AccountID"), 0, True))
                For Each LowerLevelBudgetRow As DataRow In LowerLevelBudgetRows

                    Dim MTDBudgetRows() As DataRow = mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(LowerLevelBudgetRow("AccountID"), 0, True))
                    For Each MTDBudgetRow As DataRow In MTDBudgetRows
                        MTDBudget += xNullFunctions.decNull(MTDBudgetRow("BudgetedAmount"), 0, True)
                        MTDBudgetRow("Used") = 1
                        ' Unlike the own-budget loops above, every row taken here adds 1 to the
                        ' count whatever its amount.
                        iTranCnt += 1
                    Next

                    Dim YtdBudgetRows() As DataRow = mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(LowerLevelBudgetRow("AccountID"), 0, True))
                    For Each YtdBudgetRow As DataRow In YtdBudgetRows
                        ytdBudget += xNullFunctions.decNull(YtdBudgetRow("BudgetedAmount"), 0, True)
                        YtdBudgetRow("Used") = 1
                        iTranCnt += 1
                    Next

                Next

                Dim annualbudget As Decimal = 0
                ' Annual budget rows are matched by AccountID alone, with no Used filter, and each
                ' nonzero row adds 1 to the count.
                Dim AnnualBudgetRows() As DataRow = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(balanceRow("AccountID"), 0, True))
                For Each AnnualBudgetRow As DataRow In AnnualBudgetRows
                    If xNullFunctions.decNull(AnnualBudgetRow("BudgetedAmount"), 0, True) <> 0 Then iTranCnt += 1
                    annualbudget += xNullFunctions.decNull(AnnualBudgetRow("BudgetedAmount"), 0, True)
                    ' The X mark keeps this row out of pass three.
                    AnnualBudgetRow("Used") = "X"
                Next


                ' An account whose five amounts are all zero is dropped when zero balances are
                ' hidden, even if it has transactions. For example, child balances of +50 and -50
                ' sum to 0 with a count of 2, and the count is reset to 0.
                If MTDAmt = 0 And ytdAmt = 0 And MTDBudget = 0 And ytdBudget = 0 And iTranCnt <> 0 And annualbudget = 0 Then
                    If bHideZeroBalances Then iTranCnt = 0
                End If


                ' Only accounts still counting above zero and not of a balance-sheet type are
                ' added.
                If iTranCnt > 0 Then
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(balanceRow("AccountType"), 0, True)) Then
                        Dim targetType As PrimaryType = Nothing
                        ' The ElseIf chain tests income, expense, reserve income, then reserve
                        ' expense, and the first match wins. A type matching none of them leaves
                        ' targetType as Nothing, and the account is dropped.
                        If IsIncome(xNullFunctions.sNull(balanceRow("AccountType"), 0, True)) Then
                            targetType = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(balanceRow("AccountType"), 0, True)) Then
                            targetType = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(balanceRow("AccountType"), 0, True)) Then
                            targetType = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(balanceRow("AccountType"), 0, True)) Then
                            targetType = mReserveExpense
                        End If
                        If targetType IsNot Nothing Then
                            ' GetCategory picks the row's category within the chosen group, and a
                            ' Nothing result drops the account. The annual total feeds only the
                            ' count and the zero test; it is not passed on.
                            Dim Category As Common_Objects.Category = targetType.GetCategory(balanceRow)
                            If Category IsNot Nothing Then Category.ChildAccounts.Add(CreateChildAccount(balanceRow, MTDAmt, ytdAmt, MTDBudget, ytdBudget, bShowAccountNumber))
                        End If
                    End If

                End If

            Next

            ' Pass two: ytdBalances rows that pass one left unmarked become entries of their own,
            ' sorted by CategoryName and AccountNumber.
            Dim ytdNAbalanceRows() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")
            For Each nabalanceRow As DataRow In ytdNAbalanceRows
                ' Select returns a fixed array, so rows marked as children of an earlier row in
                ' this loop are still in it. This check skips them so no row becomes both a child
                ' and an entry.
                If Not IsDBNull(nabalanceRow("Used")) Then Continue For
                nabalanceRow("Used") = 1

                ' MTDamt holds the row's own balance plus its ytdBalances children and is passed
                ' as the amount to CreateYTDChildAccount. Unlike pass one, the count is not raised
                ' to 1 when zero balances are shown.
                Dim MTDamt As Decimal = xNullFunctions.decNull(nabalanceRow("Balance"), 0, True)
                Dim iTranCnt As Int32 = xNullFunctions.iNull(nabalanceRow("TransactionCount"), 0, True)
                Dim MTDBudget As Decimal = 0
                Dim ytdBudget As Decimal = 0

                ' Children are marked as they are taken, so the outer loop's check skips them when
                ' it reaches them.
                Dim ytdlowerlevelRows() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(nabalanceRow("AccountID"), 0, True))
                For Each ytdlowerlevelRow As DataRow In ytdlowerlevelRows
                    MTDamt += xNullFunctions.decNull(ytdlowerlevelRow("Balance"), 0, True)
                    iTranCnt += xNullFunctions.iNull(ytdlowerlevelRow("TransactionCount"), 0, True)
                    ytdlowerlevelRow("Used") = 1

                    ' A null CostCenterID on the child is matched as cost center 1. Every
                    ' matching row's amount is added.
                    Dim MTDBudgetRows() As DataRow = mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(ytdlowerlevelRow("AccountID"), 0, True) & " AND CostCenterID = " & xNullFunctions.iNull(ytdlowerlevelRow("CostCenterID"), 1, True))
                    For Each MTDBudgetRow As DataRow In MTDBudgetRows
                        MTDBudget += xNullFunctions.decNull(MTDBudgetRow("BudgetedAmount"), 0, True)
                        MTDBudgetRow("Used") = 1
                    Next

                    ' Year-to-date budget rows of the child are matched by account and cost center
                    ' in the same way as the month rows above. Neither budget adds to the count in
                    ' this pass.
                    Dim ytdBudgetRows() As DataRow = mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(ytdlowerlevelRow("AccountID"), 0, True) & " AND CostCenterID = " & xNullFunctions.iNull(ytdlowerlevelRow("CostCenterID"), 1, True))
                    For Each ytdBudgetRow As DataRow In ytdBudgetRows
                        ytdBudget += xNullFunctions.decNull(ytdBudgetRow("BudgetedAmount"), 0, True)
                        ytdBudgetRow("Used") = 1
                    Next
                Next

                Dim annualbudget As Decimal = 0
                ' This also adds, so the month budget taken from a child above stays in.
                Dim mthbudgetRows() As DataRow = mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(nabalanceRow("AccountID"), 0, True))
                For Each mthbudgetRow As DataRow In mthbudgetRows
                    MTDBudget += xNullFunctions.decNull(mthbudgetRow("BudgetedAmount"), 0, True)
                    mthbudgetRow("Used") = 1
                Next

                ' The row's own budget rows are taken for any cost center.
                Dim ytdbudgetAllRows() As DataRow = mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(nabalanceRow("AccountID"), 0, True))
                For Each ytdbudgetRow As DataRow In ytdbudgetAllRows
                    ytdBudget += xNullFunctions.decNull(ytdbudgetRow("BudgetedAmount"), 0, True)
                    ytdbudgetRow("Used") = 1
                Next

                ' As in pass one, annual rows are read regardless of earlier marks, each nonzero
                ' row adds 1, and the X mark excludes them from pass three.
                Dim AnnualBudgetRows() As DataRow = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(nabalanceRow("AccountID"), 0, True))
                For Each AnnualBudgetRow As DataRow In AnnualBudgetRows
                    If xNullFunctions.decNull(AnnualBudgetRow("BudgetedAmount"), 0, True) <> 0 Then iTranCnt += 1
                    annualbudget += xNullFunctions.decNull(AnnualBudgetRow("BudgetedAmount"), 0, True)
                    AnnualBudgetRow("Used") = "X"
                Next

                ' There is no separate year-to-date amount in this zero test, because this pass
                ' sums only MTDamt.
                If MTDamt = 0 And MTDBudget = 0 And ytdBudget = 0 And annualbudget = 0 And iTranCnt <> 0 Then
                    If bHideZeroBalances Then iTranCnt = 0
                End If

                ' Classification follows the same order and rules as in pass one.
                If iTranCnt > 0 Then
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(nabalanceRow("AccountType"), 0, True)) Then
                        Dim targetType As PrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(nabalanceRow("AccountType"), 0, True)) Then
                            targetType = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(nabalanceRow("AccountType"), 0, True)) Then
                            targetType = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(nabalanceRow("AccountType"), 0, True)) Then
                            targetType = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(nabalanceRow("AccountType"), 0, True)) Then
                            targetType = mReserveExpense
                        End If
                        If targetType IsNot Nothing Then
                            Dim Category As Common_Objects.Category = targetType.GetCategory(nabalanceRow)
                            ' CreateYTDChildAccount takes no separate year-to-date amount,
                            ' matching the single sum built in this pass.
                            If Category IsNot Nothing Then Category.ChildAccounts.Add(CreateYTDChildAccount(nabalanceRow, MTDamt, MTDBudget, ytdBudget, bShowAccountNumber))
                        End If
                    End If
                End If

            Next

            ' Pass three: annual budget rows with an amount that neither earlier pass matched by
            ' AccountID.
            Dim orphanAnnualBudgetRows() As DataRow = mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND BudgetedAmount IS NOT NULL", "CategoryName, AccountNumber")
            ' These rows are not marked X here. Two unclaimed rows for one account each give an
            ' entry, and the second finds the budget rows already taken by the first.
            For Each AnnualBudgetRow As DataRow In orphanAnnualBudgetRows
                ' A zero annual amount gives no entry at all.
                If xNullFunctions.decNull(AnnualBudgetRow("BudgetedAmount"), 0, True) <> 0 Then
                    Dim MTDamt As Decimal = 0
                    ' The count starts at 1, so with no children the entry passes the count test
                    ' below.
                    Dim iTranCnt As Int32 = 1
                    Dim MTDBudget As Decimal = 0
                    Dim ytdBudget As Decimal = 0

                    ' Year-to-date children add to MTDamt and the count but are not marked here.
                    ' Their budget rows are matched by account and cost center, as in pass two.
                    Dim lowerlevelRows() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(AnnualBudgetRow("AccountID"), 0, True))
                    For Each lowerlevelRow As DataRow In lowerlevelRows
                        MTDamt += xNullFunctions.decNull(lowerlevelRow("Balance"), 0, True)
                        iTranCnt += xNullFunctions.iNull(lowerlevelRow("TransactionCount"), 0, True)

                        Dim MTDBudgetRows() As DataRow = mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(lowerlevelRow("AccountID"), 0, True) & " AND CostCenterID = " & xNullFunctions.iNull(lowerlevelRow("CostCenterID"), 1, True))
                        For Each MTDBudgetRow As DataRow In MTDBudgetRows
                            MTDBudget += xNullFunctions.decNull(MTDBudgetRow("BudgetedAmount"), 0, True)
                            MTDBudgetRow("Used") = 1
                        Next

                        Dim ytdBudgetRows() As DataRow = mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(lowerlevelRow("AccountID"), 0, True) & " AND CostCenterID = " & xNullFunctions.iNull(lowerlevelRow("CostCenterID"), 1, True))
                        For Each ytdBudgetRow As DataRow In ytdBudgetRows
                            ytdBudget += xNullFunctions.decNull(ytdBudgetRow("BudgetedAmount"), 0, True)
                            ytdBudgetRow("Used") = 1
                        Next
                    Next

                    ' The account's own budget rows are taken for any cost center.
                    Dim mthbudgetRows() As DataRow = mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(AnnualBudgetRow("AccountID"), 0, True))
                    For Each mthbudgetRow As DataRow In mthbudgetRows
                        MTDBudget += xNullFunctions.decNull(mthbudgetRow("BudgetedAmount"), 0, True)
                        mthbudgetRow("Used") = 1
                    Next

                    Dim ytdbudgetAllRows() As DataRow = mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(AnnualBudgetRow("AccountID"), 0, True))
                    For Each ytdbudgetRow As DataRow In ytdbudgetAllRows
                        ytdBudget += xNullFunctions.decNull(ytdbudgetRow("BudgetedAmount"), 0, True)
                        ytdbudgetRow("Used") = 1
                    Next


                    ' Every entry of this pass has a nonzero annual budget, so hiding zero
                    ' balances keeps it.

                    If iTranCnt > 0 Then
                        If Not IsBalanceSheetItem(xNullFunctions.sNull(AnnualBudgetRow("AccountType"), 0, True)) Then
                            Dim targetType As PrimaryType = Nothing
                            If IsIncome(xNullFunctions.sNull(AnnualBudgetRow("AccountType"), 0, True)) Then
                                targetType = mIncome
                            ElseIf IsExpense(xNullFunctions.sNull(AnnualBudgetRow("AccountType"), 0, True)) Then
                                targetType = mExpense
                            ElseIf IsReserveIncome(xNullFunctions.sNull(AnnualBudgetRow("AccountType"), 0, True)) Then
                                targetType = mReserveIncome
                            ElseIf IsReserveExpense(xNullFunctions.sNull(AnnualBudgetRow("AccountType"), 0, True)) Then
                                targetType = mReserveExpense
                            End If
                            If targetType IsNot Nothing Then
                                Dim Category As Common_Objects.Category = targetType.GetCategory(AnnualBudgetRow)
                                ' No year-to-date amount is summed in this pass, so 0 is passed.
                                If Category IsNot Nothing Then Category.ChildAccounts.Add(CreateChildAccount(AnnualBudgetRow, MTDamt, 0, MTDBudget, ytdBudget, bShowAccountNumber))
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' Any failure, including a marker column that already exists, ends all passes. Groups
            ' filled so far stay as they are.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

End Class
