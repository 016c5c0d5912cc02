' Builds report account objects for the budget comparison report from a data row and balance and
' budget figures passed in by the caller. The annual budget is summed from the AnnualBudget table
' in the shared mDSBalances data set. CreateChildAccount also adds the budget rows of the
' account's children found in the ytdBalances and Balances tables. It marks each of those rows in
' a Used column so the row is counted once. The marks stay on the shared table, so later calls
' skip rows an earlier account has already claimed, and the order of calls decides which account
' gets a shared child's budget.
Imports DataCore
Imports CommonClasses
Imports AlmeVo.xNullFunctions
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting

Partial Public Class BudgetComparisonReportAltSort
    Inherits CommonClasses.ReportBase

    Private Function CreateChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal budgetedbal As Decimal, ByVal YTDBudgetedBal As Decimal, ByVal bShowAccountNumber As Boolean) As Common_Objects.ReportAccount
        Try
            Dim tmpReportAccount As New Common_Objects.ReportAccount(bShowAccountNumber)

            tmpReportAccount.AccountID = iNull(dr("AccountID"))
            tmpReportAccount.AccountName = sNull(dr("AccountName"))
            tmpReportAccount.AccountNumber = sNull(dr("AccountNumber"))
            tmpReportAccount.Total = TotBalance
            tmpReportAccount.YTDTotal = YTDTotBalance
            tmpReportAccount.Budgeted = budgetedbal
            tmpReportAccount.YTDBudgeted = YTDBudgetedBal
            ' The Used column is added as a string on first use; unclaimed rows hold DBNull, so
            ' the IS NULL filters below find them, and a row holding "X" counts as claimed.
            If Not mDSBalances.Tables("AnnualBudget").Columns.Contains("Used") Then mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(String))
            ' The account's own budget rows are summed without checking or setting Used.
            For Each dr2 As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(tmpReportAccount.AccountID))
                tmpReportAccount.AnnualBudget += (decNull(dr2("BudgetedAmount")))
            Next
            For Each dr2 As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(tmpReportAccount.AccountID))
                ' Example: account 10 with its own rows of 100 and 50, and child 11 budgeted 200,
                ' gets 350; if 11 is also listed under Balances, its row is already marked and is
                ' skipped, so the total stays 350.
                For Each dr3 As DataRow In mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & iNull(dr2("AccountID")))
                    tmpReportAccount.AnnualBudget += (decNull(dr3("BudgetedAmount")))
                    dr3("Used") = "X"
                Next
            Next
            For Each dr3 As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & iNull(tmpReportAccount.AccountID))
                For Each dr4 As DataRow In mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & iNull(dr3("AccountID")))
                    tmpReportAccount.AnnualBudget += (decNull(dr4("BudgetedAmount")))
                    dr4("Used") = "X"
                Next
            Next
            Return tmpReportAccount
        Catch ex As Exception
            ' Throw alone rethrows the same exception with its stack trace intact.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' The balance passed in goes to YTDTotal, and Total is not assigned; only the account's own
    ''' budget rows are summed, with no Used check or marking.
    ''' </summary>
    Private Function CreateYTDChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Decimal, ByVal bShowAccountNumber As Boolean) As Common_Objects.ReportAccount
        Try
            Dim tmpReportAccount As New Common_Objects.ReportAccount(bShowAccountNumber)
            tmpReportAccount.AccountID = iNull(dr("AccountID"))
            tmpReportAccount.AccountName = sNull(dr("AccountName"))
            tmpReportAccount.AccountNumber = sNull(dr("AccountNumber"))
            tmpReportAccount.YTDTotal = totBalance
            tmpReportAccount.Budgeted = budgetedBal
            tmpReportAccount.YTDBudgeted = YTDBudgetedBal
            For Each dr2 As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(tmpReportAccount.AccountID))
                tmpReportAccount.AnnualBudget += (decNull(dr2.Item("BudgetedAmount")))
            Next
            Return tmpReportAccount
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
