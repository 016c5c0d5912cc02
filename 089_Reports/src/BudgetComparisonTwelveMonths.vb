' Builds a twelve-month budget-versus-actual HTML report for one client, covering the fiscal year
' that contains the posting end date. RunReport first reads the client's fiscal start month and
' checks for an approved budget. It then has GenerateData fill mDSBalances with the account list,
' starting balances, a fiscal-year-to-date table, and one actuals and one budget table per month.
' ParseOutData folds child accounts into their parents and spreads the rows over four
' BudgetCompPrimaryType trees and twelve SummaryObject totals, which share their index with
' mARDateRanges. RunHTMLReport then writes the income and expense sections and stores the page in
' mHTML, so these steps must run in this order.
Imports System.Reflection
Imports System.Text
Imports CaliberData
Imports CommonClasses
Imports AlmeVo

''' <summary>
''' Report class for the BudgetComparisonTwelveMonths report type. The constructor inputs persist
''' between runs, while GenerateData and ParseOutData recreate the data set, the range list, the
''' summary list and the four primary trees on each run.
''' </summary>
Public Class BudgetComparisonTwelveMonths
    Inherits ReportBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' Holds every table the report reads: COA, NVP, ytdBalances, one BalancesN for each month up
    ''' to the posting end, and one BudgetedN for each of the twelve months. N is the 0-based
    ''' position of the month in mARDateRanges.
    ''' </summary>
    Dim mDSBalances As DataSet
    ''' <summary>
    ''' The four result trees, filled by ParseOutData. Each one gets exactly one cost center, named
    ''' Period with ID 0, so every lookup that takes the first cost center lands on that entry.
    ''' </summary>
    Dim mIncome As BudgetCompPrimaryType
    Dim mReserveIncome As BudgetCompPrimaryType
    Dim mExpense As BudgetCompPrimaryType
    Dim mReserveExpense As BudgetCompPrimaryType
    ''' <summary>
    ''' Month number in which the fiscal year starts. The constructor value is provisional:
    ''' RunReport replaces it with the client's stored FYStartMonth before any date math runs.
    ''' </summary>
    Dim mFYMonth As Int32 = 1
    ''' <summary>
    ''' Passed to CurrencyHelper.IFormatCurrency on every amount cell, so one flag controls the
    ''' number format of the whole page.
    ''' </summary>
    Dim mUseCondensedCurrencyFormatting As Boolean = False
    Dim mClientID As Int32 = 0
    Dim mClientName As String = ""
    ''' <summary>
    ''' Set by the constructor to midnight of the given start date. GenerateData later overwrites it
    ''' with the first day of the fiscal year, and that value is what the header prints.
    ''' </summary>
    Dim mPostingStart As Date
    ''' <summary>
    ''' Inclusive end at 23:59:59. It decides which months load actuals and which months count
    ''' toward the year-to-date cells.
    ''' </summary>
    Dim mPostingEnd As Date
    Dim mbShowAccountNumber As Boolean = False
    Dim mNetIncomeLabel As String = ""
    ''' <summary>
    ''' One SummaryObject per month, added in the same order as mARDateRanges, so index i in both
    ''' lists refers to the same month.
    ''' </summary>
    Dim mARSummaryObjects As ArrayList
    ''' <summary>
    ''' Twelve consecutive month ranges starting at the fiscal-year start. A range's position is the
    ''' suffix of its Balances and Budgeted table names and the PeriodIndex stored on account period
    ''' amounts.
    ''' </summary>
    Dim mARDateRanges As ArrayList
    ''' <summary>
    ''' Starting balances copied from the NVP table in RunReport and stamped onto every
    ''' SummaryObject. If NVP has no rows, they keep their previous value, which is 0 on a new
    ''' instance.
    ''' </summary>
    Dim mActualStartingBalance As Decimal = 0
    Dim mBudgetStartingBalance As Decimal = 0
    ''' <summary>
    ''' Becomes True when RunReport finds no approved budget. It is exposed through
    ''' ContainsNonApprovedBudget so callers can tell the message page from a real report.
    ''' </summary>
    Dim mNonApprovedBudget As Boolean = False
