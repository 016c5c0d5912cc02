' Produces a twelve-month budget-versus-actual HTML report for one client from a DataSet the
' caller fills beforehand. RunReport must run first. It finds the fiscal year's first day from the
' posting end date and the fiscal start month, builds twelve month ranges and reads the starting
' balances from the "NVP" table. It then calls ParseOutData and RunHTMLReport in that order.
' ParseOutData reads the per-month tables "Balances0", "Balances1" and so on, the matching
' "Budgeted" tables and "ytdBalances", folds child accounts into their parents, and fills one
' SummaryObject per month plus the expense and reserve-expense account trees held in fields.
' RunHTMLReport turns those fields into markup and leaves it in mHTML; along the way the DataSet
' itself is changed through added "Used" columns and folded balances.
Imports Caliber.CustomReports.PELRAVEL
Imports CaliberData.CaliberSharedFunctions
Imports AlmeVo
Imports AlmeVo.Enums
Imports CommonClasses
Imports CommonObjects
Imports System.data
Imports System.Data.SqlClient
Imports System.Math
Imports System.text


Namespace Caliber.CustomReports.PELRAVEL

    Public Class PELRAVELBudgetProjectionReport
        Inherits CommonClasses.ReportBase
        ' -------------
        'Class variables
        ' -------------
        Private mDSBalances As DataSet
        ''' <summary>
        ''' Root of the expense tree: one "Period" cost center whose child accounts carry per-month
        ''' actual and budget amounts. ParseOutData rebuilds it on every call, and RunHTMLReport
        ''' renders it as the detail page.
        ''' </summary>
        Private mExpense As PELRAVELPrimaryType
        ''' <summary>
        ''' Built the same way as mExpense, but it receives only rows that IsReserveExpense accepts
        ''' and IsExpense does not.
        ''' </summary>
        Private mReserveExpense As PELRAVELPrimaryType
        ''' <summary>
        ''' Calendar month (1 to 12) on which the fiscal year begins. RunReport compares it with the
        ''' month of mPostingEnd to decide which calendar year the fiscal year started in.
        ''' </summary>
        Private mFYMonth As Integer = 1
        ''' <summary>
        ''' Kept for the report; of the two client fields, only the name is printed, in the first
        ''' header row.
        ''' </summary>
        Private mClientID As Integer = 0
        Private mClientName As String = ""
        ''' <summary>
        ''' The constructor sets this to midnight of the start date, and RunReport then replaces it
        ''' with midnight on the first day of the fiscal year. The month ranges start from it, and
        ''' the header prints the date one minute before it, which is the last day before the fiscal
        ''' year.
        ''' </summary>
        Private mPostingStart As DateTime
        ''' <summary>
        ''' Time is pushed to the last second of the end day; RunReport reads only its year and
        ''' month, to place the fiscal year.
        ''' </summary>
        Private mPostingEnd As DateTime
        ''' <summary>
        ''' Passed down through ParseOutData's bShowAccountNumber parameter to each PELRAVELAccount
        ''' it creates.
        ''' </summary>
        Private mbShowAccountNumber As Boolean = False
        ''' <summary>
        ''' Read only by AddTotalNetIncomeLine, as the label of its row.
        ''' </summary>
        Private mNetIncomeLabel As String = ""
        'Array List of SummaryObjects, one for each AR Column.
        Private mARSummaryObjects As ArrayList
        ''' <summary>
        ''' Twelve DateRangeObjects, one per fiscal month. A range's position in this list is the
        ''' period index used everywhere: it is the suffix of the "Balances"/"Budgeted" table names,
        ''' the slot in mARSummaryObjects and the PeriodIndex of each period amount.
        ''' </summary>
        Private mARDateRanges As ArrayList
        ''' <summary>
        ''' Taken from the "NVP" row named "ActualStartingBalance" and copied to each month's
        ''' SummaryObject. The header prints it as the actual cash balance; it stays 0 if no such
        ''' row exists.
        ''' </summary>
        Private mActualStartingBalance As Decimal = 0
        ''' <summary>
        ''' Taken from the "NVP" row named "BudgetStartingBalance". The header prints it as the
        ''' estimated cash balance and each month's SummaryObject receives a copy.
        ''' </summary>
        Private mBudgetStartingBalance As Decimal = 0


        ''' <summary>
        ''' Stores the connection, client, dates, display options and the pre-filled DataSet and
        ''' marks the report landscape. No data is read until RunReport.
        ''' </summary>
        Public Sub New(ByVal cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As Date, _
        ByVal dEndDate As Date, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, ByVal RetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, _
        ByVal dsInput As DataSet)
            ' The report type tells ReportBase which report this instance is.
            MyBase.New(cp, ReportTypes.CustomPELRAVELBudgetProjection)
            mClientID = iClientID
            mClientName = sClientName
            ' The title appears in the page title and in the second header row.
            ReportTitle = "Budget Projection Report"
            MyBase.ReportTitle = ReportTitle
            ' The time part is dropped. RunReport later overwrites this with the fiscal year
            ' start, so the requested start day does not limit which months are shown.
            mPostingStart = New Date(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
            ' Time is set to the last second of the day; RunReport reads only the year and month
            ' of this value.
            mPostingEnd = New Date(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
            mbShowAccountNumber = bShowAccountNumber
            mNetIncomeLabel = sNetIncomeLabel
            mDSBalances = dsInput
            mFYMonth = FYSTartMonth
            MyBase.Landscape = True
            MyBase.Landscape = True
        End Sub

        ''' <summary>
        ''' Entry point. It computes the fiscal year window and prepares the month ranges and
        ''' starting balances, then builds the data and the HTML. It returns False with erMsg set if
        ''' either stage fails. Exceptions raised by the setup code in this method are not caught
        ''' here and reach the caller.
        ''' </summary>
        Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
            ' The fiscal year is the one that contains the end date. If the fiscal start month
            ' comes after the end month, the year began in the previous calendar year: fiscal
            ' month 7 with an end in month 3 gives start year = end year − 1, while an end in
            ' month 9 keeps the end year.
            Dim FYStartYear As Integer = mPostingEnd.Year
            Dim FYEndMonth As Integer = mPostingEnd.Month
            If mFYMonth > mPostingEnd.Month Then FYStartYear -= 1
            ' Midnight on the first day of the fiscal start month.
            Dim FYStartDate As New Date(FYStartYear, mFYMonth, 1, 0, 0, 0)
            FYStartDate.AddMinutes(-1)
            ' From here on, mPostingStart holds the fiscal year start, not the caller's start
            ' date.
            mPostingStart = FYStartDate

            'Set up date ranges
            Dim dr As DateTime = mPostingStart
            ' Exactly twelve ranges are built regardless of the end date, so the report always
            ' spans a full fiscal year. Each range starts on the 1st and ends one day before the
            ' same day a month later: starting on the 1st of month 7 gives the 1st to the 31st of
            ' month 7, then month 8, and so on.
            mARDateRanges = New ArrayList
            ' The count of 12 is tied to literal "24" colspans in RunHTMLReport, AddTheadSection
            ' and AddPrimaryObjSection, which stand for two cells per month; those literals have
            ' to change along with it.
            For i As Integer = 0 To 11
                Dim dRange As New DateRangeObject(dr, dr.AddMonths(1).AddDays(-1))
                mARDateRanges.Add(dRange)
                dr = dr.AddMonths(1)
            Next
            ' Scans the name/value rows for the two starting balances. Other names are ignored,
            ' and a later row with the same name overwrites an earlier one. The "NVP" table has to
            ' be present, because this loop reads it without checking.
            For Each drNVP As DataRow In mDSBalances.Tables("NVP").Rows
                If sNull(drNVP("Name")) = "ActualStartingBalance" Then
                    mActualStartingBalance = decNull(drNVP("Value"))
                ElseIf sNull(drNVP("Name")) = "BudgetStartingBalance" Then
                    mBudgetStartingBalance = decNull(drNVP("Value"))
                End If
            Next

            ' The order matters: RunHTMLReport reads mARSummaryObjects and mExpense, and only
            ' ParseOutData creates them.
            If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False
            If Not RunHTMLReport(erMsg) Then Return False
            Return True
        End Function


        ''' <summary>
        ''' Turns the DataSet into report structures. It first collects account IDs in the
        ''' 130000–130499 number range. Then, for each month, it walks the Balances table for
        ''' actuals and the Budgeted table for budgets. Finally, it adds YTD accounts left
        ''' unmatched. Any exception ends the work: its message goes to erMsg, the function returns
        ''' False, and whatever was already built stays in the fields.
        ''' </summary>
        Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
            Try
                'Create a list of SummaryObjects based on the number of week ranges there are. One for each week. We do this because there could be weeks ranges that
                'are empty, We need to make sure We always have the same number of columns so
                'that the column spacing is not messed up and that all subsequent weeks are put into their appropriate column no matter how many empty weeks
                'might come before it.
                mARSummaryObjects = New ArrayList
                ' New trees are built on each call, so parsing again does not add to totals from
                ' an earlier run.
                mExpense = New PELRAVELPrimaryType("Expense")

                mReserveExpense = New PELRAVELPrimaryType("Reserve Expense")

                'Assign the cost center
                Dim PrintCCObject As New PELRAVELObject
                ' A single cost center with ID 0 named "Period". All later code takes the first
                ' cost center of a primary type, so every account added ends up under this one
                ' object.
                PrintCCObject.CostCenterID = 0
                PrintCCObject.CostCenterName = "Period"
                mExpense.CostCenters.Add(PrintCCObject)

                ' A separate object for the reserve tree, so the two trees keep separate account
                ' lists.
                PrintCCObject = New PELRAVELObject
                PrintCCObject.CostCenterID = 0
                PrintCCObject.CostCenterName = "Period"
                mReserveExpense.CostCenters.Add(PrintCCObject)

                ' If "ytdBalances" lacks an integer "Used" column, one is added, null on each row.
                ' Filters below use "Used IS NULL" to skip YTD rows already matched to a monthly
                ' row, and the closing pass relies on it to find YTD-only accounts.
                If Not mDSBalances.Tables("ytdBalances").Columns.Contains("Used") Then mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))

                ' Distinct AccountIDs, taken from every month's Balances table, whose
                ' AccountNumber lies between 130000 and 130499 inclusive. Only a top-level row
                ' whose own ID is in this list adds to a month's ExpenseActual, so a child in the
                ' range counts only through a parent that is also in the list.
                Dim CalendarOutFlowList As New ArrayList
                For Each iDate As DateRangeObject In mARDateRanges
                    ' Month tables are named "Balances" plus the range's position, starting at
                    ' "Balances0"; a month with no table is skipped here.
                    If mDSBalances.Tables.Contains("Balances" & mARDateRanges.IndexOf(iDate).ToString) Then
                        For Each dr As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(iDate).ToString).Select
                            If Not CalendarOutFlowList.Contains(iNull(dr("AccountID"))) Then
                                Try
                                    ' A row whose AccountNumber cannot be compared throws, and the
                                    ' empty Catch skips it, so that row simply stays out of the
                                    ' list.
                                    If iNull(dr("AccountNumber")) >= "130000" And iNull(dr("AccountNumber")) <= "130499" Then
                                        CalendarOutFlowList.Add(iNull(dr("AccountID")))
                                    End If
                                Catch ex As Exception

                                End Try
                            End If
                        Next
                    End If
                Next
                Dim YTDExpenses As New ArrayList
                For Each iDate As DateRangeObject In mARDateRanges
                    If mDSBalances.Tables.Contains("Balances" & mARDateRanges.IndexOf(iDate).ToString) Then
                        For Each dr As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(iDate).ToString).Select
                            If iNull(dr("TransactionCount")) <> 0 And decNull(dr("Balance")) <> 0 Then
                                If PELRAVELSharedFunctions.IsOperatingOutflow(iNull(dr("AccountNumber"))) Then
                                    YTDExpenses.Add(iNull(dr("AccountID")))
                                    If iNull(dr("ParentID")) <> 0 Then
                                        If Not YTDExpenses.Contains(iNull(dr("ParentID"))) Then YTDExpenses.Add(iNull(dr("ParentID")))
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
                'We are going to iterate through the first ArrayList of DataTables and begin parsing out the data into an ArrayList of PELRAVELObjects.
                For Each iDateRanges As DateRangeObject In mARDateRanges

                    'Declare the SummaryObject that will hold the values for a summary line for each location.
                    Dim mSummaryObject As New SummaryObject
                    ' Added before any data check, so after a successful parse the list holds one
                    ' SummaryObject per range, in range order, even for months with no tables;
                    ' RunHTMLReport reads it by position.
                    mARSummaryObjects.Add(mSummaryObject)
                    ' Every month carries the same two starting balances.
                    mSummaryObject.StartingBalanceActual = mActualStartingBalance
                    mSummaryObject.StartingBalanceBudget = mBudgetStartingBalance

                    If mDSBalances.Tables.Contains("Balances" & mARDateRanges.IndexOf(iDateRanges).ToString) Then
                        ' The monthly table gets a string "Used" column; folded child rows are
                        ' marked "X" in it.
                        If Not mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(iDateRanges).ToString).Columns.Contains("Used") Then
                            mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(iDateRanges).ToString).Columns.Add("Used", GetType(String))
                        End If
                        ' Only top-level rows are read (ParentID 0 or null), ordered by category
                        ' name and then account number.
                        For Each dr As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(iDateRanges).ToString).Select("ParentID = 0  OR ParentID IS NULL", "CategoryName, AccountNumber")
                            ' Picks the children of this row that are not yet folded. The
                            ' DataTable is changed in place: parents keep the added amounts and
                            ' children stay marked, so a second parse over the same DataSet does
                            ' not fold them again.
                            For Each drL2 As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(iDateRanges).ToString).Select("Used IS NULL AND ParentID = " & iNull(dr("AccountID"), 1), "CategoryName, AccountNumber")
                                ' The child's balance and transaction count move into the parent
                                ' row, and everything below uses the parent's combined figures.
                                ' Example: a parent of 400 with 1 transaction and a child of 250
                                ' with 2 becomes 650 with 3.
                                dr("Balance") += drL2("Balance")
                                dr("TransactionCount") += iNull(drL2("TransactionCount"))
                                drL2("Used") = "X"
                            Next
                            ' Actual inflow for the month is chosen by account number through
                            ' IsOperatingInFlow, while budgeted inflow further down is chosen by
                            ' account type through IsIncome.
                            If PELRAVELSharedFunctions.IsOperatingInFlow(iNull(dr("AccountNumber"))) Then mSummaryObject.InflowActual += decNull(dr("Balance"))
                            ' Actual expense for the month comes from the 130000–130499 list,
                            ' while budgeted expense further down comes from account type through
                            ' IsExpense.
                            If CalendarOutFlowList.Contains(iNull(dr("AccountID"))) Then mSummaryObject.ExpenseActual += decNull(dr("Balance"))
                            ' These values are read after folding, so they include the children.
                            Dim accountBalance As Decimal = decNull(dr("Balance"))
                            Dim budgetBalance As Decimal = 0
                            Dim transactionCount As Integer = iNull(dr("TransactionCount"))
                            'Find YTD Balances
                            For Each ytdDR As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & iNull(dr("AccountID")))
                                budgetBalance = decNull(ytdDR("Balance"))
                                transactionCount += iNull(ytdDR("TransactionCount"))
                                ytdDR("Used") = 1
                                ' YTD children are selected by ParentID alone, whether or not they
                                ' are already marked.
                                For Each yudChildDR As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(dr("AccountID")))
                                    budgetBalance += decNull(yudChildDR("Balance"))
                                    transactionCount += iNull(yudChildDR("TransactionCount"))
                                    yudChildDR("Used") = 1
                                Next
                            Next
                            ' Keeps the account only if it had transactions (this month's plus the
                            ' matched YTD rows') and a nonzero monthly or YTD balance. Example: a
                            ' monthly balance of 0 with no monthly transactions, but a YTD row of
                            ' 500 over 3 transactions, passes because 3 > 0 and 500 ≠ 0, so the
                            ' account is added with a period Total of 0.
                            If (transactionCount > 0 And (accountBalance <> 0 Or budgetBalance <> 0)) Then
                                ' Balance-sheet types never reach the detail tree; the month's
                                ' summary totals above have already counted them if they matched.
                                If Not MyBase.IsBalanceSheetItem(sNull(dr("AccountType"))) Then
                                    Dim primEx As PELRAVELPrimaryType = Nothing
                                    ' Expense is tested first, so a type accepted by both checks
                                    ' goes to mExpense. A type accepted by neither leaves primEx
                                    ' as Nothing and stays out of the detail tree.
                                    If MyBase.IsExpense(sNull(dr("AccountType"))) Then
                                        primEx = mExpense
                                    ElseIf MyBase.IsReserveExpense(sNull(dr("AccountType"))) Then
                                        primEx = mReserveExpense
                                    End If

                                    If Not primEx Is Nothing Then
                                        ' GetCategory is called with the row for its effect on
                                        ' primEx; nothing it returns is kept.
                                        primEx.GetCategory(dr)
                                        Dim ccObj As PELRAVELObject = Nothing
                                        ' Takes the first cost center and leaves the loop at once.
                                        ' With an empty list, ccObj would stay Nothing and the row
                                        ' would be dropped.
                                        For Each ccObj In primEx.CostCenters
                                            Exit For
                                        Next
                                        'If we are using the account number. Find out if we already have this account. If so add our balance to it.
                                        If Not ccObj Is Nothing Then
                                            Dim accountObject As PELRAVELAccount = Nothing
                                            ' An account added earlier, in a previous month or
                                            ' earlier in this one, is reused, so an account seen
                                            ' in several months collects all its months on the
                                            ' same object.
                                            accountObject = ccObj.GetChildAccount(iNull(dr("AccountID")))
                                            If Not accountObject Is Nothing Then
                                                Dim periodAmount As New PELRAVELPeriodAmounts
                                                ' Finds this month's entry. Total is set, not added
                                                ' to, and BudgetTotal is left for the same month's
                                                ' Budgeted pass.
                                                periodAmount = accountObject.GetPeriodAmount(mARDateRanges.IndexOf(iDateRanges))
                                                If periodAmount Is Nothing Then
                                                    periodAmount = New PELRAVELPeriodAmounts
                                                    periodAmount.PeriodIndex = mARDateRanges.IndexOf(iDateRanges)
                                                    periodAmount.Total = accountBalance
                                                    accountObject.PeriodAmounts.Add(periodAmount)
                                                Else
                                                    periodAmount.Total = accountBalance
                                                End If
                                            Else
                                                ' First sight of the account: it starts with this
                                                ' month's actual, its YTD figure and a budget of 0
                                                ' for this month.
                                                ccObj.ChildAccounts.Add(CreateCCChildAccount(dr, accountBalance, budgetBalance, 0, bShowAccountNumber, mARDateRanges.IndexOf(iDateRanges)))
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next

                    End If
                    ' Runs after the same month's Balances table. It fills BudgetTotal on period
                    ' entries that pass created, or creates budget-only accounts with an actual of
                    ' 0. The tables are "Budgeted0", "Budgeted1" and so on.
                    If mDSBalances.Tables.Contains("Budgeted" & mARDateRanges.IndexOf(iDateRanges).ToString) Then
                        For Each dr As DataRow In mDSBalances.Tables("Budgeted" & mARDateRanges.IndexOf(iDateRanges).ToString).Select("ParentID = 0  OR ParentID IS NULL", "CategoryName, AccountNumber")
                            Dim budgetBalance As Decimal = decNull(dr("BudgetedAmount"))
                            ' Child budget rows are summed into the parent's amount; the table
                            ' gets no Used marking because nothing else reads it. Example: a
                            ' parent of 1,000 with children of 200 and 300 gives 1,500.
                            For Each drL2 As DataRow In mDSBalances.Tables("Budgeted" & mARDateRanges.IndexOf(iDateRanges).ToString).Select("ParentID = " & iNull(dr("AccountID")))
                                budgetBalance += decNull(drL2("BudgetedAmount"))
                            Next
                            ' Summary budget lines: expense types add to ExpenseBudget; otherwise
                            ' income types add to InflowBudget; anything else adds to neither.
                            If MyBase.IsExpense(sNull(dr("AccountType"))) Then
                                mSummaryObject.ExpenseBudget += budgetBalance
                            ElseIf MyBase.IsIncome(sNull(dr("AccountType"))) Then
                                mSummaryObject.InflowBudget += budgetBalance
                            End If
                            ' Same placement rules as the actual pass, but this pass writes
                            ' BudgetTotal instead of Total.
                            If Not MyBase.IsBalanceSheetItem(sNull(dr("AccountType"))) Then
                                Dim primEx As PELRAVELPrimaryType = Nothing
                                If MyBase.IsExpense(sNull(dr("AccountType"))) Then
                                    primEx = mExpense
                                ElseIf MyBase.IsReserveExpense(sNull(dr("AccountType"))) Then
                                    primEx = mReserveExpense
                                End If

                                If Not primEx Is Nothing Then
                                    primEx.GetCategory(dr)
                                    Dim ccObj As PELRAVELObject = Nothing
                                    For Each ccObj In primEx.CostCenters
                                        Exit For
                                    Next
                                    'If we are using the account number. Find out if we already have this account. If so add our balance to it.
                                    If Not ccObj Is Nothing Then
                                        Dim accountObject As PELRAVELAccount = Nothing
                                        accountObject = ccObj.GetChildAccount(iNull(dr("AccountID")))
                                        If Not accountObject Is Nothing Then
                                            Dim periodAmount As New PELRAVELPeriodAmounts
                                            periodAmount = accountObject.GetPeriodAmount(mARDateRanges.IndexOf(iDateRanges))
                                            If periodAmount Is Nothing Then
                                                periodAmount = New PELRAVELPeriodAmounts
                                                periodAmount.PeriodIndex = mARDateRanges.IndexOf(iDateRanges)
                                                periodAmount.BudgetTotal = budgetBalance
                                                accountObject.PeriodAmounts.Add(periodAmount)
                                            Else
                                                periodAmount.BudgetTotal = budgetBalance
                                            End If
                                        Else
                                            ' New account from the budget side, with an actual of
                                            ' 0, a YTD total of 0 and this month's budget.
                                            ccObj.ChildAccounts.Add(CreateCCChildAccount(dr, 0, 0, budgetBalance, bShowAccountNumber, mARDateRanges.IndexOf(iDateRanges)))
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                Next
                'Go through YTD accounts not used
                For Each drYTD As DataRow In mDSBalances.Tables("ytdBalances").Select("(ParentID = 0 OR ParentID IS NULL) AND Used IS NULL", "CategoryName, AccountNumber")
                    Dim accountBalance As Decimal = decNull(drYTD("Balance"))
                    Dim transactionCount As Integer = iNull(drYTD("TransactionCount"))
                    ' Children are added whatever their Used flag.
                    For Each yudChildDR As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(drYTD("AccountID")))
                        accountBalance += decNull(yudChildDR("Balance"))
                        transactionCount += iNull(yudChildDR("TransactionCount"))
                    Next
                    ' Kept on transaction count alone, so a zero balance with activity still gets
                    ' a line.
                    If transactionCount > 0 Then
                        If Not MyBase.IsBalanceSheetItem(sNull(drYTD("AccountType"))) Then
                            Dim primEx As PELRAVELPrimaryType = Nothing
                            If MyBase.IsExpense(sNull(drYTD("AccountType"))) Then
                                primEx = mExpense
                            ElseIf MyBase.IsReserveExpense(sNull(drYTD("AccountType"))) Then
                                primEx = mReserveExpense
                            End If
                            If Not primEx Is Nothing Then
                                primEx.GetCategory(drYTD)
                                'assume single costcenter
                                Dim ccObj As PELRAVELObject = Nothing
                                For Each ccObj In primEx.CostCenters
                                    Exit For
                                Next
                                ' Assumes a single cost center and puts the account under the
                                ' first one.
                                If Not ccObj Is Nothing Then ccObj.ChildAccounts.Add(CreateYTDCCChildAccount(drYTD, accountBalance, bShowAccountNumber))
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                ' The message of the failure is returned; trees and summary objects built so far
                ' stay in the fields.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Function

        'Creates a PELRAVELAccount from a datarow
        Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal BudgetAmount As Decimal, ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As PELRAVELAccount
            Try
                Dim mAccount As New PELRAVELAccount(bShowAccountNumber)

                mAccount.AccountID = iNull(dr("AccountID"))
                mAccount.AccountName = sNull(dr("AccountName"))
                mAccount.AccountNumber = sNull(dr("AccountNumber"))
                mAccount.CostCenterID = 0 'Not needed
                mAccount.Total = TotBalance 'Not needed
                mAccount.YTDTotal = YTDTotBalance 'Not needed.
                Dim mPeriodAmount As New PELRAVELPeriodAmounts
                mPeriodAmount.Total = TotBalance
                mPeriodAmount.BudgetTotal = BudgetAmount
                ' PeriodIndex arrives as a Decimal; the callers pass whole numbers from IndexOf,
                ' so the conversion is exact.
                mPeriodAmount.PeriodIndex = Convert.ToInt32(PeriodIndex)
                mAccount.PeriodAmounts.Add(mPeriodAmount)
                Return mAccount
            Catch ex As Exception
                Throw
            End Try
        End Function
        'Creates a PELRAVELAccount from a datarow
        Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As PELRAVELAccount
            Try
                Dim mAccount As New PELRAVELAccount(bShowAccountNumber)

                mAccount.AccountID = iNull(dr("AccountID"))
                mAccount.AccountName = sNull(dr("AccountName"))
                mAccount.AccountNumber = sNull(dr("AccountNumber"))
                mAccount.CostCenterID = 0 'Not needed
                mAccount.YTDTotal = totBalance 'Not needed.
                Return mAccount
            Catch ex As Exception
                Throw
            End Try
        End Function
        ''' <summary>
        ''' Writes the whole report into a StringBuilder: a style block, an expense detail page, a
        ''' page break, and a summary page. The summary page has Inflow, Expense, Net, Gain/Loss,
        ''' Cash Balance and More/Less rows, each a budget line above an actual line. The finished
        ''' text goes to mHTML. Any exception sets erMsg and returns False.
        ''' </summary>
        Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
            Dim bLandscape As Boolean = True
            Dim bHasYTD As Boolean = True
            Dim AddDetailCCLines = True

            Try
                ' NOTE: The table tags below MUST stay on the same line or there will be spaces in the outlook version that mess up the pdf export.
                ' if the table or tr tags are not on the same line.
                Dim HTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                HTML.Append("<head><title>")
                HTML.Append(ReportTitle)
                HTML.Append("</title>")
                HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                HTML.Append("</script></head><body>")

                ' Set up the styles for the rows and borders
                HTML.Append("<style type=""text/css"">")
                HTML.Append(vbCrLf)
                'Table defaults
                HTML.Append("table.headerStyle {")
                HTML.Append(vbCrLf)
                HTML.Append("background-color: white;")
                HTML.Append(vbCrLf)
                HTML.Append("}")
                HTML.Append(vbCrLf)
                'Header styles
                HTML.Append("table.headerStyle th {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
                HTML.Append("}")
                HTML.Append(vbCrLf)
                HTML.Append("table.headerStyle td {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                HTML.Append("}")
                'Table defaults
                HTML.Append(vbCrLf)
                HTML.Append("table.bodyStyle {")
                HTML.Append(vbCrLf)
                HTML.Append("background-color: white;")
                HTML.Append(vbCrLf)
                HTML.Append("}")
                HTML.Append(vbCrLf)
                'Header styles
                HTML.Append("table.bodyStyle th {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:2px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:0px;}")

                HTML.Append(vbCrLf)
                HTML.Append("table.bodyStyle td.header {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                HTML.Append("}")
                HTML.Append(vbCrLf)
                HTML.Append("table.bodyStyle td {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                ' An Office-specific property that makes Excel treat body cells as text when it
                ' opens the HTML.
                HTML.Append("mso-number-format:\@;")
                HTML.Append(vbCrLf)
                HTML.Append("}")

                ' The classes from here on give cells partial borders. Names containing a "b"
                ' before "Borders", and "accountb", add a bottom border and are used in the footer
                ' row; the "end" classes add a right border for the last column.
                HTML.Append("table.bodyStyle td.total {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:0px;}")

                'Header styles
                HTML.Append("table.bodyStyle td.monthheader {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:right;border-color:black;")
                HTML.Append("border-style:solid;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:0px;}")
                'Header styles
                HTML.Append("table.bodyStyle td.accountheader {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:left;border-color:black;")
                HTML.Append("border-style:solid;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")
                'Header styles
                HTML.Append("table.bodyStyle td.endheader {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:left;border-color:black;")
                HTML.Append("border-style:solid;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")
                'Header styles
                HTML.Append("table.bodyStyle td.altheader {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:right;border-color:black;")
                HTML.Append("border-style:double;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")
                'account header styles
                HTML.Append("table.bodyStyle td.account {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:left;border-color:black;")
                HTML.Append("border-style:double;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")

                HTML.Append("table.bodyStyle td.accountb {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:left;border-color:black;")
                HTML.Append("border-style:double;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")

                'amount header styles
                HTML.Append("table.bodyStyle td.lrBorders {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:right;border-color:black;")
                HTML.Append("border-style:double;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")
                'amount header styles
                HTML.Append("table.bodyStyle td.lrbBorders {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:right;border-color:black;")
                HTML.Append("border-style:double;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")
                'amount header styles
                HTML.Append("table.bodyStyle td.bbBorders {")
                HTML.Append(vbCrLf)
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:right;border-color:black;")
                HTML.Append("border-style:double;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:0px;}")
                'amount header styles
                HTML.Append("table.bodyStyle td.lrCategory {")
                HTML.Append(vbCrLf)
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:left;border-color:black;")
                HTML.Append("border-style:double;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")
                'amount header styles
                HTML.Append("table.bodyStyle td.endlrBorders {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:right;border-color:black;")
                HTML.Append("border-style:double;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")
                'amount header styles
                HTML.Append("table.bodyStyle td.endlrbBorders {")
                HTML.Append(vbCrLf)
                HTML.Append("font-family:Arial;font-size:8pt;")
                HTML.Append("cellpadding:0;")
                HTML.Append("text-align:right;border-color:black;")
                HTML.Append("border-style:double;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")

                'Control printing and name each sheet
                'This allows printing of headers and footers on each page with thead and tfoot tags.
                HTML.Append("@media print {")
                ' Repeats the thead and tfoot on each printed page and prints in landscape.
                HTML.Append("thead {display: table-header-group;} ")
                HTML.Append("tfoot {display: table-footer-group;} ")
                HTML.Append("@page {size: landscape;} } ")
                'Add the style for the website
                HTML.Append(vbCrLf)
                HTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")

                'Used for boxes around items
                HTML.Append("p.BorderAround {")
                HTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:2px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:1px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:2px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:1px;}")

                'Used for boxes around items
                HTML.Append("p.underline {")
                HTML.Append("cellpadding:0;")
                HTML.Append("border-style:groove;")
                HTML.Append(vbCrLf)
                HTML.Append("border-bottom-width:2px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-top-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-right-width:0px;")
                HTML.Append(vbCrLf)
                HTML.Append("border-left-width:0px;} ")

                HTML.Append(vbCrLf)
                ' Used once, between the detail page and the summary page.
                HTML.Append("p.break { page-break-after: always; }")
                HTML.Append(vbCrLf)
                HTML.Append("</style>")

                'This is the main table. It contains all of the sub tables
                HTML.Append(vbCrLf)
                HTML.Append("<table width = ""100%"" border = ""0"">")
                HTML.Append(vbCrLf)
                'This table contains all of the data
                HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                'Left column width
                Dim ColumnCount As Integer = 3 + (2 * mARDateRanges.Count)
                Dim col1Width = """18%"""
                ' The remaining 72% is split across the months and kept as a quoted string, ready
                ' to append after "width=". For 12 months, 72 / 12 = 6, which gives "6%" in
                ' quotes.
                Dim standardColWid = """" & Round((72 / mARDateRanges.Count), 2).ToString & "%"""
                'Append to main table - THead
                AddTheadSection(HTML, ColumnCount)
                'Add Expense section to the HTML
                If Not AddPrimaryObjSection(mExpense, HTML, col1Width, standardColWid, ColumnCount, Nothing, Nothing, AddDetailCCLines, bLandscape, bHasYTD, erMsg) Then Return False

                HTML.Append("</table>")
                HTML.Append(vbCrLf)
                HTML.Append("</td></tr>")
                HTML.Append("</table>")
                HTML.Append(vbCrLf)
                ' The page break makes the summary start on a new printed page, and the summary
                ' table then repeats the same header.
                HTML.Append("<p class=""break"">&nbsp;</p>")

                HTML.Append("<table width = ""100%"" border = ""0"">")
                HTML.Append(vbCrLf)
                'This table contains all of the data
                HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                'Append to main table - THead
                AddTheadSection(HTML, ColumnCount)
                Dim expenseTotal As Decimal = 0
                Dim varPer As Decimal
                Dim varTotal As Decimal
                Dim ytdTotal As Decimal = 0
                Dim netTotal As Decimal = 0
                Dim expenseNetTotal As Decimal = 0
                ' reverseSign is True while the Inflow rows are built and False for Expense. As a
                ' result, the Inflow variance is actual minus budget and the Expense variance is
                ' budget minus actual.
                Dim reverseSign As Boolean = True
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    ' Actual inflow is stored negative and shown with its sign flipped: an
                    ' InflowActual of −1,000 adds 1,000 to the YTD actual.
                    ytdTotal += (SummaryObj.InflowActual * -1)
                Next
                'Add Inflow Line
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<th align=""left"" width=")
                HTML.Append(col1Width)
                HTML.Append("></th>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append("></th>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<th align=""right"" width=""2px""></th>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<th width=")
                HTML.Append(standardColWid)
                HTML.Append("></th>")
                HTML.Append(vbCrLf)
                HTML.Append("<th width = ""2""></th>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"" width=")
                HTML.Append(col1Width)
                HTML.Append(">Inflow</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    HTML.Append("<td align=""right"" width=""")
                    HTML.Append(standardColWid.ToString)
                    HTML.Append(""">")
                    HTML.Append(FormatCurrency(SummaryObj.InflowBudget, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td width=""2px"">&nbsp;</td>")
                    HTML.Append(vbCrLf)
                    ' expenseTotal is reused here to hold the year's total budgeted inflow.
                    expenseTotal += SummaryObj.InflowBudget
                Next
                varPer = 0
                varTotal = 0
                ' With reverseSign True, this is actual minus budget: a budget of 12,000 and an
                ' actual of 13,500 give 1,500, and varPer is 1,500 / 12,000 = 0.125, printed as
                ' 12.50%. netTotal keeps the 1,500 for the More/Less total.
                varTotal = (expenseTotal - ytdTotal) * IIf(reverseSign = True, -1, 1)
                ' Only a positive budget yields a percentage; a zero or negative budget prints 0%.
                If expenseTotal > 0 Then
                    varPer = (varTotal / expenseTotal)
                Else
                    varPer = 0
                End If
                netTotal = IIf(reverseSign = True, varTotal, varTotal * -1)
                HTML.Append("<td class=""lrBorders"">")
                HTML.Append(FormatCurrency(expenseTotal, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)

                'Total column
                HTML.Append("<td class=""endlrBorders"">")
                HTML.Append(FormatCurrency(IIf(reverseSign = True, varTotal, varTotal * -1), 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                'Percent over/under
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    HTML.Append("<td align=""right"" width=""")
                    HTML.Append(standardColWid.ToString)
                    HTML.Append(""">")
                    ' The actual line under the budget line, with its sign flipped as in the YTD
                    ' total.
                    HTML.Append(FormatCurrency((SummaryObj.InflowActual * -1), 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<td class=""lrBorders"">")
                HTML.Append(FormatCurrency(ytdTotal, 2))
                HTML.Append("</td>")
                HTML.Append("<td class=""endlrBorders"">")
                HTML.Append(FormatPercent(IIf(reverseSign = True, varPer, varPer * -1), 2))
                HTML.Append("</td>")
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                'Add Blank line
                HTML.Append("<tr><td class=""account"" width=")
                HTML.Append(col1Width)
                HTML.Append(">&nbsp;</td>")
                ' The 24 spans the value and spacer cells of twelve months.
                HTML.Append("<td colspan=""24"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")
                'Add Outflow Line
                expenseTotal = 0
                ytdTotal = 0
                reverseSign = False
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    ' Actual expense is added as stored, with no sign change.
                    ytdTotal += SummaryObj.ExpenseActual
                Next
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">Expense</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    HTML.Append("<td align=""right"">")
                    HTML.Append(FormatCurrency(SummaryObj.ExpenseBudget, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                    expenseTotal += SummaryObj.ExpenseBudget
                Next
                varPer = 0
                varTotal = 0
                varTotal = (expenseTotal + ytdTotal) - IIf(reverseSign = True, (ytdTotal * -1), ytdTotal)
                ' With reverseSign False, this is budget minus actual: a budget of 10,000 and an
                ' actual of 9,200 give 800, varPer is 0.08 and prints as 8.00%, and
                ' expenseNetTotal becomes −800.
                varTotal = expenseTotal - IIf(reverseSign = True, (ytdTotal * -1), ytdTotal)
                If expenseTotal > 0 Then
                    varPer = (varTotal / expenseTotal)
                Else
                    varPer = 0
                End If
                expenseNetTotal = IIf(reverseSign = True, varTotal, varTotal * -1)
                HTML.Append("<td class=""lrBorders"">")
                HTML.Append(FormatCurrency(expenseTotal, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)

                'Total column
                HTML.Append("<td class=""endlrBorders"">")
                HTML.Append(FormatCurrency(IIf(reverseSign = True, (varTotal * -1), varTotal), 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                'Percent over/under
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    HTML.Append("<td align=""right"">")
                    HTML.Append(FormatCurrency(SummaryObj.ExpenseActual, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<td class=""lrBorders"">")
                HTML.Append(FormatCurrency(ytdTotal, 2))
                HTML.Append("</td>")
                HTML.Append("<td class=""endlrBorders"">")
                HTML.Append(FormatPercent(IIf(reverseSign = True, (varPer * -1), varPer), 2))
                HTML.Append("</td>")
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                'Add Blank line
                HTML.Append("<tr><td class=""account"">&nbsp;</td>")
                HTML.Append("<td colspan=""24"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")
                'Add Net Line
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">Net</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    HTML.Append("<td align=""right"">")
                    ' NetBudget, and NetActual below, come from the SummaryObject itself; this
                    ' method only prints them.
                    HTML.Append(FormatCurrency(SummaryObj.NetBudget, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                'Total column
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                'Percent over/under
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    HTML.Append("<td align=""right"">")
                    HTML.Append(FormatCurrency(SummaryObj.NetActual, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                'Total column
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                'Add Blank line
                HTML.Append("<tr><td class=""account"">&nbsp;</td>")
                HTML.Append("<td colspan=""24"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")
                Dim netBudY As Decimal = 0
                Dim netActY As Decimal = 0
                'Add Gain Line
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">Gain/Loss</td>")
                HTML.Append(vbCrLf)
                ' Gain/Loss is the running total of the monthly net: NetBudget values of 100, −40
                ' and 60 print as 100, 60 and 120. The running value is written into each
                ' SummaryObject before the Cash and More/Less rows read those objects.
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    netBudY += SummaryObj.NetBudget
                    SummaryObj.GainLossBudget = netBudY
                    HTML.Append("<td align=""right"">")
                    HTML.Append(FormatCurrency(SummaryObj.GainLossBudget, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                'Total column
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                'Percent over/under
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    ' The same running total, on the actual side.
                    netActY += SummaryObj.NetActual
                    SummaryObj.GainLossActual = netActY
                    HTML.Append("<td align=""right"">")
                    HTML.Append(FormatCurrency(SummaryObj.GainLossActual, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                'Total column
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                'Add Blank line
                HTML.Append("<tr><td class=""account"">&nbsp;</td>")
                HTML.Append("<td colspan=""24"">&nbsp;</td>")
                ' Read top to bottom, the words placed in the YTD column from this row down to the
                ' More/Less row form one caption, "Position Different Than Expected by", beside
                ' the figure in the last column.
                HTML.Append("<td class=""lrBorders"">Position</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">Cash</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    HTML.Append("<td align=""right"">")
                    ' CashBalanceBudget, and CashBalanceActual below, are read from the
                    ' SummaryObject, which by now holds the starting balances and the running
                    ' gain/loss.
                    HTML.Append(FormatCurrency(SummaryObj.CashBalanceBudget, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<td class=""lrBorders"">Different</td>")
                HTML.Append(vbCrLf)
                'Total column
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">Balance</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    HTML.Append("<td align=""right"">")
                    HTML.Append(FormatCurrency(SummaryObj.CashBalanceActual, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<td class=""lrBorders"">Than</td>")
                HTML.Append(vbCrLf)
                'Total column
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                'Add Blank line
                HTML.Append("<tr><td class=""account"">&nbsp;</td>")
                HTML.Append("<td colspan=""24"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">Expected</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")
                'Add Position
                HTML.Append("<tr>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">More/Less</td>")
                HTML.Append(vbCrLf)
                For Each dRange As DateRangeObject In mARDateRanges
                    Dim SummaryObj As SummaryObject
                    SummaryObj = CType(mARSummaryObjects(mARDateRanges.IndexOf(dRange)), SummaryObject)
                    HTML.Append("<td align=""right"">")
                    ' MoreLess for each month also comes from the SummaryObject.
                    HTML.Append(FormatCurrency(SummaryObj.MoreLess, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append(vbCrLf)
                Next
                HTML.Append("<td class=""lrBorders"">by</td>")
                HTML.Append(vbCrLf)
                'Total column
                HTML.Append("<td class=""endlrBorders"">")
                ' Combines the two variances as (−expenseNetTotal) − (−netTotal). With the
                ' examples above, 800 − (−1,500) = 2,300: inflow 1,500 above budget plus expense
                ' 800 below budget.
                HTML.Append(FormatCurrency(((expenseNetTotal * -1) - (netTotal * -1)), 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                HTML.Append(vbCrLf)
                HTML.Append("</tr>")
                'Add Blank line
                HTML.Append("<tr><td class=""account"">&nbsp;</td>")
                HTML.Append("<td colspan=""24"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")


                'Close out Table, main three tables and document.
                HTML.Append("</table>")
                HTML.Append(vbCrLf)
                HTML.Append("</td></tr></table>")
                HTML.Append(vbCrLf)
                HTML.Append("</body></html>")
                ' The result is stored in mHTML, which is not declared in this class.
                mHTML = HTML.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Function
        ''' <summary>
        ''' Writes the thead block. It has three title rows (client name, report title, preparation
        ''' date), each with a legend on the left and, on the second and third, a starting cash
        ''' balance on the right. A spacer row and the column heading row, with one heading per
        ''' month, follow. It then writes a tfoot row that draws the bottom border. It is called
        ''' once per table, so both pages carry the same header.
        ''' </summary>
        Private Sub AddTheadSection(ByRef HTML As StringBuilder, ByVal totColumnCount As Integer)
            HTML.Append("<thead>")
            HTML.Append("<tr>")
            HTML.Append("<td colspan = 3>&nbsp;</td>")
            HTML.Append("<td class=""header""  colspan=""")
            ' The middle cell spans whatever the 3-column left cell and the 4-column right cell
            ' leave: with 27 columns that is 27 − 7 = 20, and 3 + 20 + 4 = 27.
            HTML.Append((totColumnCount - 7).ToString)
            HTML.Append(""">")
            HTML.Append(mClientName)
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td colspan=""4"" align=""right"">&nbsp;</td>")
            HTML.Append("</tr>")
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            ' The legend explains the two-line layout of every detail and summary row: budget
            ' above, actual below.
            HTML.Append("<td colspan = 3>Top line is budget</td>")
            HTML.Append("<td class=""header""  colspan=""")
            HTML.Append((totColumnCount - 7).ToString)
            HTML.Append(""">")
            HTML.Append(ReportTitle)
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td colspan=""4"" align=""right"">Cash Balance Est ")
            ' One minute before the fiscal year start falls on the previous day, so the balance is
            ' dated the last day before the year.
            HTML.Append(mPostingStart.AddMinutes(-1).ToShortDateString)
            HTML.Append("  ")
            HTML.Append(FormatCurrency(mBudgetStartingBalance, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td colspan=""3"">Bottom line is actual</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""header"" colspan=""")
            HTML.Append((totColumnCount - 7).ToString)
            HTML.Append(""">Prepared on: ")
            ' The date on which the HTML is built, not a report parameter.
            HTML.Append(Date.Today.ToShortDateString)
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td colspan=""4"" align=""right"">Cash Balance Act ")
            HTML.Append(mPostingStart.AddMinutes(-1).ToShortDateString)
            HTML.Append("  ")
            HTML.Append(FormatCurrency(mActualStartingBalance, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr><td colspan=""")
            HTML.Append(totColumnCount.ToString)
            HTML.Append(""">&nbsp;</td></tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr class=""outerborder"">")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""accountheader"">Account</td>")
            HTML.Append(vbCrLf)
            For Each dRange As DateRangeObject In mARDateRanges
                HTML.Append("<td class=""monthheader"">")
                ' DateRangeObject supplies the heading text for each month.
                HTML.Append(dRange.DateRangeString)
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""monthheader"">&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=""altheader"">Yr To Date</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endheader"">Over/Under</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</thead>")
            HTML.Append(vbCrLf)
            HTML.Append("<tfoot>")
            HTML.Append("</tr>")
            HTML.Append("<tr><td class=""accountb"">&nbsp;</td>")
            ' The 24 again covers twelve months of value and spacer cells.
            HTML.Append("<td class=""bbBorders"" colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrbBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrbBorders"">&nbsp;</td>")
            HTML.Append("</tr>")
            HTML.Append("</tfoot>")
        End Sub
        ''' <summary>
        ''' Writes the detail rows of one primary type into the open table: first a width row, then
        ''' for each category a heading row. Under each heading, every account type, in sorted
        ''' order, gets a budget line and an actual line, with YTD figures and the variance in the
        ''' last two columns. On error it sets erMsg and returns False.
        ''' </summary>
        Private Function AddPrimaryObjSection(ByRef PrimObj As PELRAVELPrimaryType, ByRef HTML As StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, _
        ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, _
        ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean
            Try
                ' With the single "Period" cost center this is False, so the per-cost-center
                ' header cells are not written.
                Dim bMultipleCC As Boolean = (PrimObj.CostCenters.Count > 1)
                Dim bReverse As Boolean = False
                ' Sign handling depends on the primary type's name: a name containing "income", in
                ' any letter case, reverses the signs; "Expense" does not.
                If PrimObj.Name.Trim.ToLower.Contains("income") Then bReverse = True

                'Add Top Column heads
                HTML.Append("<tr>")
                HTML.Append("<th align=""left"" width=")
                HTML.Append(col1Width)
                HTML.Append("></th>")
                Dim locTotal As Decimal
                If bMultipleCC Then
                    For Each mObj As PELRAVELObject In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=")
                        HTML.Append(standardColWid)
                        HTML.Append(">")
                        HTML.Append(mObj.CostCenterName)
                        HTML.Append("</th>")
                    Next
                End If
                For Each dRange As DateRangeObject In mARDateRanges
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append("></th>")
                    HTML.Append("<th align=""right"" width=""2px""></th>")
                Next
                'Total column
                HTML.Append("<th width=")
                HTML.Append(standardColWid)
                HTML.Append(">")
                HTML.Append(IIf(bMultipleCC, "Total", ""))
                HTML.Append("</th>")
                HTML.Append("<th width = ""2""></th>")
                If bMultipleCC Then
                    For Each mObj As PELRAVELObject In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=")
                        HTML.Append(standardColWid)
                        HTML.Append(">")
                        HTML.Append(mObj.CostCenterName)
                        HTML.Append("</th>")
                    Next
                End If
                HTML.Append("</tr>")
                locTotal = 0
                Dim varPer As Decimal
                Dim varTotal As Decimal
                Dim ytdTotal As Decimal
                Dim netTotal As Decimal
                For Each mCat As PELRAVELCategory In PrimObj.Categories
                    locTotal = 0
                    ' Category heading row, spanning the same 24 month cells.
                    HTML.Append("<tr><td class=""lrCategory"" colspan=""1""><b>")
                    HTML.Append(mCat.CategoryName)
                    HTML.Append("</b></td>")
                    HTML.Append("<td class=""lrCategory"" colspan=""24""></b></td>")
                    HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                    HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                    HTML.Append("</tr>")
                    ' Sorted in place using the elements' own comparison, which sets the account
                    ' order on the page.
                    mCat.AccountTypes.Sort()
                    For Each act As PELRAVELAccountType In mCat.AccountTypes
                        HTML.Append("<tr>")
                        HTML.Append("<td class=""account"">")
                        ' The budget line is labelled with the account number and the actual line
                        ' below it with the name.
                        HTML.Append(act.AccountNumber1)
                        HTML.Append("</td>")
                        ytdTotal = 0
                        netTotal = 0
                        varTotal = 0
                        varPer = 0
                        For Each mObj As PELRAVELObject In PrimObj.CostCenters
                            For Each dRange As DateRangeObject In mARDateRanges
                                locTotal = 0
                                ' For each month, only the first child account with a matching ID
                                ' is read.
                                For Each mAccount As PELRAVELAccount In mObj.ChildAccounts
                                    If mAccount.AccountID = act.AccountID Then
                                        Dim mPeriodAmount As PELRAVELPeriodAmounts = mAccount.GetPeriodAmount(mARDateRanges.IndexOf(dRange))
                                        If Not mPeriodAmount Is Nothing Then
                                            ' locTotal is the month's cell; netTotal collects the
                                            ' year's budget and ytdTotal the year's actual across
                                            ' all twelve months.
                                            locTotal += mPeriodAmount.BudgetTotal
                                            netTotal += mPeriodAmount.BudgetTotal
                                            ytdTotal += mPeriodAmount.Total
                                        End If
                                        Exit For
                                    End If
                                Next
                                HTML.Append("<td align=""right"">")
                                HTML.Append(FormatCurrency(locTotal, 2))
                                HTML.Append("</td>")
                                HTML.Append("<td>&nbsp</td>")
                            Next
                            HTML.Append("<td class=""lrBorders"">")
                            HTML.Append(FormatCurrency(netTotal, 2))
                            HTML.Append("</td>")
                            ' For a non-reversed type this is budget minus actual, printed with
                            ' its sign flipped. A budget of 3,000 and an actual of 3,600 give
                            ' −600, printed as 600, and varPer is −600 / 3,000 = −0.2, printed as
                            ' 20.00%. For expenses, then, a positive figure here means spending
                            ' above budget.
                            varTotal = (netTotal - IIf(bReverse = True, (ytdTotal * -1), ytdTotal))
                            If netTotal > 0 Then
                                varPer = varTotal / netTotal
                            Else
                                varPer = 0
                            End If
                            'Total column
                            HTML.Append("<td class=""endlrBorders"">")
                            HTML.Append(FormatCurrency(IIf(bReverse = True, varTotal, varTotal * -1), 2))
                            HTML.Append("</td>")
                            HTML.Append("</tr>")
                            HTML.Append("<tr>")
                            Dim accountName As String = act.AccountName1
                            ' Names longer than 28 characters are cut short to keep the first
                            ' column narrow.
                            If accountName.Length > 28 Then accountName = accountName.Substring(0, 28)
                            HTML.Append("<td class=""account"">")
                            HTML.Append(accountName)
                            HTML.Append("</td>")
                            For Each dRange As DateRangeObject In mARDateRanges
                                locTotal = 0
                                For Each mAccount As PELRAVELAccount In mObj.ChildAccounts
                                    If mAccount.AccountID = act.AccountID Then
                                        Dim mPeriodAmounts As PELRAVELPeriodAmounts = mAccount.GetPeriodAmount(mARDateRanges.IndexOf(dRange))
                                        If Not mPeriodAmounts Is Nothing Then
                                            locTotal += mPeriodAmounts.Total
                                        End If
                                        Exit For
                                    End If
                                Next

                                HTML.Append("</td>")
                                HTML.Append("<td align=""right"">")
                                ' The actual line's monthly cells, with the sign flipped only for
                                ' reversed types.
                                HTML.Append(FormatCurrency(IIf(bReverse = True, locTotal * -1, locTotal), 2))
                                HTML.Append("</td>")
                                HTML.Append("<td>&nbsp</td>")
                            Next
                            'Total column
                            HTML.Append("<td class=""lrBorders"">")
                            ' The YTD actual sits under the YTD budget of the line above, and the
                            ' variance percentage sits under the amount variance.
                            HTML.Append(FormatCurrency(IIf(bReverse = True, ytdTotal * -1, ytdTotal), 2))
                            HTML.Append("</td>")
                            HTML.Append("<td class=""endlrBorders"">")
                            HTML.Append(FormatPercent(IIf(bReverse = True, varPer, varPer * -1), 2))
                            HTML.Append("</td>")
                            HTML.Append("</tr>")
                            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
                            HTML.Append("<td colspan=""24"">&nbsp;</td>")
                            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                            HTML.Append("</tr>")
                        Next
                    Next

                Next
            Catch ex As Exception
                ' erMsg holds the exception text; the landscape reset below is skipped on this
                ' path.
                erMsg = ex.Message
                Return False
            End Try
            'Put landscape back to true if it was set to true. It could have been changed.
            MyBase.Landscape = True

            ' Reached only after a successful run; leaves the base report set to landscape.
            MyBase.Landscape = True
            Return True
        End Function

        ''' <summary>
        ''' Writes a net line for a pair of primary types. For each cost center and month, it prints
        ''' the sum of the income and expense cost-center period totals with the sign flipped. It
        ''' then prints the per-cost-center YTD figures, when there are several cost centers, and
        ''' the overall YTD total. Cost centers of the two types are paired by position, so the
        ''' expense type needs at least as many as the income type.
        ''' </summary>
        Private Sub AddNetIncomeLine(ByRef HTML As String, ByVal PrimObjIncome As PELRAVELPrimaryType, ByVal PrimObjExpense As PELRAVELPrimaryType, _
        ByVal NetLabel As String, ByRef dt As DataTable)

            Dim ytdTotal As Decimal = 0
            Dim bMultipleCC As Boolean = (PrimObjIncome.CostCenters.Count > 1)
            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")
            'Loop through each cost center and create the spacing. Only add the spacline to the first ccObj
            For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim objIC As PELRAVELObject = CType(PrimObjIncome.CostCenters(i), PELRAVELObject)
                Dim objEC As PELRAVELObject = CType(PrimObjExpense.CostCenters(i), PELRAVELObject)
                For Each dr As DateRangeObject In mARDateRanges
                    ' ytdTotal is reset each month, so each cell shows that month alone: an income
                    ' total of −5,000 and an expense total of 3,200 give −1,800, printed as 1,800.
                    ytdTotal = 0
                    Dim mTotal As Decimal = objIC.PeriodCostCenterTotal(mARDateRanges.IndexOf(dr)) + objEC.PeriodCostCenterTotal(mARDateRanges.IndexOf(dr))
                    ytdTotal += mTotal
                    HTML.Append("<td class=""net"" align=""right"">")
                    HTML.Append(FormatCurrency(ytdTotal * -1, 2))
                    HTML.Append("</td>")
                    HTML.Append("<td></td>")
                Next
            Next
            'Add the extra YTD columns
            ytdTotal = 0
            For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim objIC As PELRAVELObject = CType(PrimObjIncome.CostCenters(i), PELRAVELObject)
                Dim objEC As PELRAVELObject = CType(PrimObjExpense.CostCenters(i), PELRAVELObject)
                ' Here ytdTotal sums across cost centers for the last cell.
                Dim ytdDepositTotal As Decimal = objIC.YTDCostCenterTotal + objEC.YTDCostCenterTotal
                ytdTotal += ytdDepositTotal
                If bMultipleCC = True Then
                    HTML.Append("<td class=""net"" align=""right"">")
                    HTML.Append(FormatCurrency(ytdDepositTotal * -1, 2))
                    HTML.Append("</td>")
                End If
            Next
            HTML.Append("<td class=""net"" align=""right"">")
            HTML.Append(FormatCurrency(ytdTotal * -1, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")

        End Sub

        ''' <summary>
        ''' The same net line over four primary types (income, expense and their reserve
        ''' counterparts), all paired by cost-center position and labelled with mNetIncomeLabel.
        ''' When there are several cost centers, each month also gets an extra cell for the cost
        ''' center's own total.
        ''' </summary>
        Private Sub AddTotalNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As PELRAVELPrimaryType, ByVal PrimObjExpense As PELRAVELPrimaryType, _
        ByVal PrimObjResIncome As PELRAVELPrimaryType, ByVal PrimObjResExpense As PELRAVELPrimaryType, ByRef dt As DataTable)
            'Add Totals for all locations
            Dim ytdTotal As Decimal = 0
            Dim bMultipleCC As Boolean = (PrimObjIncome.CostCenters.Count > 1)


            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(mNetIncomeLabel)
            HTML.Append("</td>")

            'Loop through each cost center and create the spacing. Only add the spacline to the first ccObj
            For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim objIC As PELRAVELObject = CType(PrimObjIncome.CostCenters(i), PELRAVELObject)
                Dim objEC As PELRAVELObject = CType(PrimObjExpense.CostCenters(i), PELRAVELObject)
                Dim objResIc As PELRAVELObject = CType(PrimObjResIncome.CostCenters(i), PELRAVELObject)
                Dim objResEx As PELRAVELObject = CType(PrimObjResExpense.CostCenters(i), PELRAVELObject)
                For Each dr As DateRangeObject In mARDateRanges
                    ytdTotal = 0
                    Dim mTotal As Decimal = objIC.PeriodCostCenterTotal(mARDateRanges.IndexOf(dr)) + _
                    objEC.PeriodCostCenterTotal(mARDateRanges.IndexOf(dr)) + _
                    objResIc.PeriodCostCenterTotal(mARDateRanges.IndexOf(dr)) + _
                    objResEx.PeriodCostCenterTotal(mARDateRanges.IndexOf(dr))
                    ytdTotal += mTotal
                    If bMultipleCC = True Then
                        HTML.Append("<td class=""total"" align=""right"">")
                        HTML.Append(FormatCurrency(mTotal * -1, 2))
                        HTML.Append("</td>")
                    End If
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(ytdTotal * -1, 2))
                    HTML.Append("</td>")
                    HTML.Append("<td>&nbsp;</td>")
                Next
            Next
            ytdTotal = 0
            For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim objIC As PELRAVELObject = CType(PrimObjIncome.CostCenters(i), PELRAVELObject)
                Dim objEC As PELRAVELObject = CType(PrimObjExpense.CostCenters(i), PELRAVELObject)
                Dim objResIc As PELRAVELObject = CType(PrimObjResIncome.CostCenters(i), PELRAVELObject)
                Dim objResEx As PELRAVELObject = CType(PrimObjResExpense.CostCenters(i), PELRAVELObject)
                ' The four YTD cost-center totals at this position are added into the overall
                ' figure printed in the last cell.
                Dim ytdDepositTotal As Decimal = objIC.YTDCostCenterTotal + objEC.YTDCostCenterTotal + objResIc.YTDCostCenterTotal + objResEx.YTDCostCenterTotal
                ytdTotal += ytdDepositTotal
                If bMultipleCC = True Then
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(ytdDepositTotal * -1, 2))
                    HTML.Append("</td>")
                End If
            Next
            HTML.Append("<td class=""total"" align=""right"">")
            HTML.Append(FormatCurrency(ytdTotal * -1, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End Sub

        ''' <summary>
        ''' A fixed short name, separate from the "Budget Projection Report" title set in the
        ''' constructor.
        ''' </summary>
        Public Overloads Overrides ReadOnly Property ReportName() As String
            Get
                Return "Budget Projection"
            End Get
        End Property


    End Class

End Namespace
