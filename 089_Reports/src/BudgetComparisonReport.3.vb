' Builds ReportAccount objects for a budget comparison report from a balance row and totals
' supplied by the caller. It also adds annual budget amounts looked up in the shared mDSBalances
' data set. The YTD-total variant also adds the budget rows of child accounts found in the
' ytdBalances and Balances tables. It marks each child budget row it consumes in a "Used" column,
' so those marks carry over between calls while a report is built.
Imports CommonObjects
Imports ToolTips
Imports CaliberData.DBInterface
Imports Common_Objects
Imports CommonClasses
Imports AlmeVo

Partial Public Class BudgetComparisonReport
    Inherits ReportBase

#Region "Child Account Construction: YTD Total"

    Private Function CreateChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, _
                                        ByVal YTDTotBalance As Decimal, _
                                        ByVal budgetedBal As Decimal, _
                                        ByVal YTDBudgetedBal As Decimal, _
                                        ByVal bShowAccountNumber As Boolean) As ReportAccount

        Try
            Dim act As New ReportAccount(bShowAccountNumber)
            act.AccountID = iNull(dr("AccountID"))
            act.AccountName = sNull(dr("AccountName"))
            act.AccountNumber = sNull(dr("AccountNumber"))
            act.Total = TotBalance
            act.YTDTotal = YTDTotBalance
            act.Budgeted = budgetedBal
            act.YTDBudgeted = YTDBudgetedBal
            'mark account as used
            If Not mDSBalances.Tables("AnnualBudget").Columns.Contains("Used") Then
                ' The column is added on first use; new cells are null, so "Used IS NULL" matches
                ' every budget row until one is marked.
                mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(System.String))
            End If
            'add in budget amounts
            For Each drBudget As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(act.AccountID, 1))
                act.AnnualBudget += decNull(drBudget("BudgetedAmount"))
            Next
            'add in child accounts under this account to the budget
            For Each drYTD As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(act.AccountID))
                ' A child listed in both ytdBalances and Balances counts once. If its budget is
                ' 500, this loop adds 500 and marks the row, so the Balances loop below skips it.
                For Each drBudget As DataRow In mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & iNull(drYTD("AccountID")))
                    act.AnnualBudget += decNull(drBudget("BudgetedAmount"))
                    drBudget("Used") = "X"
                Next
            Next
            'regular balances
            For Each dr3 As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & iNull(act.AccountID))
                For Each drBudget As DataRow In mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & iNull(dr3("AccountID")))
                    act.AnnualBudget += decNull(drBudget("BudgetedAmount"))
                    drBudget("Used") = "X"
                Next
            Next
            Return act
        Catch ex As Exception
            ' Rethrows the original exception with its stack trace intact; nothing is handled
            ' here.
            Throw
        End Try
    End Function

#End Region

#Region "Child Account Construction: YTD"

    ''' <summary>
    ''' Unlike CreateChildAccount, this leaves Total unset and sums only the account's own budget
    ''' rows, without reading or setting Used.
    ''' </summary>
    Private Function CreateYTDChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, _
                                        ByVal budgetedBal As Decimal, _
                                        ByVal YTDBudgetedBal As Decimal, _
                                        ByVal bShowAccountNumber As Boolean) As ReportAccount

        Try
            Dim act As New ReportAccount(bShowAccountNumber)

            act.AccountID = iNull(dr("AccountID"))
            act.AccountName = sNull(dr("AccountName"))
            act.AccountNumber = sNull(dr("AccountNumber"))
            ' Here the passed balance becomes YTDTotal, not Total.
            act.YTDTotal = totBalance
            act.Budgeted = budgetedBal
            act.YTDBudgeted = YTDBudgetedBal

            For Each dr2 As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & iNull(act.AccountID, 1))
                act.AnnualBudget += decNull(dr2("BudgetedAmount"))
            Next

            Return act
        Catch ex As Exception
            Throw
        End Try
    End Function

#End Region

End Class