#End Region

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "BudgetComparisonTwelveMonths"
        End Get
    End Property

    ''' <summary>
    ''' Captures the report inputs. The start date is trimmed to midnight and the end date is
    ''' extended to the last second of its day. No queries run until RunReport.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters,
                       ByVal iClientID As Int32,
                       ByVal sClientName As String,
                       ByVal sReportName As String,
                       ByVal dStartDate As Date,
                       ByVal dEndDate As Date,
                       ByVal bShowAccountNumber As Boolean,
                       ByVal bZeroBalances As Boolean,
                       ByVal sNetIncomeLabel As String,
                       ByVal RetainedEarningsGLAccount As Int32,
                       ByVal FYSTartMonth As Int32,
                       Optional ByVal useCondensedCurrencyFormatting As Boolean = False)

        ' The base class receives the connection parameters and the report type. ClientID and
        ' ReportTitle are set on the base as well as in local fields.
        MyBase.New(_cp, Enums.ReportTypes.BudgetComparisonTwelveMonths)
        MyBase.ClientID = iClientID
        mClientID = iClientID
        mClientName = sClientName
        MyBase.ReportTitle = sReportName

        mPostingStart = New Date(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        ' Extending the end to 23:59:59 lets the range query include the whole end day. It also
        ' makes a month range that ends at midnight on the same day compare as not later than the
        ' posting end.
        mPostingEnd = New Date(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        ' Only provisional: RunReport reloads the fiscal start month from the Clients table before
        ' GenerateData uses it.
        mFYMonth = FYSTartMonth
        mUseCondensedCurrencyFormatting = useCondensedCurrencyFormatting
        Landscape = False
        Landscape = False
    End Sub

    ''' <summary>
    ''' Fills mDSBalances and mARDateRanges. It returns False with erMsg set as soon as a required
    ''' query fails, leaving the data set partly filled. It depends on mFYMonth already being
    ''' loaded, because the anchor date and all twelve ranges are derived from it.
    ''' </summary>
    Private Function GenerateData(ByRef erMsg As String) As Boolean
        mDSBalances = New DataSet()
        Dim sql As String = ""
        Dim iPriorYear As Integer = mPostingEnd.Year
        Dim iPostingMonth As Int32 = mPostingEnd.Month
        ' Picks the calendar year in which the current fiscal year began: if the fiscal start
        ' month is later than the posting end month, the year began in the previous calendar year.
        ' Example: start month 7 with an end in month 3 of year Y gives Y-1, while start month 1
        ' always gives Y.
        If mFYMonth > mPostingEnd.Month Then iPriorYear = mPostingEnd.Year - 1
        ' First day of the fiscal year at midnight. It anchors the twelve ranges, the
        ' starting-balance date and the year-to-date query.
        Dim myPriorDate As New DateTime(iPriorYear, mFYMonth, 1, 0, 0, 0)
        myPriorDate.AddMinutes(-1)

        ' Replaces the caller's start date, so the report spans the full fiscal year whatever
        ' start date was passed in. AddTheadSection later prints this value.
        mPostingStart = myPriorDate
        Dim start As Date = mPostingStart
        mARDateRanges = New ArrayList
        ' Builds twelve month ranges, each running from the first of a month to the day before the
        ' next month's first, both at midnight. Example: a fiscal start on the 1st of month 7
        ' gives ranges for months 7 through 12, then months 1 through 6 of the following year.
        For i As Int32 = 0 To 11
            Dim drObj As New DateRangeObject(start, start.AddMonths(1).AddDays(-1))
            mARDateRanges.Add(drObj)
            start = start.AddMonths(1)
        Next

        ' Loads the chart of accounts into COA. This class reads only its AccountNumber and
        ' AccountID columns, and only to find the accounts that feed the starting balances.
        sql = "EXEC [GetBudgetReportAccountList] " & xNullFunctions.iNull(mClientID, 1,)
        If Not Globals.DT.SelectFill(sql, "COA", mDSBalances, erMsg) Then Return False

        'Do we need to add cash flow summmary accounts?
        Dim alCashAccounts As New ArrayList
        ' Collects the IDs of accounts numbered 130000 through 130499, inclusive. A row whose
        ' values cannot be converted throws inside the Try and is skipped without notice.
        For Each dr As DataRow In mDSBalances.Tables("COA").Rows
            Try
                If (xNullFunctions.iNull(dr("AccountNumber"), 0,) >= "130000") And (xNullFunctions.iNull(dr("AccountNumber"), 0,) <= "130499") Then
                    alCashAccounts.Add(xNullFunctions.iNull(dr("AccountID"), 0,))
                End If
            Catch ex As Exception
            End Try
        Next

        'Get the ending balance for the period
        'The Data Table
        Dim iNewTable As New DataTable("NVP")
        ' NVP is added even when it stays empty, because RunReport iterates this table without
        ' checking that it exists.
        iNewTable.Columns.Add("Name", GetType(String))
        iNewTable.Columns.Add("Value", GetType(Decimal))
        mDSBalances.Tables.Add(iNewTable)
        ' With no accounts in the range, the table gets no rows, and both starting balances in
        ' RunReport keep their current values.
        If alCashAccounts.Count > 0 Then
            Dim newActRow As DataRow = iNewTable.NewRow
            newActRow("Name") = "ActualStartingBalance"
            newActRow("Value") = 0.0
            Dim newBudRow As DataRow = iNewTable.NewRow
            newBudRow("Name") = "BudgetStartingBalance"
            newBudRow("Value") = 0.0
            ' For every collected account, adds the actual balance as of the fiscal start date and
            ' an estimated balance for the year before the fiscal start year. Both rows accumulate
            ' through late-bound += on their Decimal Value column.
            For Each iAcctNo As Integer In alCashAccounts
                sql = "EXEC [GetAccountBalanceByDate] " & xNullFunctions.iNull(mClientID, 1,) & "," & xNullFunctions.iNull(iAcctNo, 1,) & "," & xNullFunctions.dNull(myPriorDate, 1,)
                Dim incValue As Decimal = 0
                ' A failed actual-balance query ends GenerateData with False.
                If Not Globals.DT.SelectScalarObject(sql, incValue, "dec", erMsg) Then Return False
                newActRow("Value") += xNullFunctions.decNull(incValue, 0, True)

                sql = "EXEC [PriorYearEstBalance] " & xNullFunctions.iNull(mClientID, 1,) & "," & xNullFunctions.iNull(iAcctNo, 1,) & "," & xNullFunctions.iNull(myPriorDate.Year - 1, 1,)
                incValue = 0
                ' The success flag of this call is not checked, so a failure here does not stop
                ' the report, and the loop moves on to the next account.
                Globals.DT.SelectScalarObject(sql, incValue, "dec", erMsg)
                newBudRow("Value") += xNullFunctions.decNull(incValue, 0, True)
            Next
            ' The rows are added only after the loop, so each one holds the finished sum.
            ' AcceptChanges then marks the table's rows as unchanged.
            iNewTable.Rows.Add(newActRow)
            iNewTable.Rows.Add(newBudRow)
            iNewTable.AcceptChanges()
        End If

        ' ytdBalances covers the fiscal start through the posting end. ParseOutData attaches these
        ' figures as year-to-date amounts and uses a Used column so that each row is counted only
        ' once.
        sql = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(mClientID, 1,) & "," & xNullFunctions.dNull(myPriorDate, 1,) & "," & xNullFunctions.dNull(mPostingEnd, 1,)
        If Not Globals.DT.SelectFill(sql, "ytdBalances", mDSBalances, erMsg) Then Return False


        ' Actuals are loaded only for months up to the one containing mPostingEnd, while budgets
        ' are loaded for all twelve months.
        For Each drObj As DateRangeObject In mARDateRanges
            ' A range that ends after mPostingEnd skips the actuals query, unless it is in the
            ' same year and month as mPostingEnd. Example: an end on the 15th of month 3 makes the
            ' month-3 range, which ends on its last day, later than mPostingEnd, but it still
            ' loads actuals. The month-4 range jumps straight to AddBudget.
            If drObj.PostingEnd > mPostingEnd Then
                If drObj.PostingEnd.Year <> mPostingEnd.Year Then
                    GoTo AddBudget
                End If
                If drObj.PostingEnd.Month <> mPostingEnd.Month Then
                    GoTo AddBudget
                End If
            End If

            ' BalancesN is named by the range's position, 0 through 11. ParseOutData tests each
            ' name with Tables.Contains because later months have no such table.
            sql = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(mClientID, 1,) & "," & xNullFunctions.dNull(drObj.PostingStart, 1,) & "," & xNullFunctions.dNull(drObj.PostingEnd, 1,)
            If Not Globals.DT.SelectFill(sql, "Balances" & mARDateRanges.IndexOf(drObj).ToString, mDSBalances, erMsg) Then Return False

