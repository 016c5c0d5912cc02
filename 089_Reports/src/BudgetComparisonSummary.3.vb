' Builds report account objects for the budget comparison summary, filling in the actual and
' budget amounts passed in and deriving each account's annual budget from the shared mDSBalances
' data set. CreateChildAccount adds the account's own AnnualBudget rows and then rolls up the
' budget rows of its child accounts, marking each one in a Used column so it is counted once
' across calls. CreateYTDChildAccount sums only the account's own rows.
Imports Common_Banking
Imports CommonClasses.Common_Functions
Imports AlmeVo
Imports System.Data.SqlClient


Partial Public Class BudgetComparisonSummary
    Inherits CommonClasses.ReportBase

#Region "sub routines and functions"

    Private Function CreateChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Decimal, ByVal bShowAccountNumber As Boolean) As Common_Objects.ReportAccount

        Try
            Dim ra As New Common_Objects.ReportAccount(bShowAccountNumber)

            ra.AccountID = xNullFunctions.iNull(dr("AccountID"))
            ra.AccountName = xNullFunctions.sNull(dr("AccountName"))
            ra.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
            ra.Total = TotBalance
            ra.YTDTotal = YTDTotBalance
            ra.Budgeted = budgetedBal
            ra.YTDBudgeted = YTDBudgetedBal

            ' The Used column must exist before the "Used IS NULL" filters below, because a Select
            ' that names an unknown column fails.
            If mDSBalances.Tables("AnnualBudget").Columns.Contains("Used") = False Then
                mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(String))
            End If

            ' The account's own budget rows are not filtered by Used and are not marked, so they
            ' are summed again on every call for that account.
            Dim rs() As DataRow = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(ra.AccountID, 1))
            For Each r As DataRow In rs
                ra.AnnualBudget += xNullFunctions.decNull(r("BudgetedAmount"))
            Next

            ' Children are found by ParentID in ytdBalances and then in Balances. If account 7 is
            ' a child of account 3 in both tables, its budget is added in the first loop and
            ' skipped in the second, because its rows now hold "X".
            rs = mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(ra.AccountID))
            For Each r As DataRow In rs
                Dim rb() As DataRow = mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(r("AccountID")))
                For Each rbal As DataRow In rb
                    ra.AnnualBudget += xNullFunctions.decNull(rbal("BudgetedAmount"))
                    rbal("Used") = "X"
                Next
            Next

            rs = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(ra.AccountID))
            For Each r As DataRow In rs
                Dim rb() As DataRow = mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(r("AccountID")))
                For Each rbal As DataRow In rb
                    ra.AnnualBudget += xNullFunctions.decNull(rbal("BudgetedAmount"))
                    rbal("Used") = "X"
                Next
            Next
            Return ra
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Unlike CreateChildAccount, totBalance goes to YTDTotal, Total is left unset, and no child
    ''' budgets are added or marked.
    ''' </summary>
    Private Function CreateYTDChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Decimal, ByVal bShowAccountNumber As Boolean) As Common_Objects.ReportAccount

        Try
            Dim ra As New Common_Objects.ReportAccount(bShowAccountNumber)

            ra.AccountID = xNullFunctions.iNull(dr("AccountID"))
            ra.AccountName = xNullFunctions.sNull(dr("AccountName"))
            ra.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))

            ra.YTDTotal = totBalance
            ra.Budgeted = budgetedBal
            ra.YTDBudgeted = YTDBudgetedBal

            Dim rs() As DataRow = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(ra.AccountID, 1))
            For Each r As DataRow In rs
                ra.AnnualBudget += xNullFunctions.decNull(r("BudgetedAmount"))
            Next

            Return ra
        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region

End Class
