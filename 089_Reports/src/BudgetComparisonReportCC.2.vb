' Sorts the report's balance and budget tables into four account groups (income, expense, reserve
' income and reserve expense), so the report shows both monthly and year-to-date figures against
' budget. Pass one walks the top-level rows of Balances and folds each one's direct children,
' year-to-date rows and budgets into a single line. Pass two lists the year-to-date rows that no
' parent claimed, and pass three lists the annual budgets still unclaimed. A "Used" mark on the
' shared tables stops a row from being counted by more than one line, so the order of the passes
' matters.
Imports CommonClasses.DevXMgr
Imports AlmeVo
Imports Reports.CommonFunctions

Partial Public Class BudgetComparisonReportCC
    Inherits CommonClasses.ReportBase

    'Process the dataset.  Run through the dataset twice.
    'The first time is to add the parents accounts and 
    'the second time is to add the child accounts.  This
    'ensures that we initialize the parent correctly with
    'the first child instead of accumulating the totals
    'from the other children.
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean

        ' Every failure, including a missing table or column, ends in the Catch, which puts the
        ' message in erMsg and returns False instead of throwing.
        Try

            ' Zero-balance lines are hidden by default, both when mURD is Nothing and when its
            ' HideZeroBalances flag is set.
            Dim bHideZeroBalances As Boolean = True

            If Not mURD Is Nothing Then
                bHideZeroBalances = mURD.HideZeroBalances
            End If
            ' The four groups are rebuilt on each call and filled in place. A line is kept only if
            ' its AccountType matches one of these four groups and is not a balance sheet type.
            mIncome = New Common_Objects.PrimaryType("Income")
            mExpense = New Common_Objects.PrimaryType("Expense")
            mReserveIncome = New Common_Objects.PrimaryType("Reserve Income")
            mReserveExpense = New Common_Objects.PrimaryType("Reserve Expense")

            'Add a used column to the YTDBalance and ChartOfAccounts tables.
            'This will be used to easily track if the account had any
            'balances, budget, or activity.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))
            ' Columns.Add throws when a column of that name already exists, so this method can run
            ' only once on a loaded dataset; a second call returns False.
            mDSBalances.Tables("Budgeted").Columns.Add("Used", GetType(Integer))
            mDSBalances.Tables("ytdBudgeted").Columns.Add("Used", GetType(Integer))
            ' AnnualBudget marks its rows with "X" rather than 1, but the "Used IS NULL" filters
            ' treat both kinds of mark the same way.
            mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(String))

            ' The pass-one sort needs SortOrder. When the column is added here, every row holds
            ' null in it, so the order falls back to CategoryName and AccountNumber.
            If Not mDSBalances.Tables("Balances").Columns.Contains("SortOrder") Then
                mDSBalances.Tables("Balances").Columns.Add("SortOrder", GetType(Integer))
            End If

            'Run through once figuring out the parent amounts.
            For Each workRow As DataRow In mDSBalances.Tables("Balances").Select("ParentID = 0  OR ParentID IS NULL", "SortOrder, CategoryName, AccountNumber")
                ' The top-level row's own monthly balance and transaction count start the line's
                ' totals.
                Dim mthBalance As Decimal = xNullFunctions.decNull(workRow("Balance"))
                Dim ytdBalance As Decimal = 0.0
                Dim iTransactionCount As Integer = xNullFunctions.iNull(workRow("TransactionCount"))
                Dim parentBudget As Decimal = 0.0
                Dim parentYTDBudget As Decimal = 0.0

                ' When zero balances are shown, the count is forced up to at least 1. Because the
                ' hide rule at the end needs bHideZeroBalances, every top-level row of a matching
                ' type is then listed, even one with nothing on it.
                If Not bHideZeroBalances And iTransactionCount = 0 Then
                    iTransactionCount = 1
                End If

                'For the parent's monthly and yearly balances
                'parents.  We have to check in the future
                'if their child is a parent which case we
                'would add its child in the future.
                For Each row2 As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(workRow("AccountID")))
                    ' Only direct children are added here. Balances has no Used mark, and pass one
                    ' visits only top-level rows, so a child is never listed on its own from this
                    ' table.
                    mthBalance += xNullFunctions.decNull(row2("Balance"))
                    iTransactionCount += xNullFunctions.iNull(row2("TransactionCount"))

                    'For the parent monthly budget
                    'we have to find the child's budget and add 
                    'it into the parent's budget.
                    For Each budgetRow As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(row2("AccountID")))
                        parentBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                        budgetRow("Used") = 1
                    Next

                Next

                'For the parent's yearToDate balance sheet 
                'parents.  We have to check in the future
                'if their child is a parent which case we
                'would add its child in the future.
                For Each row2 As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    ytdBalance += xNullFunctions.decNull(row2("Balance"))
                    iTransactionCount += xNullFunctions.iNull(row2("TransactionCount"))
                    row2("Used") = 1

                    'For the parent yearToDate budget
                    'we have to find the child's budget and add 
                    'it into the parent's budget.
                    For Each row3 As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(workRow("AccountID")))
                        ytdBalance += xNullFunctions.decNull(row3("Balance"))
                        iTransactionCount += xNullFunctions.iNull(row3("TransactionCount"))
                        row3("Used") = 1
                        For Each budgetRow As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(row3("AccountID")))
                            parentYTDBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                            budgetRow("Used") = 1
                        Next
                    Next

                Next


                ' The count rises once for each budget row that leaves the running total non-zero.
                ' For example, rows of 0 and then 500 add 1, while rows of 500 and then -500 add 1
                ' for the first row and nothing for the second.
                For Each budgetRow As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    parentBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                    budgetRow("Used") = 1

                    If parentBudget <> 0 Then
                        iTransactionCount += 1
                    End If
                Next

                For Each budgetRow As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    parentYTDBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                    budgetRow("Used") = 1

                    If parentYTDBudget <> 0 Then
                        iTransactionCount += 1
                    End If
                Next
                For Each parentRow As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(workRow("AccountID")))
                    For Each budgetRow As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(parentRow("AccountID")))
                        parentBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                        budgetRow("Used") = 1
                        iTransactionCount += 1
                    Next

                    For Each budgetRow As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(parentRow("AccountID")))
                        parentYTDBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                        budgetRow("Used") = 1
                        iTransactionCount += 1
                    Next
                Next

                Dim annualBudget As Decimal = 0.0
                ' This lookup has no Used filter and marks every annual row of the account with
                ' "X", which keeps pass three from listing the account again. Only non-zero
                ' amounts raise the count.
                For Each budgetRow As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    If xNullFunctions.decNull(budgetRow("BudgetedAmount")) <> 0 Then
                        iTransactionCount += 1
                    End If

                    annualBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                    budgetRow("Used") = "X"
                Next

                ' With hiding on, activity that nets to nothing is dropped. For example, three
                ' transactions totalling 0, with no budgets of any kind, give a count of 3 that is
                ' reset to 0.
                If mthBalance = 0 And ytdBalance = 0 And parentBudget = 0 And parentYTDBudget = 0 And iTransactionCount > 0 And annualBudget = 0 And bHideZeroBalances Then
                    iTransactionCount = 0
                End If

                ' Balance sheet types and types outside the four groups are dropped, as is a row
                ' for which GetCategory returns Nothing, even when the count is above zero.
                If iTransactionCount > 0 Then
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(workRow("AccountType"))) Then
                        Dim pt As Common_Objects.PrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mReserveExpense
                        End If

                        If pt IsNot Nothing Then
                            Dim Cat As Common_Objects.Category = pt.GetCategory(workRow)
                            If Cat IsNot Nothing Then
                                ' Only this pass passes the monthly balance. The year-to-date
                                ' passes below build their lines without one.
                                Cat.ChildAccounts.Add(CreateChildAccount(workRow, mthBalance, ytdBalance, parentBudget, parentYTDBudget, bShowAccountNumber))
                            End If
                        End If

                    End If
                End If
            Next

            'YTD is always presented on the report no matter what
            'so the check for the balance sheet items is irrelevant
            'because the balance sheet items would have been added 
            'by the 56398 account when we are looking at the month report.
            'The YTD Statement Of Activity report would contain the 
            'balance sheet items.  We want to add the non-used YTD
            'balance so we check to see if the row has been used 
            'before by a parent.  
            For Each workRow As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")
                ' The Select array was taken before the loop, so rows claimed by an earlier
                ' iteration's child lookup must be skipped here. Rows are visited by category and
                ' account number, so a child reached before its parent is listed on its own and is
                ' not folded into that parent.
                If Not IsDBNull(workRow("Used")) Then Continue For
                ' The row is marked before its children are looked up, so no later row can claim
                ' it.
                workRow("Used") = 1
                Dim ytdBalance As Decimal = xNullFunctions.decNull(workRow("Balance"))
                Dim iTransactionCount As Integer = xNullFunctions.iNull(workRow("TransactionCount"))
                Dim parentBudget As Decimal = 0.0
                Dim parentYTDBudget As Decimal = 0.0

                'For the parent's yearToDate balance sheet 
                'parents.  We have to check in the future
                'if their child is a parent which case we
                'would add its child in the future.
                For Each row2 As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(workRow("AccountID")))
                    ytdBalance += xNullFunctions.decNull(row2("Balance"))
                    iTransactionCount += xNullFunctions.iNull(row2("TransactionCount"))
                    row2("Used") = 1

                    ' Child budgets in this pass must match the child's cost center as well as its
                    ' account. Unlike pass one, budgets here do not raise the count.
                    For Each budgetRow As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(row2("AccountID")) & " AND CostCenterID = " & xNullFunctions.iNull(row2("CostCenterID"), 1))
                        parentBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                        budgetRow("Used") = 1
                    Next

                    For Each budgetRow As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(row2("AccountID")) & " AND CostCenterID = " & xNullFunctions.iNull(row2("CostCenterID"), 1))
                        parentYTDBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                        budgetRow("Used") = 1
                    Next

                Next


                ' The account's own budgets match on the account only, with no cost-center filter,
                ' and they do not raise the count either.
                For Each budgetRow As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    parentBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                    budgetRow("Used") = 1
                Next

                For Each budgetRow As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    parentYTDBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                    budgetRow("Used") = 1
                Next

                Dim annualBudget As Decimal = 0.0
                ' This works the same way as the annual-budget lookup in pass one: all rows of the
                ' account are marked with "X", and each non-zero amount adds 1.
                For Each budgetRow As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    If xNullFunctions.decNull(budgetRow("BudgetedAmount")) <> 0 Then
                        iTransactionCount += 1
                    End If

                    annualBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                    budgetRow("Used") = "X"
                Next

                ' The hide test has no monthly balance term, because lines from this pass carry
                ' only year-to-date figures.
                If ytdBalance = 0 And parentBudget = 0 And parentYTDBudget = 0 And iTransactionCount > 0 And annualBudget = 0 And bHideZeroBalances Then
                    iTransactionCount = 0
                End If

                If iTransactionCount > 0 Then
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(workRow("AccountType"))) Then
                        Dim pt As Common_Objects.PrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mReserveExpense
                        End If

                        If pt IsNot Nothing Then
                            Dim Cat As Common_Objects.Category = pt.GetCategory(workRow)
                            If Cat IsNot Nothing Then
                                Cat.ChildAccounts.Add(CreateYTDChildAccount(workRow, ytdBalance, parentBudget, parentYTDBudget, bShowAccountNumber))
                            End If
                        End If
                    End If
                End If

            Next

            ' Only accounts whose annual budget was reached by neither pass above are left here,
            ' meaning accounts with no top-level Balances row and no unclaimed ytdBalances row.
            ' Null amounts are skipped.
            For Each workRow As DataRow In mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND BudgetedAmount IS NOT NULL", "CategoryName, AccountNumber")


                Dim parentBudget As Decimal = 0.0
                ' The count starts at 1, so the line passes the count test below and only the hide
                ' rule can drop it.
                Dim iTransactionCount As Integer = 1

                Dim ytdBalance As Decimal = 0.0
                Dim ytdYTDBudget As Decimal = 0.0
                Dim annualBudget As Decimal = 0.0

                ' The row being processed is marked as soon as it is reached, before the child and
                ' budget lookups.
                workRow("Used") = "X"

                ' Unlike the passes above, these child rows are summed without being marked as
                ' used.
                For Each parentRow As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(workRow("AccountID")))
                    ytdBalance += xNullFunctions.decNull(parentRow("Balance"))
                    iTransactionCount += xNullFunctions.iNull(parentRow("TransactionCount"))

                    For Each budgetRow As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(parentRow("AccountID")) & " AND CostCenterID = " & xNullFunctions.iNull(parentRow("CostCenterID"), 1))
                        parentBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                        budgetRow("Used") = 1
                    Next

                    For Each budgetRow As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(parentRow("AccountID")) & " AND CostCenterID = " & xNullFunctions.iNull(parentRow("CostCenterID"), 1))
                        ytdYTDBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                        budgetRow("Used") = 1
                    Next
                Next

                For Each budgetRow As DataRow In mDSBalances.Tables("Budgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    parentBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                    budgetRow("Used") = 1
                Next

                For Each budgetRow As DataRow In mDSBalances.Tables("YTDBudgeted").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    ytdYTDBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                    budgetRow("Used") = 1
                Next

                ' This loop has no Used filter and marks nothing, so it sums every annual row of
                ' the account, including the current one. For example, a single row of 1200 gives
                ' a count of 2 and an annual budget of 1200.
                For Each budgetRow As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(workRow("AccountID")))
                    If xNullFunctions.decNull(budgetRow("BudgetedAmount")) <> 0 Then
                        iTransactionCount += 1
                    End If

                    annualBudget += xNullFunctions.decNull(budgetRow("BudgetedAmount"))
                Next

                ' This has the same hide rule as the second pass.
                If ytdBalance = 0 And parentBudget = 0 And ytdYTDBudget = 0 And iTransactionCount > 0 And annualBudget = 0 And bHideZeroBalances Then
                    iTransactionCount = 0
                End If

                If iTransactionCount > 0 Then
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(workRow("AccountType"))) Then
                        Dim pt As Common_Objects.PrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(workRow("AccountType"))) Then
                            pt = mReserveExpense
                        End If

                        If pt IsNot Nothing Then
                            Dim Cat As Common_Objects.Category = pt.GetCategory(workRow)
                            If Cat IsNot Nothing Then
                                Cat.ChildAccounts.Add(CreateYTDChildAccount(workRow, ytdBalance, parentBudget, ytdYTDBudget, bShowAccountNumber))
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Only the message is kept. The groups may already hold some of the lines added before
            ' the failure.
            erMsg = ex.Message
            Return False
        End Try

        ' True means the four groups now hold every line that passed the hide and type tests.
        Return True

    End Function

End Class