AddBudget:
            ' The budget query takes the fiscal-start year and passes the 0-based month position
            ' as both the first and last period, so each BudgetedN holds the budget lines of one
            ' month.
            sql = "EXEC [LoadReportingAccountBudgetedByRange] " & xNullFunctions.iNull(mClientID, 1,) & "," & xNullFunctions.iNull(iPriorYear, 1,) & "," & xNullFunctions.iNull(mARDateRanges.IndexOf(drObj), 1,) & "," & xNullFunctions.iNull(mARDateRanges.IndexOf(drObj), 1,)
            ' Every month must get its BudgetedN table, because ParseOutData reads all twelve
            ' without checking that each exists.
            If Not Globals.DT.SelectFill(sql, "Budgeted" & mARDateRanges.IndexOf(drObj).ToString, mDSBalances, erMsg) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Entry point. It loads the fiscal start month and checks for an approved budget, then runs
    ''' GenerateData, reads the starting balances, and calls ParseOutData and RunHTMLReport in that
    ''' order. Without an approved budget it returns True with a message page in mHTML. Exceptions
    ''' are logged and rethrown, and the elapsed time is logged on every path.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The client's stored fiscal start month is loaded first, so the approved-budget check
            ' uses the same year as GenerateData, which sets mPostingStart and the month ranges.
            Dim fySql As String = "SELECT [FYStartMonth] FROM [Clients] WHERE [ClientID] = " & xNullFunctions.iNull(mClientID, 1,)
            ' A failed lookup ends the run with False before any budget check or data load.
            If Not Globals.DT.SelectScalarInteger(fySql, mFYMonth, erMsg) Then Return False
            Dim iPriorYear As Integer = mPostingEnd.Year
            Dim iPostingMonth As Int32 = mPostingEnd.Month
            If mFYMonth > mPostingEnd.Month Then iPriorYear = mPostingEnd.Year - 1
            Dim sql As String = ""
            sql = "EXEC [CheckForApprovedBudget] " & AlmeVo.xNullFunctions.iNull(mClientID, 1,) & "," & AlmeVo.xNullFunctions.iNull(iPriorYear, 1,)
            Dim resultsInteger As Integer = 0
            If Not Globals.DT.SelectScalarInteger(sql, resultsInteger, erMsg) Then Return False
            ' A result of 0 means no approved budget. Any other value lets the report proceed.
            If resultsInteger = 0 Then
                ' The message is appended to mHTML, not assigned, and True is returned, so the
                ' caller receives a page rather than an error.
                mNonApprovedBudget = True
                'no approved budget, display message here 
                mHTML &= "<html xmlns=""http://www.w3.org/1999/xhtml"">"
                mHTML &= "<head><title>Not Authorized</title>"
                mHTML &= "<body><h1>There is no approved budget for this client, the report '" & ReportTitle & "' cannot be run until an approved budget is selected.</h1></body></html>"
                Return True
            End If
            ' GenerateData must finish before NVP and the month tables can be read below.
            If Not GenerateData(erMsg) Then Return False

            ' Copies the two named values out of NVP by name, so row order does not matter. Names
            ' other than these two are ignored.
            For Each dr As DataRow In mDSBalances.Tables("NVP").Rows
                If xNullFunctions.sNull(dr("Name"), 0,) = "ActualStartingBalance" Then
                    mActualStartingBalance = xNullFunctions.decNull(dr("Value"), 0, True)
                ElseIf xNullFunctions.sNull(dr("Name"), 0,) = "BudgetStartingBalance" Then
                    mBudgetStartingBalance = xNullFunctions.decNull(dr("Value"), 0, True)
                End If
            Next

            ' ParseOutData has to come after the starting balances are read, because it stamps
            ' them onto each SummaryObject it creates.
            If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False
            ' RunHTMLReport replaces mHTML only when it succeeds. A False result passes its erMsg
            ' back to the caller.
            If RunHTMLReport(erMsg) Then Return True
            Return False
        Catch ex As Exception
            ' The fault is logged and the same exception is rethrown. The Finally block still logs
            ' the elapsed time.
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Turns the raw tables into the four primary trees and the twelve SummaryObject totals in
    ''' three passes. The first pass flags income and expense accounts. The second, month by month,
    ''' folds children into parents and records actual, year-to-date and budget amounts. The third
    ''' attaches year-to-date rows nothing consumed. Any exception becomes erMsg and False.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean

        Try
            ' Recreated here so a rerun does not add to totals from an earlier run.
            mARSummaryObjects = New ArrayList
            'Parse out the data into the Type and Cost Center data
            mIncome = New BudgetCompPrimaryType("Income")
            mReserveIncome = New BudgetCompPrimaryType("Reserve Income")
            mExpense = New BudgetCompPrimaryType("Expense")
            mReserveExpense = New BudgetCompPrimaryType("Reserve Expense")
            ' Each primary type gets one cost center named Period with ID 0. Every later lookup
            ' takes the first cost center, so all of a type's accounts end up under this entry.
            Dim iNewCC As BudgetCompObj
            iNewCC = New BudgetCompObj
            iNewCC.CostCenterID = 0
            iNewCC.CostCenterName = "Period"
            mExpense.CostCenters.Add(iNewCC)
            iNewCC = New BudgetCompObj
            iNewCC.CostCenterID = 0
            iNewCC.CostCenterName = "Period"
            mReserveExpense.CostCenters.Add(iNewCC)
            iNewCC = New BudgetCompObj
            iNewCC.CostCenterID = 0
            iNewCC.CostCenterName = "Period"
            mIncome.CostCenters.Add(iNewCC)
            iNewCC = New BudgetCompObj
            iNewCC.CostCenterID = 0
            iNewCC.CostCenterName = "Period"
            mReserveIncome.CostCenters.Add(iNewCC)

            ' The Used column marks ytdBalances rows already counted, so each row's year-to-date
            ' figure is attached only once. GenerateData builds a new data set each run, so the
            ' column cannot already exist here.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Int32))
            Dim aryHasIncome As New ArrayList, aryHasExpense As New ArrayList
            ' First pass: across every month that has actuals, records which accounts had both
            ' transactions and a nonzero balance, split into income and expense lists. It also
            ' records the account's parent, when the parent row is present in the same month's
            ' table.
            For Each dr As DateRangeObject In mARDateRanges
                If mDSBalances.Tables.Contains("Balances" & mARDateRanges.IndexOf(dr).ToString) Then
                    For Each balancesRow As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dr).ToString).Select("", "SortOrder, CategoryName, AccountNumber")
                        ' Both the transaction count and the balance must be nonzero, so an
                        ' account whose activity nets to zero is not flagged.
                        If (xNullFunctions.iNull(balancesRow("TransactionCount"), 0,) <> 0) And (xNullFunctions.decNull(balancesRow("Balance"), 0, True) <> 0) Then
                            Dim iActID As Integer = xNullFunctions.iNull(balancesRow("AccountNumber"), 0,)
                            If IsIncome(xNullFunctions.sNull(balancesRow("AccountType"), 0,)) Then
                                ' The account itself is added without a duplicate check, so it can
                                ' appear once per month. These lists are only ever tested with
                                ' Contains, so repeats do not change any total.
                                aryHasIncome.Add(xNullFunctions.iNull(balancesRow("AccountID"), 0,))
                                If xNullFunctions.iNull(balancesRow("ParentID"), 0,) <> 0 Then
                                    ' The parent is looked up by ID in the same month's table. A
                                    ' parent that has no row in that month is not flagged from
                                    ' this child.
                                    For Each balRow As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dr).ToString).Select("AccountID = " & xNullFunctions.iNull(balancesRow("ParentID"), 0,))
                                        If Not aryHasIncome.Contains(xNullFunctions.iNull(balRow("AccountID"), 0,)) Then
                                            aryHasIncome.Add(xNullFunctions.iNull(balRow("AccountID"), 0,))
                                        End If
                                    Next
                                End If
                            End If
                            If IsExpense(xNullFunctions.sNull(balancesRow("AccountType"), 0,)) Then
                                aryHasExpense.Add(xNullFunctions.iNull(balancesRow("AccountID"), 0,))
                                If xNullFunctions.iNull(balancesRow("ParentID"), 0,) <> 0 Then
                                    For Each balRow As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dr).ToString).Select("AccountID = " & xNullFunctions.iNull(balancesRow("ParentID"), 0,))
                                        If Not aryHasExpense.Contains(xNullFunctions.iNull(balRow("AccountID"), 0,)) Then
                                            aryHasExpense.Add(xNullFunctions.iNull(balRow("AccountID"), 0,))
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    Next
                End If
            Next
            ' Second pass, one month at a time. The SummaryObject is added to the list before it
            ' is filled, so its position matches the month's position in mARDateRanges.
            For Each dr As DateRangeObject In mARDateRanges
                Dim sObj As New SummaryObject
                mARSummaryObjects.Add(sObj)
                sObj.StartingBalanceActual = mActualStartingBalance
                sObj.StartingBalanceBudget = mBudgetStartingBalance
                If mDSBalances.Tables.Contains("Balances" & mARDateRanges.IndexOf(dr).ToString) Then
                    ' Balances tables get a string Used column, while ytdBalances has an Int32
                    ' one. The filters only test for null, so the column type does not change the
                    ' results.
                    If Not mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dr).ToString).Columns.Contains("Used") Then
                        mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dr).ToString).Columns.Add("Used", GetType(String))
                    End If
                    ' Only top-level rows are walked. Each one absorbs the balance and transaction
                    ' count of its children that are not yet used, and marks those children X so
                    ' they are never added twice. Example: a parent at 100 with children at 20 and
                    ' 30 ends at 150.
                    For Each blRow As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dr).ToString).Select("ParentID = 0  OR ParentID IS NULL", "CategoryName, AccountNumber")
                        'does it have a child
                        For Each chrow As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dr).ToString).Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(blRow("AccountID"), 1,), "CategoryName, AccountNumber")
                            blRow("Balance") += xNullFunctions.decNull(chrow("Balance"), 0, True)
                            blRow("TransactionCount") += xNullFunctions.iNull(chrow("TransactionCount"), 0,)
                            chrow("Used") = "X"
                        Next
                        Dim iAccountNumber As Int32 = xNullFunctions.iNull(blRow("AccountNumber"), 0,)
                        ' The month's income and expense actual totals use the rolled-up balance,
                        ' but only for accounts flagged in the first pass. A parent flagged only
                        ' through one of its children still counts.
                        If aryHasIncome.Contains(xNullFunctions.iNull(blRow("AccountID"), 0,)) Then
                            sObj.InflowActual += xNullFunctions.decNull(blRow("Balance"), 0, True)
                        End If

                        If aryHasExpense.Contains(xNullFunctions.iNull(blRow("AccountID"), 0,)) Then
                            sObj.ExpenseActual += xNullFunctions.decNull(blRow("Balance"), 0, True)
                        End If

                        ' decBal is the month's rolled-up balance. decYTD collects the account's
                        ' ytdBalances rows and their children only the first time the account is
                        ' met, because those rows are then marked Used. In later months, decYTD
                        ' stays 0.
                        Dim decBal As Decimal = xNullFunctions.decNull(blRow("Balance"), 0, True)
                        Dim decYTD As Decimal = 0
                        Dim iTranCount As Int32 = xNullFunctions.iNull(blRow("TransactionCount"), 0,)
                        ' Each matching ytdBalances row adds its balance and count, and each
                        ' iteration also sweeps in the account's children that are not yet used.
                        For Each rs As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(blRow("AccountID"), 0,))
                            decYTD += xNullFunctions.decNull(rs("Balance"), 0, True)
                            iTranCount += xNullFunctions.iNull(rs("TransactionCount"), 0,)
                            rs("Used") = 1
                            For Each rf As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(blRow("AccountID"), 0,))
                                decYTD += xNullFunctions.decNull(rf("Balance"), 0, True)
                                iTranCount += xNullFunctions.iNull(rf("TransactionCount"), 0,)
                                rf("Used") = 1
                            Next
                        Next
                        ' An account is recorded only if it had transactions in the month or year
                        ' to date, has a nonzero month or year-to-date amount, and is not a
                        ' balance-sheet type.
                        If iTranCount > 0 Then
                            If decBal <> 0 Or decYTD <> 0 Then
                                If Not IsBalanceSheetItem(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                                    'Determine what type it is
                                    Dim iPrimaryType As BudgetCompPrimaryType = Nothing
                                    ' The type tests run in a fixed order, Income, Expense,
                                    ' Reserve Income, then Reserve Expense, and the first match
                                    ' wins. A type that matches none of them is dropped.
                                    If IsIncome(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                                        iPrimaryType = mIncome
                                    ElseIf IsExpense(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                                        iPrimaryType = mExpense
                                    ElseIf IsReserveIncome(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                                        iPrimaryType = mReserveIncome
                                    ElseIf IsReserveExpense(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                                        iPrimaryType = mReserveExpense
                                    End If
                                    If Not iPrimaryType Is Nothing Then
                                        iPrimaryType.GetCategory(blRow)
                                        Dim iCostCenter As BudgetCompObj = Nothing
                                        ' Takes the first cost center, which is the Period entry
                                        ' created at the top of this method.
                                        For Each cc As BudgetCompObj In iPrimaryType.CostCenters
                                            iCostCenter = cc
                                            Exit For
                                        Next
                                        If Not iCostCenter Is Nothing Then
                                            Dim iChildAcct As BudgetCompAccount = Nothing
                                            ' An existing account gets this month's period entry
                                            ' created or increased by decBal. A new account is
                                            ' created with this month as its first period entry.
                                            iChildAcct = iCostCenter.GetChildAccount(xNullFunctions.iNull(blRow("AccountID"), 0,))
                                            If Not iChildAcct Is Nothing Then
                                                Dim iPAmount As New BudgetCompPeriodAmounts
                                                iPAmount = iChildAcct.GetPeriodAmount(mARDateRanges.IndexOf(dr))
                                                If iPAmount Is Nothing Then
                                                    iPAmount = New BudgetCompPeriodAmounts
                                                    iPAmount.PeriodIndex = mARDateRanges.IndexOf(dr)
                                                    iPAmount.Total = decBal
                                                    iChildAcct.PeriodAmounts.Add(iPAmount)
                                                Else
                                                    iPAmount.Total += decBal
                                                End If
                                            Else
                                                ' The new account's Total and YTDTotal come from the
                                                ' month in which it is created. Later months change
                                                ' only its period entries.
                                                iCostCenter.ChildAccounts.Add(CreateCCChildAccount(blRow, decBal, decYTD, 0, bShowAccountNumber, mARDateRanges.IndexOf(dr)))
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' Budget pass for the same month. BudgetedN exists for all twelve months, so this
                ' runs even for months that have no actuals. Each top-level row adds the
                ' BudgetedAmount of all its children, with no Used marking.
                For Each blRow As DataRow In mDSBalances.Tables("Budgeted" & mARDateRanges.IndexOf(dr).ToString).Select("ParentID = 0  OR ParentID IS NULL", "CategoryName, AccountNumber")
                    'does it have a child
                    Dim decBudget As Decimal = xNullFunctions.decNull(blRow("BudgetedAmount"), 0, True)
                    For Each chrow As DataRow In mDSBalances.Tables("Budgeted" & mARDateRanges.IndexOf(dr).ToString).Select("ParentID = " & xNullFunctions.iNull(blRow("AccountID"), 1,))
                        decBudget += xNullFunctions.decNull(chrow("BudgetedAmount"), 0, True)
                    Next
                    ' Here the expense test comes first. Budgets reach ExpenseBudget or
                    ' InflowBudget only for these two types, so reserve types stay out of the
                    ' summary totals.
                    If IsExpense(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                        sObj.ExpenseBudget += decBudget
                    ElseIf IsIncome(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                        sObj.InflowBudget += decBudget
                    End If
                    ' Routing mirrors the actuals pass. A matching period entry gets BudgetTotal
                    ' added, otherwise a new entry is created, and a new account starts with zero
                    ' actual and year-to-date amounts.
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                        'Determine what type it is
                        Dim iPrimaryType As BudgetCompPrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                            iPrimaryType = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                            iPrimaryType = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                            iPrimaryType = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                            iPrimaryType = mReserveExpense
                        End If
                        If Not iPrimaryType Is Nothing Then
                            iPrimaryType.GetCategory(blRow)
                            Dim iCostCenter As BudgetCompObj = Nothing
                            For Each cc As BudgetCompObj In iPrimaryType.CostCenters
                                iCostCenter = cc
                                Exit For
                            Next
                            If Not iCostCenter Is Nothing Then
                                Dim iChildAcct As BudgetCompAccount = Nothing
                                iChildAcct = iCostCenter.GetChildAccount(xNullFunctions.iNull(blRow("AccountID"), 0,))
                                If Not iChildAcct Is Nothing Then
                                    Dim iPAmount As New BudgetCompPeriodAmounts
                                    iPAmount = iChildAcct.GetPeriodAmount(mARDateRanges.IndexOf(dr))
                                    If iPAmount Is Nothing Then
                                        iPAmount = New BudgetCompPeriodAmounts
                                        iPAmount.PeriodIndex = mARDateRanges.IndexOf(dr)
                                        ' If the actuals pass already made this month's entry, the
                                        ' budget lands on that same entry, so its actual and
                                        ' budget figures share one object.
                                        iPAmount.BudgetTotal = decBudget
                                        iChildAcct.PeriodAmounts.Add(iPAmount)
                                    Else
                                        iPAmount.BudgetTotal += decBudget
                                    End If
                                Else
                                    iCostCenter.ChildAccounts.Add(CreateCCChildAccount(blRow, 0, 0, decBudget, bShowAccountNumber, mARDateRanges.IndexOf(dr)))
                                End If
                            End If
                        End If
                    End If
                Next
            Next
            ' Third pass: any ytdBalances row still unused becomes a year-to-date-only account.
            ' This includes child rows whose parent never appeared as a top-level row in a month's
            ' table.
            For Each blRow As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")
                ' Select returns a snapshot, so rows marked Used as children of an earlier row in
                ' this same loop are still listed. This check skips them.
                If Not IsDBNull(blRow("Used")) Then Continue For
                blRow("Used") = 1
                Dim decYTD As Decimal = xNullFunctions.decNull(blRow("Balance"), 0, True)
                Dim iTranCount As Int32 = xNullFunctions.iNull(blRow("TransactionCount"), 0,)
                For Each rf As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(blRow("AccountID"), 0,))
                    decYTD += xNullFunctions.decNull(rf("Balance"), 0, True)
                    iTranCount += xNullFunctions.iNull(rf("TransactionCount"), 0,)
                    rf("Used") = 1
                Next
                ' Unlike the monthly pass, a zero year-to-date amount is kept as long as there
                ' were transactions.
                If iTranCount > 0 Then
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                        'Determine what type it is
                        Dim iPrimaryType As BudgetCompPrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                            iPrimaryType = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                            iPrimaryType = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                            iPrimaryType = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(blRow("AccountType"), 0,)) Then
                            iPrimaryType = mReserveExpense
                        End If
                        If Not iPrimaryType Is Nothing Then
                            iPrimaryType.GetCategory(blRow)
                            Dim iCostCenter As BudgetCompObj = Nothing
                            For Each cc As BudgetCompObj In iPrimaryType.CostCenters
                                iCostCenter = cc
                                Exit For
                            Next
                            If Not iCostCenter Is Nothing Then
                                ' The added account carries only a year-to-date total and has no
                                ' period entries. It is added directly, without a GetChildAccount
                                ' lookup.
                                iCostCenter.ChildAccounts.Add(CreateYTDCCChildAccount(blRow, decYTD, bShowAccountNumber))
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Builds an account with a single period entry for PeriodIndex, holding both the actual and
    ''' the budget figure. A failure to read the row is passed on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal BudgetAmount As Decimal, ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As BudgetCompAccount
        Try
            Dim CA As New BudgetCompAccount(bShowAccountNumber)

            CA.AccountID = xNullFunctions.iNull(dr("AccountID"), 0,)
            CA.AccountName = xNullFunctions.sNull(dr("AccountName"), 0,)
            CA.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0,)
            CA.CostCenterID = 0
            ' Total and YTDTotal are fixed from the period in which the account is first created.
            ' ParseOutData afterwards updates only the account's period entries.
            CA.Total = TotBalance
            CA.YTDTotal = YTDTotBalance
            'Create a period amount
            Dim PA As New BudgetCompPeriodAmounts
            PA.Total = TotBalance
            PA.BudgetTotal = BudgetAmount
            PA.PeriodIndex = PeriodIndex
            CA.PeriodAmounts.Add(PA)
            Return CA

        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Builds an account that holds only a year-to-date total and has no period entries. A failure
    ''' to read the row is rethrown, and ParseOutData turns it into erMsg.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As BudgetCompAccount
        Try
            Dim CA As New BudgetCompAccount(bShowAccountNumber)
            CA.AccountID = xNullFunctions.iNull(dr("AccountID"), 0,)
            CA.AccountName = xNullFunctions.sNull(dr("AccountName"), 0,)
            CA.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0,)
            CA.CostCenterID = 0
            CA.YTDTotal = totBalance
            Return CA

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Writes the whole page into a StringBuilder and assigns mHTML only at the end, so a failure
    ''' leaves mHTML as it was. The page has a style block, then an income table and an expense
    ''' table. Each table has its own header, account rows and BUD/ACT total rows, and the expense
    ''' table ends with the net income rows.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            ' The string True converts to Boolean True, so all three flags are on. They are passed
            ' to AddPrimaryObjSection's bContains parameters.
            Dim showActuals As Boolean = "True"
            Dim showBudget As Boolean = "True"
            Dim showYTD As Boolean = "True"
            Try
                Dim HTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                HTML.AppendLine("<head><title>")
                HTML.AppendLine(MyBase.ReportTitle)
                HTML.AppendLine("</title>")
                HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                HTML.Append("</script></head><body>")
                ' The style block is emitted after the body tag opens. Most classes set only
                ' borders and alignment, so each cell's border pattern comes from its class name.
                HTML.AppendLine("<style type=""text/css"">")
                HTML.AppendLine("table.headerStyle {")
                HTML.AppendLine("background-color: white;")
                HTML.AppendLine("}")
                HTML.AppendLine("table.headerStyle th {")
                HTML.AppendLine("font-family:Arial;font-size:10pt; font-weight:bold;")
                HTML.AppendLine("}")
                HTML.AppendLine("table.headerStyle td {")
                HTML.AppendLine("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                HTML.AppendLine("}")
                HTML.AppendLine("table.bodyStyle {")
                HTML.AppendLine("background-color: white;")
                HTML.AppendLine("border-collapse:collapse;")
                HTML.AppendLine("}")
                HTML.AppendLine("table.bodyStyle th {")
                HTML.AppendLine("font-family:Arial;font-size:8pt; font-weight:bold;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("border-color:black;border-style:solid;")
                HTML.AppendLine("border-bottom-width:2px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:0px;}")
                HTML.AppendLine("table.bodyStyle td.header {")
                HTML.AppendLine("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                HTML.AppendLine("}")
                HTML.AppendLine("table.bodyStyle td {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                ' The mso-number-format rule asks spreadsheet programs that open this HTML to keep
                ' cell contents as text rather than reformat them.
                HTML.AppendLine("mso-number-format:\@;")
                HTML.AppendLine("}")
                HTML.AppendLine("table.bodyStyle td.total {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("border-color:black;border-style:solid;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:0px;}")
                HTML.AppendLine("table.bodyStyle td.monthheader {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:solid;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:0px;}")
                HTML.AppendLine("table.bodyStyle td.accountheader {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:left;border-color:black;")
                HTML.AppendLine("border-style:solid;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.endheader {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:left;border-color:black;")
                HTML.AppendLine("border-style:solid;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.altheader {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.account {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:left;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.accountb {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:left;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.accountT {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:left;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.lrBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.rBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:center;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:0px;}")
                HTML.AppendLine("table.bodyStyle td.rbBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:center;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:0px;}")
                HTML.AppendLine("table.bodyStyle td.rtbBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:center;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:0px;}")
                HTML.AppendLine("table.bodyStyle td.lrbBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.bbBorders {")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:0px;}")
                HTML.AppendLine("table.bodyStyle td.lrCategory {")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:left;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.endlrBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.endlrtBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.lrtBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.endlrbBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:1px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:1px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("table.bodyStyle td.tBorders {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("text-align:right;border-color:black;")
                HTML.AppendLine("border-style:double;")
                HTML.AppendLine("border-bottom-width:0px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:0px;}")
                ' When printing, thead and tfoot repeat on each page and the page is set to
                ' landscape, so long account lists keep their column headings.
                HTML.AppendLine("@media print {")
                HTML.AppendLine("thead {display: table-header-group;} ")
                HTML.AppendLine("tfoot {display: table-footer-group;} ")
                HTML.AppendLine("@page {size: landscape;} } ")
                HTML.AppendLine("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                HTML.AppendLine("p.BorderAround {")
                HTML.AppendLine("font-family:Arial;font-size:8pt;text-align:center;")
                HTML.AppendLine("border-color:black;border-style:solid;")
                HTML.AppendLine("border-bottom-width:2px;")
                HTML.AppendLine("border-top-width:1px;")
                HTML.AppendLine("border-right-width:2px;")
                HTML.AppendLine("border-left-width:1px;}")
                HTML.AppendLine("p.underline {")
                HTML.AppendLine("cellpadding:0;")
                HTML.AppendLine("border-color:black;border-style:solid;")
                HTML.AppendLine("border-bottom-width:2px;")
                HTML.AppendLine("border-top-width:0px;")
                HTML.AppendLine("border-right-width:0px;")
                HTML.AppendLine("border-left-width:0px;} ")
                HTML.AppendLine("p.break { page-break-after: always; }")
                '= Report Body =
                HTML.AppendLine("</style>")
                ' An outer one-column table stacks the income and expense inner tables, one per
                ' row.
                HTML.AppendLine("<table width = ""100%"" border = ""0"">")
                HTML.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                ' Column count used for header colspans: two per month, a value and a spacer, plus
                ' two. With twelve months this is 26, and AddTheadSection centres the titles
                ' across 26 - 7 = 19 columns.
                Dim iTotalColumns As Int32 = (2 * mARDateRanges.Count) + 2
                Dim strAcctColWidth As String = """18%"""
                ' Splits 72% of the width across the months, rounded to two places, so twelve
                ' months give 6% each. The account column takes 18%.
                Dim strStandardColWidth As String = """" & Math.Round(72 / mARDateRanges.Count, 2).ToString & "%"""
                Dim bdoStyle As DateRangeObject
                AddTheadSection(HTML, iTotalColumns)
                ' A False from the section writer ends the report with that writer's erMsg.
                If Not AddPrimaryObjSection(mIncome, HTML, strAcctColWidth, strStandardColWidth, iTotalColumns, Nothing, Nothing, showBudget, showActuals, showYTD, erMsg) Then Return False
                Dim iBudTotal As Decimal = 0
                Dim iActualTotal As Decimal = 0
                Dim iTotalBudget As Decimal = 0
                Dim bSubtractYTD As Boolean = True

                ' Year-to-date actual income sums only months whose range ends on or before
                ' mPostingEnd, negated for display. Example: an end on the 15th leaves out that
                ' month, because its range ends on the last day, but an end on the last day
                ' includes it. The month's own column still shows its figures.
                For Each bdoStyle In mARDateRanges
                    Dim boRR As SummaryObject = mARSummaryObjects.Item(mARDateRanges.IndexOf(bdoStyle))
                    If bdoStyle.PostingEnd <= mPostingEnd Then
                        iActualTotal += boRR.InflowActual * -1
                    End If
                Next
                HTML.AppendLine("<tr>")
                HTML.Append("<td class=""accountT"" width=")
                HTML.Append(strAcctColWidth)
                HTML.AppendLine("><b>TOTAL INCOME</b></td>")
                HTML.AppendLine("<td class=""rtbBorders"">BUD</td>")
                Dim iTotal As Decimal = 0
                ' BUD row: each month's budgeted income. iBudTotal keeps only the completed months
                ' for the year-to-date cell, while iTotal keeps all twelve months for the annual
                ' cell.
                For Each bdoStyle In mARDateRanges
                    Dim boRR As SummaryObject = mARSummaryObjects.Item(mARDateRanges.IndexOf(bdoStyle))
                    HTML.Append("<td class=""tBorders"" align=""right"" width=""")
                    HTML.Append(strStandardColWidth.ToString)
                    HTML.Append(""">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(boRR.InflowBudget, mUseCondensedCurrencyFormatting))
                    HTML.AppendLine("</td>")
                    HTML.AppendLine("<td class=""tBorders"" width=""2px"">&nbsp;</td>")
                    iTotalBudget += boRR.InflowBudget
                    If bdoStyle.PostingEnd <= mPostingEnd Then
                        iBudTotal += boRR.InflowBudget
                    End If
                    iTotal += boRR.InflowBudget
                Next
                Dim iPeriodDifference As Decimal = 0
                Dim iPeriodPercent As Decimal = 0
                iPeriodDifference = (iBudTotal - iActualTotal) * IIf(bSubtractYTD, -1, 1)
                If iBudTotal > 0 Then
                    iPeriodPercent = iPeriodDifference / iBudTotal
                End If
                Dim iYTDDiff As Decimal = IIf(bSubtractYTD, iPeriodDifference, iPeriodDifference * -1)
                HTML.Append("<td class=""lrtBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iBudTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.Append("<td class=""endlrtBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.AppendLine("</tr>")
                HTML.AppendLine("<tr>")
                HTML.Append("<td class=""account"" width=")
                HTML.Append(strAcctColWidth)
                HTML.AppendLine(">&nbsp;</td>")
                HTML.AppendLine("<td class=""rBorders"">ACT</td>")
                iTotal = 0
                ' ACT row: monthly income actuals are negated for display, and the annual cell
                ' negates the twelve-month sum in the same way.
                For Each bdoStyle In mARDateRanges
                    Dim boRR As SummaryObject = mARSummaryObjects.Item(mARDateRanges.IndexOf(bdoStyle))
                    HTML.Append("<td align=""right"" width=""")
                    HTML.Append(strStandardColWidth.ToString)
                    HTML.Append(""">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(boRR.InflowActual * -1, mUseCondensedCurrencyFormatting))
                    HTML.AppendLine("</td>")
                    HTML.AppendLine("<td>&nbsp;</td>")
                    iTotal += boRR.InflowActual

                Next
                HTML.Append("<td class=""lrBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iActualTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.Append("<td class=""endlrBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iTotal * -1, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.AppendLine("</tr>")

                HTML.AppendLine("</table>")
                HTML.AppendLine("</td>")
                HTML.AppendLine("</tr>")
                ' The expense section is a separate inner table with its own copy of the header.
                HTML.AppendLine("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                AddTheadSection(HTML, iTotalColumns)
                If Not AddPrimaryObjSection(mExpense, HTML, strAcctColWidth, strStandardColWidth, iTotalColumns, Nothing, Nothing, showBudget, showActuals, showYTD, erMsg) Then Return False
                iBudTotal = 0
                iActualTotal = 0
                iTotalBudget = 0
                bSubtractYTD = False

                ' Expense actuals are shown with their stored sign, and only completed months
                ' count toward the year-to-date cell.
                For Each bdoStyle In mARDateRanges
                    Dim boRR As SummaryObject = mARSummaryObjects.Item(mARDateRanges.IndexOf(bdoStyle))
                    If bdoStyle.PostingEnd <= mPostingEnd Then
                        iActualTotal += boRR.ExpenseActual
                    End If
                Next

                iTotal = 0
                HTML.AppendLine("<tr>")
                HTML.AppendLine("<td class=""accountT""><b>TOTAL EXPENSE</b></td>")
                HTML.AppendLine("<td class=""rtbBorders"">BUD</td>")
                ' Expense BUD row: monthly budgets, then the completed-month sum in the
                ' year-to-date cell and the twelve-month sum in the annual cell.
                For Each bdoStyle In mARDateRanges
                    Dim boRR As SummaryObject = mARSummaryObjects.Item(mARDateRanges.IndexOf(bdoStyle))
                    HTML.Append("<td class=""tBorders"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(boRR.ExpenseBudget, mUseCondensedCurrencyFormatting))
                    HTML.AppendLine("</td>")
                    HTML.AppendLine("<td class=""tBorders"">&nbsp;</td>")
                    iTotalBudget += boRR.ExpenseBudget
                    If bdoStyle.PostingEnd <= mPostingEnd Then
                        iBudTotal += boRR.ExpenseBudget
                    End If
                    iTotal += boRR.ExpenseBudget
                Next
                iPeriodDifference = 0
                iPeriodPercent = 0
                iPeriodDifference = (iBudTotal + iActualTotal) - IIf(bSubtractYTD, iActualTotal * -1, iActualTotal)
                iPeriodDifference = iBudTotal - IIf(bSubtractYTD, iActualTotal * -1, iActualTotal)

                If iBudTotal > 0 Then
                    iPeriodPercent = iPeriodDifference / iBudTotal
                End If
                iYTDDiff = IIf(bSubtractYTD, iPeriodDifference, iPeriodDifference * -1)
                HTML.Append("<td class=""lrtBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iBudTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.Append("<td class=""endlrtBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.AppendLine("</tr>")
                HTML.AppendLine("<tr>")
                HTML.AppendLine("<td class=""account"">&nbsp;</td>")
                HTML.AppendLine("<td class=""rBorders"">ACT</td>")
                iTotal = 0
                ' Expense ACT row: monthly actuals, then iActualTotal for completed months and the
                ' twelve-month sum in the annual cell.
                For Each bdoStyle In mARDateRanges
                    Dim boRR As SummaryObject = mARSummaryObjects.Item(mARDateRanges.IndexOf(bdoStyle))
                    HTML.Append("<td align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(boRR.ExpenseActual, mUseCondensedCurrencyFormatting))
                    HTML.AppendLine("</td>")
                    HTML.AppendLine("<td>&nbsp;</td>")
                    iTotal += boRR.ExpenseActual
                Next
                HTML.Append("<td class=""lrBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iActualTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.Append("<td class=""endlrBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.AppendLine("</tr>")

                ' The net income year-to-date cells sum NetActual and NetBudget for completed
                ' months only, while the annual cells below sum all twelve months.
                iActualTotal = 0
                iTotalBudget = 0
                'Get the actual totals form the SummaryObjects
                For Each bdoStyle In mARDateRanges
                    If bdoStyle.PostingEnd <= mPostingEnd Then
                        Dim boRR As SummaryObject = mARSummaryObjects.Item(mARDateRanges.IndexOf(bdoStyle))
                        iActualTotal += boRR.NetActual
                        iTotalBudget += boRR.NetBudget
                    End If
                Next
                HTML.AppendLine("<tr>")
                HTML.AppendLine("<td class=""accountT""><b>NET INCOME</b></td>")
                HTML.AppendLine("<td class=""rtbBorders"">BUD</td>")
                iTotal = 0
                For Each bdoStyle In mARDateRanges
                    Dim boRR As SummaryObject = mARSummaryObjects.Item(mARDateRanges.IndexOf(bdoStyle))
                    HTML.Append("<td class=""tBorders"" align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(boRR.NetBudget, mUseCondensedCurrencyFormatting))
                    HTML.AppendLine("</td>")
                    HTML.AppendLine("<td class=""tBorders"">&nbsp;</td>")
                    iTotal += boRR.NetBudget
                Next
                HTML.Append("<td class=""lrtBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iTotalBudget, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.Append("<td class=""endlrtBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.AppendLine("</tr>")

                HTML.AppendLine("<tr>")
                HTML.AppendLine("<td class=""account"">&nbsp;</td>")
                HTML.AppendLine("<td class=""rBorders"">ACT</td>")
                iTotal = 0
                For Each bdoStyle In mARDateRanges
                    Dim boRR As SummaryObject = mARSummaryObjects.Item(mARDateRanges.IndexOf(bdoStyle))
                    HTML.Append("<td align=""right"">")
                    HTML.Append(CurrencyHelper.IFormatCurrency(boRR.NetActual, mUseCondensedCurrencyFormatting))
                    HTML.AppendLine("</td>")
                    HTML.AppendLine("<td>&nbsp;</td>")
                    iTotal += boRR.NetActual
                Next
                HTML.Append("<td class=""lrBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iActualTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.Append("<td class=""endlrBorders"">")
                HTML.Append(CurrencyHelper.IFormatCurrency(iTotal, mUseCondensedCurrencyFormatting))
                HTML.AppendLine("</td>")
                HTML.AppendLine("</tr>")

                HTML.AppendLine("</table>")
                HTML.AppendLine("</td></tr></table>")
                HTML.AppendLine("</body></html>")
                ' mHTML is assigned only after the whole page is built, replacing anything held
                ' from before.
                mHTML = HTML.ToString
            Catch ex As Exception
                ' Markup errors are reported through erMsg and False. The outer Catch handles only
                ' failures outside this block.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Writes the thead shared by both sections. It has three centred title rows (client name,
    ''' report title, and fiscal start to posting end), a budget/actual legend, and a column row
    ''' with a label and a spacer per month followed by Yr To Date and Annual Budget. The tfoot
    ''' draws the bottom border.
    ''' </summary>
    Private Sub AddTheadSection(ByRef HTML As StringBuilder, ByVal totColumnCount As Int32)
        HTML.Append("<thead>")
        HTML.Append("<tr>")
        HTML.Append("<td colspan = 3>&nbsp;</td>")
        HTML.Append("<td class=""header""  colspan=""")
        ' A colspan of 3, then total - 7, then 4 adds back up to the total column count. With 26
        ' columns the title spans 19.
        HTML.Append((totColumnCount - 7).ToString)
        HTML.Append(""">")
        HTML.Append(mClientName)
        HTML.AppendLine("</td>")
        HTML.Append("<td colspan=""4"" align=""right"">&nbsp;</td>")
        HTML.Append("</tr>")
        HTML.AppendLine("<tr>")
        HTML.AppendLine("<td colspan = 3>&nbsp;</td>")
        HTML.Append("<td class=""header""  colspan=""")
        HTML.Append((totColumnCount - 7).ToString)
        HTML.Append(""">")
        HTML.Append(ReportTitle)
        HTML.AppendLine("</td>")
        HTML.AppendLine("<td colspan=""4"">&nbsp;</td>")
        HTML.AppendLine("</tr>")
        HTML.AppendLine("<tr>")
        HTML.AppendLine("<td colspan=""3"">&nbsp;</td>")
        HTML.Append("<td class=""header"" colspan=""")
        HTML.Append((totColumnCount - 7).ToString)
        HTML.Append(""">")
        ' mPostingStart here is the fiscal-year start set by GenerateData, not the start date
        ' given to the constructor.
        HTML.Append(mPostingStart.ToShortDateString)
        HTML.Append(" - ")
        HTML.Append(mPostingEnd.ToShortDateString)
        HTML.AppendLine("</td>")
        HTML.AppendLine("<td colspan=""4"">&nbsp;</td>")
        HTML.AppendLine("</tr>")

        ' The legend rows span every column and tell the reader that each account has a budget
        ' line above an actual line.
        HTML.Append("<tr><td align=""left"" colspan=""")
        HTML.Append(totColumnCount.ToString)
        HTML.AppendLine(""">Top line is budget</td></tr>")
        HTML.AppendLine("<tr><td colspan=""")
        HTML.Append(totColumnCount.ToString)
        HTML.AppendLine(""">&nbsp;</td></tr>")
        HTML.Append("<tr><td align=""left"" colspan=""")
        HTML.Append(totColumnCount.ToString)
        HTML.AppendLine(""">Bottom line is actual</td></tr>")
        HTML.Append("<tr><td colspan=""")
        HTML.Append(totColumnCount.ToString)
        HTML.AppendLine(""">&nbsp;</td></tr>")
        HTML.AppendLine("<tr class=""outerborder"">")
        HTML.AppendLine("<td class=""accountheader"">Account</td>")
        HTML.AppendLine("<td class=""monthheader"">&nbsp;</td>")
        ' Each month contributes a label and a spacer, so the header cells line up with the value
        ' and spacer pairs in the body rows.
        For Each drObj As DateRangeObject In mARDateRanges
            HTML.Append("<td class=""monthheader"">")
            HTML.Append(drObj.DateRangeString)
            HTML.AppendLine("</td>")
            HTML.AppendLine("<td class=""monthheader"">&nbsp;</td>")
        Next
        HTML.AppendLine("<td class=""altheader"">Yr To Date</td>")
        HTML.AppendLine("<td class=""endheader"">Annual Budget</td>")
        HTML.AppendLine("</tr>")
        HTML.AppendLine("</thead>")
        HTML.AppendLine("<tfoot>")
        HTML.Append("<tr><td class=""accountb"">&nbsp;</td>")
        HTML.Append("<td class=""rbBorders"">&nbsp;</td>")
        ' The span of 24 matches twelve months of value and spacer pairs. It is a fixed number,
        ' not derived from the range count.
        HTML.Append("<td class=""bbBorders"" colspan=""24"">&nbsp;</td>")
        HTML.Append("<td class=""lrbBorders"">&nbsp;</td>")
        HTML.Append("<td class=""endlrbBorders"">&nbsp;</td>")
        HTML.Append("</tr>")
        HTML.Append("</tfoot>")
    End Sub
    ''' <summary>
    ''' Appends one primary type's body rows: a width-setting row, then for each category a title
    ''' row, and for each account type a BUD row and an ACT row. Each of those rows has twelve
    ''' monthly cells, a year-to-date cell limited to months ended by mPostingEnd, and a
    ''' twelve-month cell. Exceptions become erMsg and False.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As BudgetCompPrimaryType,
                        ByRef HTML As StringBuilder,
                        ByVal col1Width As String,
                       ByVal standardColWid As String,
                           ByVal totColumnCount As Int32,
                           ByRef dt As DataTable,
                           ByRef arColumns As ArrayList,
                    ByVal bContainsAccount As Boolean,
                    ByVal bContainsPeriod As Boolean,
                    ByVal bContainsYTD As Boolean,
                    ByRef erMsg As String) As Boolean
        Try
            ' ParseOutData gives each type exactly one cost center, so this is False and the Total
            ' heading stays blank.
            Dim bHasCostCenters As Boolean = PrimObj.CostCenters.Count > 1
            Dim bReverseSignsForIncomeAccounts As Boolean = False
            ' Any type whose name contains income, ignoring case and surrounding spaces, has its
            ' actuals negated for display. This covers both Income and Reserve Income.
            If PrimObj.Name.Trim.ToLower.Contains("income") Then
                bReverseSignsForIncomeAccounts = True
            End If

            ' Categories and account types are sorted through their own comparison, so rows appear
            ' in that order rather than in insertion order.
            PrimObj.Categories.Sort()
            HTML.Append("<tr>")
            HTML.Append("<td align=""left"" width=")
            HTML.Append(col1Width)
            HTML.Append("></td>")
            For Each ardobj As DateRangeObject In mARDateRanges
                HTML.Append("<th align=""right"" width=")
                HTML.Append(standardColWid)
                HTML.Append("></th>")
                HTML.Append("<th align=""right"" width=""2px""></th>")
            Next
            HTML.Append("<th width=")
            HTML.Append(standardColWid)
            HTML.Append(">")
            HTML.Append(IIf(bHasCostCenters, "Total", ""))
            HTML.Append("</th>")
            HTML.Append("</tr>")
            Dim iBudTotal As Decimal = 0
            For Each bcCat As BudgetCompCategory In PrimObj.Categories
                iBudTotal = 0
                HTML.Append("<tr><td class=""lrCategory"" colspan=""1""><b>")
                HTML.Append(bcCat.CategoryName)
                HTML.Append("</b></td>")
                HTML.Append("<td class=""rBorders"">&nbsp;</td>")
                ' A blank cell spanning the 24 monthly columns keeps the category title row
                ' aligned with the year-to-date and annual columns.
                HTML.Append("<td style=""border: 0px"" colspan=""24""></b></td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")
                bcCat.AccountTypes.Sort()
                For Each bcAT As BudgetCompAccountType In bcCat.AccountTypes
                    Dim iRowTotal As Decimal = 0
                    Dim iRowPerTot As Decimal = 0
                    HTML.Append("<tr>")
                    Dim strLineName As String = bcAT.ToString
                    ' Labels longer than 28 characters are cut to the first 28.
                    If strLineName.Length > 28 Then strLineName = strLineName.Substring(0, 28)
                    HTML.Append("<td class=""account"">")
                    HTML.Append(strLineName)
                    HTML.Append("</td>")
                    HTML.Append("<td class=""rbBorders"">BUD</td>")
                    Dim bReportPeriodTotal As Decimal = 0
                    Dim bYTDPeriodTotal As Decimal = 0
                    Dim bTotalPeriodTotal As Decimal = 0
                    ' For each cost center and month, the first child account with the account
                    ' type's AccountID supplies the cell. A missing account or a missing period
                    ' entry leaves the cell at 0.
                    For Each bcObj As BudgetCompObj In PrimObj.CostCenters
                        For Each ardRange As DateRangeObject In mARDateRanges
                            iBudTotal = 0
                            For Each baObj As BudgetCompAccount In bcObj.ChildAccounts
                                If baObj.AccountID = bcAT.AccountID Then
                                    Dim bcPeriodAmts As BudgetCompPeriodAmounts = baObj.GetPeriodAmount(mARDateRanges.IndexOf(ardRange))
                                    If bcPeriodAmts Is Nothing Then Exit For
                                    iBudTotal += bcPeriodAmts.BudgetTotal
                                    ' Completed months feed both the budget and the actual
                                    ' year-to-date sums during this BUD loop, so the ACT row below
                                    ' reuses bReportPeriodTotal rather than summing again.
                                    If ardRange.PostingEnd <= mPostingEnd Then
                                        bYTDPeriodTotal += bcPeriodAmts.BudgetTotal
                                        bReportPeriodTotal += bcPeriodAmts.Total
                                    End If
                                    bTotalPeriodTotal += bcPeriodAmts.BudgetTotal

                                    Exit For
                                End If
                            Next
                            HTML.Append("<td align=""right"">")
                            HTML.Append(CurrencyHelper.IFormatCurrency(iBudTotal, mUseCondensedCurrencyFormatting))
                            HTML.Append(" </td>")
                            HTML.Append("<td>&nbsp</td>")
                            ' The annual budget cell is the sum of all twelve monthly budget
                            ' cells, whether or not the month has ended.
                            iRowTotal += iBudTotal
                        Next
                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(bYTDPeriodTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""endlrBorders"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(iRowTotal, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                        HTML.Append("<tr>")
                        HTML.Append("<td class=""accountb"">&nbsp;</td>")
                        HTML.Append("<td class=""rbBorders"">ACT</td>")
                        ' The ACT row repeats the same lookup but reads Total instead of
                        ' BudgetTotal.
                        For Each ardRange As DateRangeObject In mARDateRanges
                            iBudTotal = 0
                            For Each baObj As BudgetCompAccount In bcObj.ChildAccounts
                                If baObj.AccountID = bcAT.AccountID Then
                                    Dim bcPeriodAmts As BudgetCompPeriodAmounts = baObj.GetPeriodAmount(mARDateRanges.IndexOf(ardRange))
                                    If bcPeriodAmts Is Nothing Then Exit For
                                    iBudTotal += bcPeriodAmts.Total
                                    Exit For
                                End If
                            Next
                            HTML.Append("</td>")
                            HTML.Append("<td class=""bbBorders"">")
                            ' Income types show actuals negated. Example: a stored actual of -500
                            ' on an income account displays as 500.
                            HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReverseSignsForIncomeAccounts, iBudTotal * -1, iBudTotal), mUseCondensedCurrencyFormatting))
                            HTML.Append("</td>")
                            HTML.Append("<td class=""bbBorders"">&nbsp</td>")
                            iRowPerTot += IIf(bReverseSignsForIncomeAccounts, iBudTotal * -1, iBudTotal)
                        Next
                        HTML.Append("<td class=""lrbBorders"">")
                        ' The year-to-date actual comes from the completed months gathered in the
                        ' BUD loop. The annual actual cell sums all twelve months after the sign
                        ' reversal.
                        HTML.Append(CurrencyHelper.IFormatCurrency(IIf(bReverseSignsForIncomeAccounts, bReportPeriodTotal * -1, bReportPeriodTotal), mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""endlrbBorders"">")
                        HTML.Append(CurrencyHelper.IFormatCurrency(iRowPerTot, mUseCondensedCurrencyFormatting))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                    Next
                Next
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Landscape = False
        Landscape = False
        Return True
    End Function
    ''' <summary>
    ''' Lets callers tell the no-approved-budget message page from a real report. RunReport sets it,
    ''' and a caller may also set or clear it.
    ''' </summary>
    Public Overrides Property ContainsNonApprovedBudget() As Boolean
        Get
            Return mNonApprovedBudget
        End Get
        Set(ByVal value As Boolean)
            mNonApprovedBudget = value
        End Set
    End Property
End Class
