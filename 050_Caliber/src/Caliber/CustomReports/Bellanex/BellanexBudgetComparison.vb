' Builds a landscape HTML budget-versus-actual report covering twelve monthly periods that start
' at the fiscal-year start month. RunReport works out that fiscal-year start from the posting end
' date, builds the twelve DateRangeObjects and reads the two starting balances from the "NVP"
' table. It then runs ParseOutData and RunHTMLReport in that order. ParseOutData walks the
' per-period "Balances<n>" and "Budgeted<n>" tables and the "ytdBalances" table, fills one
' SummaryObject per period, and hangs ObjectAccount entries under a single "Period" cost center of
' the expense or reserve-expense holder. RunHTMLReport writes an account-level expense table
' through AddPrimaryObjSection, then a summary table of inflow, expense, net, gain/loss, cash and
' more/less rows, leaving the page in mHTML. The shared state, mARDateRanges and
' mARSummaryObjects, is tied together by position, so index n means the same month everywhere.
Imports Caliber.BusinessObjects
Imports System.Text
Imports CommonClasses.CommonFunctions
Imports CommonClasses
Imports CaliberData
Imports AlmeVo

Namespace Caliber.CustomReports.Bellanex
Public Class BellanexBudgetComparison
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Input tables are looked up by name: "NVP", "ytdBalances", and "Balances0".."Balances11" and
    ''' "Budgeted0".."Budgeted11", where the suffix is the period's position in mARDateRanges. The
    ''' "Budgeted" tables are read without an existence check.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Holder for expense-type accounts, rebuilt on every ParseOutData call; it is the object
    ''' RunHTMLReport passes to AddPrimaryObjSection.
    ''' </summary>
    Private mExpense As ObjectPrimaryType
    ''' <summary>
    ''' Holder for reserve-expense accounts, filled by ParseOutData with the same single "Period"
    ''' cost center layout as mExpense.
    ''' </summary>
    Private mReserveExpense As ObjectPrimaryType
    ''' <summary>
    ''' Fiscal-year start month (1 to 12). RunReport uses it to build the first period; the default
    ''' of 1 gives calendar-year periods.
    ''' </summary>
    Private mFYMonth As Integer = 1

    Private mClientID As Integer = 0
    ''' <summary>
    ''' Printed as the first header line by AddTheadSection.
    ''' </summary>
    Private mClientName As String = ""
    ''' <summary>
    ''' Set to a fixed title by the constructor and used for the page title, the second header line
    ''' and ReportName.
    ''' </summary>
    Private mReportName As String = ""

    ''' <summary>
    ''' Holds the caller's start at first, but RunReport overwrites it with the fiscal-year start
    ''' before any period is built or any header is printed.
    ''' </summary>
    Private mPostingStart As DateTime
    ''' <summary>
    ''' Last second of the requested end day. Any period whose PostingEnd is at or before this value
    ''' counts toward the year-to-date and over/under columns; later periods show only in the
    ''' per-month and Tot Budget figures.
    ''' </summary>
    Private mPostingEnd As DateTime
    ''' <summary>
    ''' Passed to each new ObjectAccount so the account rows can include the account number.
    ''' </summary>
    Private mbShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Label cell of the row written by AddTotalNetIncomeLine.
    ''' </summary>
    Private mNetIncomeLabel As String = ""

    ''' <summary>
    ''' One SummaryObject per period, added in the same order as mARDateRanges so an index from one
    ''' list reads the matching entry of the other.
    ''' </summary>
    Private mARSummaryObjects As ArrayList
    ''' <summary>
    ''' Twelve consecutive whole-month DateRangeObjects, built by RunReport before ParseOutData
    ''' runs.
    ''' </summary>
    Private mARDateRanges As ArrayList

    ''' <summary>
    ''' Read from the NVP row named "ActualStartingBalance", copied into every SummaryObject, and
    ''' printed in the header as the actual cash balance.
    ''' </summary>
    Private mActualStartingBalance As Decimal = 0
    ''' <summary>
    ''' Read from the NVP row named "BudgetStartingBalance", copied into every SummaryObject, and
    ''' printed in the header as the estimated cash balance.
    ''' </summary>
    Private mBudgetStartingBalance As Decimal = 0

    ''' <summary>
    ''' Stores the report inputs only; no data is read until RunReport is called.
    ''' </summary>
    Public Sub New(ByVal cp As ConnectionParameters, _
                   ByVal iClientID As Integer, _
                   ByVal sClientName As String, _
                   ByVal sReportName As String, _
                   ByVal dStartDate As DateTime, _
                   ByVal dEndDate As DateTime, _
                   ByVal bShowAccountNumber As Boolean, _
                   ByVal bZeroBalances As Boolean, _
                   ByVal sNetIncomeLabel As String, _
                   ByVal RetainedEarningsGLAccount As Integer, _
                   ByVal FYSTartMonth As Integer, _
                   ByVal dsInput As DataSet)

        ' The base class receives the connection parameters and the report type that identifies
        ' this custom report.
        MyBase.New(cp, AlmeVo.Enums.ReportTypes.BellanexBudgetComparison)

        mClientID = iClientID
        mClientName = sClientName
        mReportName = "Budget Comparison Report"
        ' Drops the time of day, so a start of 3/15 at 14:20 becomes 3/15 at 00:00:00.
        mPostingStart = New DateTime(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        ' Widens the end to 23:59:59 of its day. A period ending on that same day (its PostingEnd
        ' falls at midnight of the last day) still compares as <= and so is counted in the
        ' year-to-date figures.
        mPostingEnd = New DateTime(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel

        ' The DataSet is kept by reference and changed in place: ParseOutData adds a "Used" column
        ' to its "ytdBalances" table and sets values in it. Because of that, a second ParseOutData
        ' run on the same DataSet would try to add the column again, and DataColumnCollection
        ' rejects a duplicate name; the exception ends up in erMsg.
        mDSBalances = dsInput
        mFYMonth = FYSTartMonth

        ' Landscape output is set here and again at the end of AddPrimaryObjSection.
        Landscape = True

        Landscape = True

    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' Always returns the fixed title set in the constructor.
            ReportName = mReportName
        End Get
    End Property

    ''' <summary>
    ''' Entry point. It sets up the periods and starting balances, then requires ParseOutData to
    ''' succeed before RunHTMLReport is tried; either failure returns False with erMsg filled.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim yr As Integer = mPostingEnd.Year
        Dim mo As Integer = mPostingEnd.Month
        ' When the fiscal-year month lies after the end month, the fiscal year began in the
        ' previous calendar year. For example, FY month 7 with an end in month 3 gives 7 > 3, so
        ' the year starts on the 1st of month 7 one year earlier. FY month 7 with an end in month
        ' 9 stays in the end date's year.
        If mFYMonth > mPostingEnd.Month Then yr = mPostingEnd.Year - 1
        'Find the start of the Fiscal Year
        Dim FYStart As New DateTime(yr, mFYMonth, 1, 0, 0, 0)
        FYStart.AddMinutes(-1)
        ' From here on, mPostingStart is the fiscal-year start rather than the caller's start
        ' date. The header range and the "Cash Balance" dates are both printed from it.
        mPostingStart = FYStart
        Dim dStart As DateTime = mPostingStart
        Dim dEnd As DateTime

        mARDateRanges = New ArrayList
        Dim dRange As DateRangeObject
        ' Each range runs from the 1st of a month to the day before the 1st of the next month.
        ' Starting on the 1st of month 7, that gives 7/1-7/31, 8/1-8/31 and so on, for twelve
        ' months. Every start stays on day 1 because FYStart is day 1. Months after mPostingEnd
        ' are still built and shown.
        For ctr As Integer = 0 To 11
            dRange = New DateRangeObject(dStart, dStart.AddMonths(1).AddDays(-1))
            mARDateRanges.Add(dRange)
            dStart = dStart.AddMonths(1)
        Next

        ' A missing "NVP" table throws out of RunReport, since this loop is not inside a Try. A
        ' name that never appears leaves its balance at 0, and if a name appears twice the later
        ' row wins.
        For Each dr As DataRow In mDSBalances.Tables("NVP").Rows
            If xNullFunctions.sNull(dr("Name")) = "ActualStartingBalance" Then
                mActualStartingBalance = xNullFunctions.decNull(dr("Value"))
            ElseIf xNullFunctions.sNull(dr("Name")) = "BudgetStartingBalance" Then
                mBudgetStartingBalance = xNullFunctions.decNull(dr("Value"))
            End If
        Next

        ' The order matters: RunHTMLReport reads mARSummaryObjects, mARDateRanges and mExpense,
        ' which only ParseOutData fills.
        If Not ParseOutData(mbShowAccountNumber, erMsg) Then
            Return False
        Else
            If Not RunHTMLReport(erMsg) Then
                Return False
            Else
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Turns the input tables into per-period SummaryObject totals and per-account period amounts.
    ''' Actual balances are handled first, then budgets, period by period, and finally year-to-date
    ''' rows that no period claimed. Any exception is caught, copied into erMsg and reported as
    ''' False, leaving partly built state behind.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean

        Try

            ' A fresh list, so that entry n is added exactly once for each period, in order.
            mARSummaryObjects = New ArrayList

            'set up the accounttype objects 
            mExpense = New ObjectPrimaryType("Expense")
            mReserveExpense = New ObjectPrimaryType("Reserve Expense")
            Dim cc As CustomReportObject

            'We need to add a cost center ("Period") beause the rest of the code expects to get one back.
            cc = New CustomReportObject
            cc.CostCenterID = 0
            cc.CostCenterName = "Period"
            ' Later lookups take the first entry of CostCenters, so every account of this type
            ' lands under this one cost center. Its CostCenterID 0 matches the CostCenterID that
            ' the Create*ChildAccount helpers give each account.
            mExpense.CostCenters.Add(cc)
            cc = New CustomReportObject
            cc.CostCenterID = 0
            cc.CostCenterName = "Period"
            mReserveExpense.CostCenters.Add(cc)

            'I will use this column to mark records that have been added to the YTD object.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))
            Dim drs As DataRow()
            Dim moArray As New ArrayList
            Dim dr As DataRow
            ' Collects distinct AccountIDs whose AccountNumber compares between 130000 and 130499,
            ' across every period table that exists. A row whose comparison throws is skipped by
            ' the empty Catch rather than stopping the loop.
            For Each dRng As DateRangeObject In mARDateRanges
                'To get all the expense accounts.
                If mDSBalances.Tables.Contains("Balances" & mARDateRanges.IndexOf(dRng).ToString) Then
                    drs = mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dRng).ToString).Select()
                    For Each dr In drs
                        If Not moArray.Contains(xNullFunctions.iNull(dr("AccountID"))) Then
                            Try
                                If xNullFunctions.iNull(dr("AccountNumber")) >= "130000" _
                                    And xNullFunctions.iNull(dr("AccountNumber")) <= "130499" Then
                                    moArray.Add(xNullFunctions.iNull(dr("AccountID")))
                                End If
                            Catch ex As Exception

                            End Try
                        End If
                    Next
                End If
            Next

            'This is an array of all of expense accounts that have transactions and balances for this cash basis time period
            Dim expenseAccountArrayList As New ArrayList
            Dim expenseAccountArray As DataRow()
            ' Builds one list across all twelve periods. An account that is active in any period
            ' therefore counts toward ExpenseActual in every period where it has a row. The same
            ' ID may be added several times, but only Contains is ever asked of it.
            For Each dRng As DateRangeObject In mARDateRanges
                If mDSBalances.Tables.Contains("Balances" & mARDateRanges.IndexOf(dRng).ToString) Then
                    expenseAccountArray = mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dRng).ToString).Select()
                    For Each drx In expenseAccountArray
                        ' Only rows that have transactions and a nonzero balance qualify. The type
                        ' test is trimmed and case-blind, so " Expense " matches, and account
                        ' numbers 130000 and 140000 are left out.
                        If xNullFunctions.iNull(drx("TransactionCount")) <> 0 _
                            And xNullFunctions.decNull(drx("Balance")) <> 0 Then
                            If xNullFunctions.sNull(drx("AccountType")).Trim.ToLower = "expense" _
                                And Not xNullFunctions.sNull(drx("AccountNumber")) = "130000" _
                                And Not xNullFunctions.sNull(drx("AccountNumber")) = "140000" Then
                                expenseAccountArrayList.Add(xNullFunctions.iNull(drx("AccountID")))
                            End If
                        End If
                    Next
                End If
            Next

            Dim balanceTotal As Decimal
            Dim ytdBalanceTotal As Decimal
            Dim transCount As Integer
            Dim sobj As SummaryObject
            Dim nxdr As DataRow()
            Dim yDrs As DataRow()
            Dim drs2 As DataRow()

            ' Runs once per period. The SummaryObject is added before any table check, so a period
            ' with no "Balances" table still gets its slot, carrying only the starting balances
            ' and its budget figures.
            For Each dRng As DateRangeObject In mARDateRanges
                sobj = New SummaryObject
                mARSummaryObjects.Add(sobj)
                sobj.StartingBalanceActual = mActualStartingBalance
                sobj.StartingBalanceBudget = mBudgetStartingBalance
                If mDSBalances.Tables.Contains("Balances" & mARDateRanges.IndexOf(dRng).ToString) Then
                    ' Only top-level rows (ParentID 0 or null) are walked, sorted by CategoryName
                    ' then AccountNumber. Their direct children are folded in below. Rows two or
                    ' more levels down are neither top-level nor direct children, so they are not
                    ' counted.
                    drs = mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dRng).ToString).Select("ParentID = 0  OR ParentID IS NULL", "CategoryName, AccountNumber")
                    For Each dr In drs

                        ' A top-level row joins InflowActual when it has transactions and a
                        ' nonzero balance, its type is none of expense, reserve expense, equity,
                        ' capital or reserve income, and its number is not one of the four
                        ' excluded numbers. For example, an income row with balance -500 adds
                        ' -500; the HTML negates this to show 500.
                        If xNullFunctions.iNull(dr("TransactionCount")) <> 0 _
                            And xNullFunctions.decNull(dr("Balance")) <> 0 Then
                            If xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "expense" _
                             And xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "reserve expense" _
                             And xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "equity" _
                             And xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "capital" _
                             And xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "reserve income" _
                             And Not xNullFunctions.sNull(dr("AccountNumber")) = "130000" _
                             And Not xNullFunctions.sNull(dr("AccountNumber")) = "140000" _
                             And Not xNullFunctions.sNull(dr("AccountNumber")) = "200515" _
                             And Not xNullFunctions.sNull(dr("AccountNumber")) = "140500" Then
                                sobj.InflowActual += xNullFunctions.decNull(dr("Balance"))
                            End If
                        End If
                        ' Expense actuals are picked by membership in the cross-period list rather
                        ' than by this row's own type test.
                        If expenseAccountArrayList.Contains(xNullFunctions.iNull(dr("AccountID"))) Then
                            sobj.ExpenseActual += xNullFunctions.decNull(dr("Balance"))
                        End If

                        ' balanceTotal and transCount start from the parent and grow with each
                        ' direct child. ytdBalanceTotal is reset here so that a figure from the
                        ' previous account does not carry over.
                        balanceTotal = xNullFunctions.decNull(dr("Balance"))
                        ytdBalanceTotal = 0
                        transCount = xNullFunctions.iNull(dr("TransactionCount"))
                        yDrs = mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(dRng).ToString).Select("ParentID = " & xNullFunctions.iNull(dr("AccountID")))
                        For Each cdr In yDrs
                            balanceTotal += xNullFunctions.decNull(cdr("Balance"))
                            transCount += xNullFunctions.iNull(cdr("TransactionCount"))
                            ' A child's balance joins InflowActual only if the parent passes these
                            ' tests; the fields checked are the parent's, not the child's.
                            If xNullFunctions.iNull(dr("TransactionCount")) <> 0 _
                                    And xNullFunctions.decNull(dr("Balance")) <> 0 Then
                                If xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "expense" _
                                 And xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "reserve expense" _
                                 And xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "equity" _
                                 And xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "capital" _
                                 And xNullFunctions.sNull(dr("AccountType")).Trim.ToLower <> "reserve income" _
                                 And Not xNullFunctions.sNull(dr("AccountNumber")) = "130000" _
                                 And Not xNullFunctions.sNull(dr("AccountNumber")) = "140000" _
                                 And Not xNullFunctions.sNull(dr("AccountNumber")) = "200515" Then
                                    sobj.InflowActual += xNullFunctions.decNull(cdr("Balance"))
                                End If
                            End If
                            ' A child counts toward ExpenseActual through its own AccountID,
                            ' independent of the parent.
                            If expenseAccountArrayList.Contains(xNullFunctions.iNull(cdr("AccountID"))) Then
                                sobj.ExpenseActual += xNullFunctions.decNull(cdr("Balance"))
                            End If
                        Next

                        'Now get the YTD balances
                        drs2 = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(dr("AccountID")))
                        For Each yd In drs2
                            ' Assigned rather than added, so with several unused rows for one
                            ' AccountID the last row's balance is what remains, plus the children
                            ' picked up on the first pass.
                            ytdBalanceTotal = xNullFunctions.decNull(yd("Balance"))
                            transCount += xNullFunctions.iNull(yd("TransactionCount"))
                            yd("Used") = 1
                            ' Children are marked Used as well. On a later pass of the outer loop
                            ' this Select finds none of them again, and the final leftover pass
                            ' skips them as children anyway.
                            nxdr = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(dr("AccountID")))
                            For Each ynxdr In nxdr
                                ytdBalanceTotal += xNullFunctions.decNull(ynxdr("Balance"))
                                transCount += xNullFunctions.iNull(ynxdr("TransactionCount"))
                                ynxdr("Used") = 1
                            Next
                        Next

                        ' Year-to-date transactions count here too, so an account with no movement
                        ' in this period but year-to-date activity still qualifies. Example:
                        ' period balance 0 and year-to-date 250 with 3 transactions passes, giving
                        ' an account with Total 0 and YTDTotal 250.
                        If transCount > 0 And (balanceTotal <> 0 Or ytdBalanceTotal <> 0) Then
                            'If this is not a balance sheet type account then we can add it to the cost center.
                            If Not IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"))) Then
                                Dim ot As ObjectPrimaryType = Nothing
                                ' Only expense and reserve-expense types get a holder; every other
                                ' type affects only the SummaryObject totals above.
                                If IsExpense(xNullFunctions.sNull(dr("AccountType"))) Then
                                    ot = mExpense
                                ElseIf IsReserveExpense(xNullFunctions.sNull(dr("AccountType"))) Then
                                    ot = mReserveExpense
                                End If

                                If Not IsNothing(ot) Then
                                    ot.GetCategory(dr)
                                    Dim cco As CustomReportObject = Nothing
                                    ' Takes the first cost center, which is the single "Period"
                                    ' one added at the start.
                                    For Each cc In ot.CostCenters
                                        cco = cc
                                        Exit For
                                    Next
                                    If Not IsNothing(cco) Then
                                        Dim ca As ObjectAccount = Nothing
                                        ' An account already created by an earlier period gains or
                                        ' updates an entry for this period. Its YTDTotal is set
                                        ' only when it is first created.
                                        ca = cco.GetChildAccount(xNullFunctions.iNull(dr("AccountID")))
                                        If Not IsNothing(ca) Then
                                            Dim po As New ObjectPeriodAmounts
                                            po = ca.GetPeriodAmount(mARDateRanges.IndexOf(dRng))
                                            If IsNothing(po) Then
                                                po = New ObjectPeriodAmounts
                                                po.PeriodIndex = mARDateRanges.IndexOf(dRng)
                                                po.Total = balanceTotal
                                                ca.PeriodAmounts.Add(po)
                                            Else

                                                ' Overwrites rather than adds, so the last row
                                                ' reaching the same account and period sets the
                                                ' figure.
                                                po.Total = balanceTotal

                                            End If
                                        Else
                                            ' A new account starts with this period's actual
                                            ' figures and a budget of 0; the budget pass below can
                                            ' fill in BudgetTotal for the same entry.
                                            cco.ChildAccounts.Add(CreateCCChildAccount(dr, balanceTotal, ytdBalanceTotal, 0, bShowAccountNumber, mARDateRanges.IndexOf(dRng)))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                'Do the process again for the budget amounts which are contained within the cost center object.
                drs = mDSBalances.Tables("Budgeted" & mARDateRanges.IndexOf(dRng).ToString).Select("ParentID = 0  OR ParentID IS NULL", "CategoryName, AccountNumber")
                For Each dr In drs
                    ' The parent and its direct children contribute their BudgetedAmount.
                    balanceTotal = xNullFunctions.decNull(dr("BudgetedAmount"))
                    yDrs = mDSBalances.Tables("Budgeted" & mARDateRanges.IndexOf(dRng).ToString).Select("ParentID = " & xNullFunctions.iNull(dr("AccountID")))
                    For Each cdr In yDrs
                        balanceTotal += xNullFunctions.decNull(cdr("BudgetedAmount"))
                    Next
                    ' Budget totals go to the summary before the balance-sheet check, and without
                    ' any transaction test. Any type that is neither expense nor income adds
                    ' nothing here.
                    If IsExpense(xNullFunctions.sNull(dr("AccountType"))) Then
                        sobj.ExpenseBudget += balanceTotal
                    ElseIf IsIncome(xNullFunctions.sNull(dr("AccountType"))) Then
                        sobj.InflowBudget += balanceTotal
                    End If

                    ' Same placement as the actual pass. Because actuals for this period were
                    ' placed first, an account with both gets a single period entry that holds
                    ' both Total and BudgetTotal.
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"))) Then
                        Dim ot As ObjectPrimaryType = Nothing
                        If IsExpense(xNullFunctions.sNull(dr("AccountType"))) Then
                            ot = mExpense
                        ElseIf IsReserveExpense(xNullFunctions.sNull(dr("AccountType"))) Then
                            ot = mReserveExpense
                        End If

                        If Not IsNothing(ot) Then
                            ot.GetCategory(dr)
                            Dim cco As CustomReportObject = Nothing
                            For Each cc In ot.CostCenters
                                cco = cc
                                Exit For
                            Next
                            If Not IsNothing(cco) Then
                                Dim ca As ObjectAccount = Nothing
                                ca = cco.GetChildAccount(xNullFunctions.iNull(dr("AccountID")))
                                If Not IsNothing(ca) Then
                                    Dim po As New ObjectPeriodAmounts
                                    po = ca.GetPeriodAmount(mARDateRanges.IndexOf(dRng))

                                    If IsNothing(po) Then
                                        po = New ObjectPeriodAmounts
                                        po.PeriodIndex = mARDateRanges.IndexOf(dRng)
                                        po.BudgetTotal = balanceTotal
                                        ca.PeriodAmounts.Add(po)
                                    Else
                                        po.BudgetTotal = balanceTotal
                                    End If

                                Else
                                    ' An account that has only a budget is created with zero
                                    ' actual and zero year-to-date figures.
                                    cco.ChildAccounts.Add(CreateCCChildAccount(dr, 0, 0, balanceTotal, bShowAccountNumber, mARDateRanges.IndexOf(dRng)))
                                End If
                            End If
                        End If
                    End If
                Next
            Next
            Dim ytdDr As DataRow
            Dim ytdDrs As DataRow()

            ' Picks up top-level year-to-date rows that no period consumed, so accounts with
            ' year-to-date activity but no period row still reach the report. Their children are
            ' summed whether or not they are marked Used.
            ytdDrs = mDSBalances.Tables("ytdBalances").Select("(ParentID = 0 OR ParentID IS NULL) AND Used IS NULL", "CategoryName, AccountNumber")
            For Each ytdDr In ytdDrs
                balanceTotal = xNullFunctions.decNull(ytdDr("Balance"))
                transCount = xNullFunctions.iNull(ytdDr("TransactionCount"))
                yDrs = mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(ytdDr("AccountID")))
                For Each cdr2 In yDrs
                    balanceTotal += xNullFunctions.decNull(cdr2("Balance"))
                    transCount += xNullFunctions.iNull(cdr2("TransactionCount"))
                Next
                ' Requires at least one transaction; unlike the period pass, a zero total is still
                ' added.
                If transCount > 0 Then
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(ytdDr("AccountType"))) Then
                        Dim ot As ObjectPrimaryType = Nothing
                        If IsExpense(xNullFunctions.sNull(ytdDr("AccountType"))) Then
                            ot = mExpense
                        ElseIf IsReserveExpense(xNullFunctions.sNull(ytdDr("AccountType"))) Then
                            ot = mReserveExpense
                        End If

                        If Not IsNothing(ot) Then
                            ot.GetCategory(ytdDr)
                            Dim cco As CustomReportObject = Nothing
                            For Each cc In ot.CostCenters
                                cco = cc
                                Exit For
                            Next
                            If Not IsNothing(cco) Then
                                ' These accounts carry only a YTDTotal and no period entries. They
                                ' are added even if another account with the same AccountID is
                                ' already in the list.
                                cco.ChildAccounts.Add(CreateYTDCCChildAccount(ytdDr, balanceTotal, bShowAccountNumber))
                            End If
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' Only the message is kept; the partly filled summary objects and account lists stay
            ' in place.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds an account holding one period entry, with the same figure in the account Total and
    ''' the period Total. A failure to read any field, for example on a missing column, is passed
    ''' on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal BudgetAmount As Decimal, ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As ObjectAccount
        Dim ca As ObjectAccount
        Dim po As ObjectPeriodAmounts
        Try
            ca = New ObjectAccount(bShowAccountNumber)
            ca.AccountID = xNullFunctions.iNull(dr("AccountID"))
            ca.AccountName = xNullFunctions.sNull(dr("AccountName"))
            ca.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
            ' 0 matches the CostCenterID of the single "Period" cost center.
            ca.CostCenterID = 0
            ca.Total = TotBalance
            ca.YTDTotal = YTDTotBalance
            po = New ObjectPeriodAmounts
            ' Callers pass either actual figures with BudgetAmount 0, or a budget with zero actual
            ' and year-to-date figures. The other half of the same period entry is then filled
            ' later through GetPeriodAmount.
            po.Total = TotBalance
            po.BudgetTotal = BudgetAmount
            po.PeriodIndex = PeriodIndex
            ca.PeriodAmounts.Add(po)
            Return ca
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Builds an account with no period entries and only YTDTotal set, for year-to-date rows that
    ''' no period claimed. As with CreateCCChildAccount, a failure reading a field is rethrown to
    ''' ParseOutData.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As ObjectAccount
        Dim ca As ObjectAccount
        Try
            ca = New ObjectAccount(bShowAccountNumber)
            ca.AccountID = xNullFunctions.iNull(dr("AccountID"))
            ca.AccountName = xNullFunctions.sNull(dr("AccountName"))
            ca.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
            ' Same cost center ID as CreateCCChildAccount, so these accounts sit beside the period
            ' accounts under "Period".
            ca.CostCenterID = 0
            ca.YTDTotal = totBalance
            Return ca
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Writes two tables split by a print page break: the account-level expense budget/actual
    ''' table, then the summary of inflow, expense, net, gain/loss, cash balance and more/less. Each
    ''' monthly figure is a pair of rows, with the budget on top and the actual below, as the header
    ''' states. Any exception returns False with erMsg set, and mHTML is not assigned in that case.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        ' All three flags stay True and are passed straight into AddPrimaryObjSection.
        Dim bContainsAccount As Boolean = True
        Dim bContainsPeriod As Boolean = True
        Dim bContainsYTD As Boolean = True

        Try

            Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>" & mReportName & "</title>")
            sb.Append("<script language=""javascript"" type=""text/javascript""> ")
            sb.Append("</script></head><body>")
            'Set up all of the CSS.
            sb.Append("<style type=""text/css"">")
            sb.Append(vbCrLf)
            sb.Append("table.headerStyle {")
            sb.Append(vbCrLf)
            sb.Append("background-color: white;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.headerStyle th {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.headerStyle td {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle {")
            sb.Append(vbCrLf)
            sb.Append("background-color: white;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle th {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:2px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td.header {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            ' mso-number-format:\@ asks Excel to treat the cell as text when the HTML is opened as
            ' a spreadsheet.
            sb.Append("mso-number-format:\@;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append("table.bodyStyle td.total {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")
            ' monthheader, accountheader, endheader and altheader style the column-title row that
            ' AddTheadSection writes.
            sb.Append("table.bodyStyle td.monthheader {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:solid;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")

            sb.Append("table.bodyStyle td.accountheader {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:solid;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.endheader {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:solid;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.altheader {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.account {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.accountb {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            ' lrBorders and endlrBorders draw the vertical rules around the three right-hand
            ' columns (Yr To Date, Over/Under, Tot Budget). The "b" variants add the bottom rule
            ' used in the tfoot row.
            sb.Append("table.bodyStyle td.lrBorders {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.lrbBorders {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.bbBorders {")
            sb.Append(vbCrLf)
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;}")
            sb.Append("table.bodyStyle td.lrCategory {")
            sb.Append(vbCrLf)
            sb.Append("cellpadding:0;")
            sb.Append("text-align:left;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.endlrBorders {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("table.bodyStyle td.endlrbBorders {")
            sb.Append(vbCrLf)
            sb.Append("font-family:Arial;font-size:8pt;")
            sb.Append("cellpadding:0;")
            sb.Append("text-align:right;border-color:black;")
            sb.Append("border-style:double;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            ' For printing, thead and tfoot repeat on every page and the page is landscape.
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;} ")
            sb.Append("tfoot {display: table-footer-group;} ")
            sb.Append("@page {size: landscape;} } ")
            sb.Append(vbCrLf)
            sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
            sb.Append("p.BorderAround {")
            sb.Append("font-family:Arial;font-size:8pt;text-align:center;")
            sb.Append("border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:2px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:1px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:2px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:1px;}")
            sb.Append("p.underline {")
            sb.Append("cellpadding:0;")
            sb.Append("border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append("border-bottom-width:2px;")
            sb.Append(vbCrLf)
            sb.Append("border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("border-left-width:0px;} ")

            'This class will cause a page break when printing.
            sb.Append(vbCrLf)
            sb.Append("p.break { page-break-after: always; }")
            sb.Append(vbCrLf)

            sb.Append("</style>")
            sb.Append(vbCrLf)

            'End CSS
            sb.Append("<table width = ""100%"" border = ""0"">")
            sb.Append(vbCrLf)
            sb.Append("<tr><td>")

            'Start the Budget Table

            sb.Append("<table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
            ' 2 * 12 + 4 = 28 columns: the account column, twelve pairs of amount plus spacer, and
            ' Yr To Date, Over/Under and Tot Budget. The filler rows hard-code colspan="24", which
            ' equals 2 * 12 and so only lines up with twelve periods.
            Dim totColumnCount As Integer = 2 * mARDateRanges.Count + 4
            ' 18% for the account column plus the 72% split among the periods, so columns fill
            ' about 90% of the width.
            Dim cwid1 As String = """18%"""

            ' 72 / 12 = 6, so each period column is "6%".
            Dim colWid As Double = Math.Round(72 / mARDateRanges.Count, 2)
            Dim standardColWid As String = """" & colWid.ToString & "%"""
            ''************* NOTE ***************
            'At the end of each object section we should add the NetIncome line which has been left off this report at the request of the client..
            ''**************************************

            AddTheadSection(sb, totColumnCount)

            ' Only the expense holder is rendered in this first table; a False result stops the
            ' report with erMsg already set by AddPrimaryObjSection.
            If Not AddPrimaryObjSection(mExpense, sb, cwid1, standardColWid, totColumnCount, Nothing, Nothing, bContainsPeriod, bContainsAccount, bContainsYTD, erMsg) Then
                Return False
            End If


            sb.Append("</table>")
            sb.Append(vbCrLf)
            sb.Append("</td></tr>")
            sb.Append("</table>")
            sb.Append(vbCrLf)


            ' p.break forces the summary table onto a new printed page.
            sb.Append("<p class=""break"">&nbsp;</p>")
            'Start the Actual Table

            sb.Append("<table width = ""100%"" border = ""0"">")
            sb.Append(vbCrLf)
            sb.Append("<tr><td>")
            sb.Append("<table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
            AddTheadSection(sb, totColumnCount)

            'Now we start to put the data into the body of the Report.
            Dim overUnderBudgetTotal As Decimal = 0
            Dim overUnderExpenseTotal As Decimal = 0
            Dim yearToDateTotal As Decimal = 0
            Dim grBudgetTotal As Decimal = 0
            Dim grTotBudget As Decimal = 0
            ' True while writing the inflow section, where actuals are negated for display. It is
            ' switched to False for the expense section.
            Dim bInflowIsNegative As Boolean = True


            Dim sobjStart As SummaryObject
            ' Year-to-date actual inflow sums only periods ending by mPostingEnd, with the sign
            ' flipped. For example, InflowActual of -1000 and -1200 in the two included months
            ' gives 2200.
            For Each dRng As DateRangeObject In mARDateRanges
                sobjStart = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                If dRng.PostingEnd <= mPostingEnd Then
                    yearToDateTotal = yearToDateTotal + (sobjStart.InflowActual * -1)
                End If


            Next
            ' An empty sizing row that fixes the column widths for the summary table.
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td align=""left"" width=")
            sb.Append(cwid1)
            sb.Append("></td>")
            sb.Append(vbCrLf)
            'Display the column heading for the Report.

            For Each dRng As DateRangeObject In mARDateRanges

                sb.Append("<th align=""right"" width=")
                sb.Append(standardColWid)
                sb.Append("></th>")
                sb.Append(vbCrLf)
                sb.Append("<th align=""right"" width=""2px""></th>")
                sb.Append(vbCrLf)
            Next

            sb.Append("<th width=")
            sb.Append(standardColWid)
            sb.Append("></th>")
            sb.Append(vbCrLf)
            sb.Append("<th width = ""2""></th>")
            sb.Append(vbCrLf)
            sb.Append("<th align=""right"" width=")
            sb.Append(standardColWid)
            sb.Append("></th>")
            sb.Append(vbCrLf)

            sb.Append("</tr>")
            sb.Append(vbCrLf)

            'Write in the Inflow Row for the Budget and the Actual
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"" width=")
            sb.Append(cwid1)
            sb.Append(">Inflow</td>")
            sb.Append(vbCrLf)
            ' Budget inflow line. grTotBudget sums all twelve months for Tot Budget, while
            ' grBudgetTotal sums only months ending by mPostingEnd for Yr To Date.
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumObject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))
                sb.Append("<td align=""right"" width=""")
                sb.Append(standardColWid.ToString)
                sb.Append(""">")

                sb.Append(FormatCurrency(sumObject.InflowBudget, 2))


                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td width=""2px"">&nbsp;</td>")
                sb.Append(vbCrLf)
                grTotBudget = grTotBudget + sumObject.InflowBudget
                If dRng.PostingEnd <= mPostingEnd Then
                    grBudgetTotal = grBudgetTotal + sumObject.InflowBudget
                End If


            Next
            Dim gainLossBudget As Decimal = 0
            Dim gainLossBudgetPer As Decimal = 0

            ' With the inflow flag set, this equals actual minus budget. For example, a budget of
            ' 2000 with actual 2200 gives (2000 - 2200) * -1 = 200, and the percentage is 200 /
            ' 2000 = 0.10, shown as 10.00%.
            gainLossBudget = (grBudgetTotal - yearToDateTotal) * (IIf(bInflowIsNegative = True, -1, 1))

            ' A budget total of zero or below leaves the percentage at 0, which also avoids
            ' dividing by zero.
            If (grBudgetTotal > 0) Then
                gainLossBudgetPer = gainLossBudget / grBudgetTotal
            End If

            ' Keeps the inflow over/under figure (200 in the example) for the More/Less total.
            overUnderBudgetTotal = IIf(bInflowIsNegative = True, gainLossBudget, gainLossBudget * -1)

            sb.Append("<td class=""lrBorders"">")
            sb.Append(FormatCurrency(grBudgetTotal, 2))
            sb.Append("</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""lrBorders"">")
            sb.Append(FormatCurrency(IIf(bInflowIsNegative = True, gainLossBudget, gainLossBudget * -1), 2))
            sb.Append("</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""endlrBorders"">")
            sb.Append(FormatCurrency(grTotBudget, 2))


            sb.Append("</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            '*
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">&nbsp;</td>")
            sb.Append(vbCrLf)
            'Display the Inflow Amount for each date range.
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumObject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                sb.Append("<td align=""right"" width=""")

                sb.Append(standardColWid.ToString)

                sb.Append(""">")

                ' Actual inflow is shown with its sign flipped, matching yearToDateTotal.
                sb.Append(FormatCurrency(sumObject.InflowActual * -1, 2))

                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)

            Next

            sb.Append("<td class=""lrBorders"">")
            sb.Append(FormatCurrency(yearToDateTotal, 2))
            sb.Append("</td>")

            sb.Append("<td class=""lrBorders"">")
            ' The percentage sits on the actual row, under the amount shown on the budget row.
            sb.Append(FormatPercent(IIf(bInflowIsNegative = True, gainLossBudgetPer, gainLossBudgetPer * -1), 2))
            sb.Append("</td>")
            sb.Append("<td class=""endlrBorders"">&nbsp;</td>")
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append("<tr><td class=""account"" width=")
            sb.Append(cwid1)
            sb.Append(">&nbsp;</td><td colspan=""24"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""endlrBorders"">&nbsp;</td></tr>")


            ''Now the Expense Area.
            grBudgetTotal = 0
            grTotBudget = 0
            yearToDateTotal = 0
            bInflowIsNegative = False

            ' Year-to-date actual expense sums ExpenseActual over periods ending by mPostingEnd.
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumObject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))
                If dRng.PostingEnd <= mPostingEnd Then
                    yearToDateTotal = yearToDateTotal + (sumObject.ExpenseActual)
                End If
            Next

            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">Expense</td>")
            sb.Append(vbCrLf)
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumObject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))
                sb.Append("<td align=""right"">")

                sb.Append(FormatCurrency(sumObject.ExpenseBudget, 2))


                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)
                grTotBudget = grTotBudget + sumObject.ExpenseBudget
                If dRng.PostingEnd <= mPostingEnd Then
                    grBudgetTotal = grBudgetTotal + sumObject.ExpenseBudget

                End If
            Next

            gainLossBudget = 0
            gainLossBudgetPer = 0

            ' With the flag False, this is budget minus actual. For example, a budget of 3000 with
            ' actual 2700 gives 300 and a percentage of 300 / 3000 = 10.00%.
            gainLossBudget = grBudgetTotal - IIf(bInflowIsNegative = True, yearToDateTotal * -1, yearToDateTotal)
            If (grBudgetTotal > 0) Then
                gainLossBudgetPer = gainLossBudget / grBudgetTotal
            End If


            ' With the flag False, the stored figure is the negation (-300 in the example), while
            ' the cell below shows +300.
            overUnderExpenseTotal = IIf(bInflowIsNegative = True, gainLossBudget, gainLossBudget * -1)

            sb.Append("<td class=""lrBorders"">")
            sb.Append(FormatCurrency(grBudgetTotal, 2))
            sb.Append("</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""lrBorders"">")
            sb.Append(FormatCurrency(IIf(bInflowIsNegative = True, gainLossBudget * -1, gainLossBudget), 2))
            sb.Append("</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""endlrBorders"">")
            sb.Append(FormatCurrency(grTotBudget, 2))

            sb.Append("</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            '*
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">&nbsp;</td>")
            sb.Append(vbCrLf)
            'Display the Expense Amount for each date range.
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumObject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                sb.Append("<td align=""right"">")

                sb.Append(FormatCurrency(sumObject.ExpenseActual, 2))

                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)

            Next

            sb.Append("<td class=""lrBorders"">")
            sb.Append(FormatCurrency(yearToDateTotal, 2))
            sb.Append("</td>")

            sb.Append("<td class=""lrBorders"">")
            sb.Append(FormatPercent(IIf(bInflowIsNegative = True, gainLossBudgetPer * -1, gainLossBudgetPer), 2))
            sb.Append("</td>")
            sb.Append("<td class=""endlrBorders"">&nbsp;</td>")
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append("<tr><td class=""account"">&nbsp;</td><td colspan=""24"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""endlrBorders"">&nbsp;</td></tr>")

            'Add the Net total Line
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">Net</td>")
            sb.Append(vbCrLf)
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumobject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                sb.Append("<td align=""right"">")

                ' NetBudget and NetActual come from SummaryObject; this code only prints them per
                ' period.
                sb.Append(FormatCurrency(sumobject.NetBudget, 2))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)

            Next
            ' The Net rows leave the three right-hand columns blank.
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""endlrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)

            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">&nbsp;</td>")
            sb.Append(vbCrLf)
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumobject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                sb.Append("<td align=""right"">")

                sb.Append(FormatCurrency(sumobject.NetActual, 2))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)

            Next
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""endlrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append("<tr><td class=""account"">&nbsp;</td><td colspan=""24"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""endlrBorders"">&nbsp;</td></tr>")

            'Get the Gain/Loss line worked out
            Dim totBudgetNet As Decimal = 0
            Dim totActualNet As Decimal = 0
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">Gain/Loss</td>")
            sb.Append(vbCrLf)
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumobject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                totBudgetNet = totBudgetNet + sumobject.NetBudget
                ' The running total is written back onto each SummaryObject, so any of its members
                ' that read GainLossBudget see the accumulated value only after this loop.
                sumobject.GainLossBudget = totBudgetNet
                sb.Append("<td align=""right"">")
                sb.Append(FormatCurrency(sumobject.GainLossBudget, 2))

                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)

            Next
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""endlrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">&nbsp;</td>")
            sb.Append(vbCrLf)
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumobject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                totActualNet = totActualNet + sumobject.NetActual
                ' Same running sum for the actuals, written back as GainLossActual.
                sumobject.GainLossActual = totActualNet
                sb.Append("<td align=""right"">")

                sb.Append(FormatCurrency(sumobject.GainLossActual, 2))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)

            Next
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""endlrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            ' The words placed in the Yr To Date column on this and the following rows
            ' ("Position", "Different", "Than", "Expected", "by") read down the column as one
            ' caption. The More/Less row carries the amount.
            sb.Append("<tr><td class=""account"">&nbsp;</td><td colspan=""24"">&nbsp;</td><td class=""lrBorders"">Position</td><td class=""lrBorders"">&nbsp;</td><td class=""endlrBorders"">&nbsp;</td></tr>")
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">Cash</td>")
            sb.Append(vbCrLf)
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumobject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                sb.Append("<td align=""right"">")

                ' Budget cash balance per period, read from the SummaryObject, which was given the
                ' starting balances in ParseOutData.
                sb.Append(FormatCurrency(sumobject.CashBalanceBudget, 2))

                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)

            Next
            sb.Append("<td class=""lrBorders"">Different</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""endlrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">Balance</td>")
            sb.Append(vbCrLf)
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumobject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                sb.Append("<td align=""right"">")

                sb.Append(FormatCurrency(sumobject.CashBalanceActual, 2))

                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)

            Next
            sb.Append("<td class=""lrBorders"">Than</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""lrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""endlrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)

            sb.Append("</tr>")
            sb.Append("<tr><td class=""account"">&nbsp;</td><td colspan=""24"">&nbsp;</td><td class=""lrBorders"">Expected</td><td class=""lrBorders"">&nbsp;</td><td class=""endlrBorders"">&nbsp;</td></tr>")
            sb.Append("<tr>")
            sb.Append(vbCrLf)
            sb.Append("<td class=""account"">More/Less</td>")
            sb.Append(vbCrLf)
            For Each dRng As DateRangeObject In mARDateRanges
                Dim sumobject As SummaryObject = mARSummaryObjects(mARDateRanges.IndexOf(dRng))

                sb.Append("<td align=""right"">")

                ' MoreLess is read from each SummaryObject and printed without further arithmetic
                ' here.
                sb.Append(FormatCurrency(sumobject.MoreLess, 2))
                sb.Append("</td>")
                sb.Append(vbCrLf)
                sb.Append("<td>&nbsp;</td>")
                sb.Append(vbCrLf)

            Next
            sb.Append("<td class=""lrBorders"">by</td>")
            sb.Append(vbCrLf)

            sb.Append("<td class=""lrBorders"">")

            ' Equals the inflow over/under minus the stored expense over/under. With the earlier
            ' examples (inflow 200, stored expense -300): 300 - (-200) = 500.
            sb.Append(FormatCurrency((overUnderExpenseTotal * -1) - (overUnderBudgetTotal * -1), 2))

            sb.Append("</td>")
            sb.Append(vbCrLf)

            sb.Append("<td class=""endlrBorders"">&nbsp;</td>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append(vbCrLf)
            sb.Append("</tr>")
            sb.Append("<tr><td class=""account"">&nbsp;</td><td colspan=""24"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""endlrBorders"">&nbsp;</td></tr>")
            sb.Append("</table>")
            sb.Append(vbCrLf)
            sb.Append("</td></tr></table>")
            sb.Append(vbCrLf)
            sb.Append("</body></html>")

            ' Assigned only when every step succeeded; the page is held in mHTML.
            mHTML = sb.ToString

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Writes the repeating thead (three caption rows, a spacer and the column titles) and a tfoot
    ''' bottom-rule row. Both are called once per table, so each table, and each printed page
    ''' through the print CSS, gets the same header.
    ''' </summary>
    Private Sub AddTheadSection(ByRef HTML As StringBuilder, ByVal totColumnCount As Integer)

        HTML.Append("<thead>")
        HTML.Append("<tr>")
        HTML.Append("<td colspan = 3>&nbsp;</td>")
        HTML.Append("<td class=""header""  colspan=""")
        ' 28 - 7 = 21 columns for the centered caption, flanked by 3 on the left and 4 on the
        ' right: 3 + 21 + 4 = 28.
        HTML.Append((totColumnCount - 7).ToString)
        HTML.Append("""" & ">")
        HTML.Append(mClientName & "</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=""4"" align=""right"">&nbsp;</td>")
        HTML.Append("</tr>")
        HTML.Append("<tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan = 3>Top line is budget</td>")

        HTML.Append("<td class=""header""  colspan=""")
        HTML.Append((totColumnCount - 7).ToString)
        HTML.Append("""" & ">")
        HTML.Append(mReportName & "</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=""4"" align=""right"">Cash Balance Est ")
        ' One minute before the fiscal-year start falls on the previous day, so the starting
        ' balance is dated the day before the first period. A fiscal year starting on the 1st of
        ' month 7 shows the last day of month 6.
        HTML.Append(mPostingStart.AddMinutes(-1).ToShortDateString)
        HTML.Append("  " & FormatCurrency(mBudgetStartingBalance, 2))
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=""3"">Bottom line is actual</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""header"" colspan=""" & (totColumnCount - 7).ToString & """>")
        ' The range printed here runs from the fiscal-year start, not the caller's start date, to
        ' the requested end.
        HTML.Append(mPostingStart.ToShortDateString)
        HTML.Append(" - ")

        HTML.Append(mPostingEnd.ToShortDateString & "</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=""4"" align=""right"">Cash Balance Act ")
        HTML.Append(mPostingStart.AddMinutes(-1).ToShortDateString)
        HTML.Append("  ")


        HTML.Append(FormatCurrency(mActualStartingBalance, 2))
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")
        HTML.Append(vbCrLf)

        HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """>&nbsp;</td></tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<tr class=""outerborder"">")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""accountheader"">Account</td>")
        HTML.Append(vbCrLf)
        ' Each month title is followed by an empty spacer cell, matching the amount/spacer pairs
        ' in the body rows.
        For Each dr As DateRangeObject In mARDateRanges
            HTML.Append("<td class=""monthheader"">")
            HTML.Append(dr.DateRangeString)
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""monthheader"">&nbsp;</td>")
            HTML.Append(vbCrLf)
        Next

        HTML.Append("<td class=""altheader"">Yr To Date</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""altheader"">Over/Under</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""endheader"">Tot Budget</td>")
        HTML.Append(vbCrLf)

        HTML.Append("</tr>")
        HTML.Append(vbCrLf)
        HTML.Append("</thead>")
        HTML.Append(vbCrLf)
        ' The tfoot row closes the bordered box at the bottom of the table and of each printed
        ' page.
        HTML.Append("<tfoot>")
        HTML.Append("</tr>")
        HTML.Append("<tr><td class=""accountb"">&nbsp;</td><td class=""bbBorders"" colspan=""24"">&nbsp;</td><td class=""lrbBorders"">&nbsp;</td><td class=""lrbBorders"">&nbsp;</td><td class=""endlrbBorders"">&nbsp;</td></tr>")
        HTML.Append("</tfoot>")

    End Sub


    ''' <summary>
    ''' Writes one row block per account type, for every category of the holder: a budget row of
    ''' twelve months, then an actual row, then a blank spacer row. The right-hand columns give
    ''' year-to-date budget, over/under, and the full-year budget (or the actual total with a
    ''' percentage on the second row). A failure sets erMsg and returns False; only the erMsg
    ''' parameter is ever assigned.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As ObjectPrimaryType, ByRef HTML As StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean
        Try

            ' With only the single "Period" cost center this is False, so no per-cost-center
            ' columns or "Total" captions are written.
            Dim bMultipleCostCenters As Boolean = PrimObj.CostCenters.Count > 1
            ' True only when the holder's name contains "income", ignoring case. For "Expense" it
            ' stays False, so amounts keep their sign.
            Dim bNegative As Boolean = False
            If PrimObj.Name.Trim.ToLower.Contains("income") Then
                bNegative = True
            End If

            'Write out the period headings
            HTML.Append("<tr>")
            HTML.Append("<td align=""left"" width=")
            HTML.Append(col1Width)
            HTML.Append("></td>")

            If bMultipleCostCenters Then
                For Each cc As CustomReportObject In PrimObj.CostCenters
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append(">")
                    HTML.Append(cc.CostCenterName)
                    HTML.Append("</th>")
                Next
            End If

            For Each dRng As DateRangeObject In mARDateRanges
                HTML.Append("<th align=""right"" width=")
                HTML.Append(standardColWid)
                HTML.Append("></th>")
                HTML.Append("<th align=""right"" width=""2px""></th>")
            Next

            HTML.Append("<th width=")
            HTML.Append(standardColWid)
            HTML.Append(">")
            HTML.Append(IIf(bMultipleCostCenters, "Total", ""))
            HTML.Append("</th>")

            HTML.Append("<th width = ""2""></th>")
            If bMultipleCostCenters Then
                For Each cc As CustomReportObject In PrimObj.CostCenters
                    HTML.Append("<th align=""right"" width=")
                    HTML.Append(standardColWid)
                    HTML.Append(">")
                    HTML.Append(cc.CostCenterName)
                    HTML.Append("</th>")
                Next
            End If
            HTML.Append("<th align=""right"" width=")
            HTML.Append(standardColWid)
            HTML.Append(">")
            HTML.Append(IIf(bMultipleCostCenters, "Total", ""))
            HTML.Append("</th>")

            HTML.Append("</tr>")


            'Print all of the categories
            Dim t As Decimal = 0.0
            ' A bold category caption row precedes that category's accounts, which are sorted
            ' first.
            For Each oc As ObjectCategory In PrimObj.Categories

                t = 0

                HTML.Append("<tr><td class=""lrCategory"" colspan=""1""><b>")
                HTML.Append(oc.CategoryName)
                HTML.Append("</b></td>")
                HTML.Append("<td class=""lrCategory"" colspan=""24""></b></td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")
                oc.AccountTypes.Sort()

                For Each eacct As ObjectAccountType In oc.AccountTypes
                    'Now Display each of the accounts and the amounts for the balances.  
                    'Write out the values for the account.
                    HTML.Append("<tr>")
                    HTML.Append("<td class=""account"">")
                    HTML.Append(eacct.AccountNumber1)
                    HTML.Append("</td>")

                    ' These totals are declared outside the cost-center loop, so with several cost
                    ' centers they would keep adding across them.
                    Dim budgettotal As Decimal = 0
                    Dim actualTotal As Decimal = 0
                    Dim overUnderBudget As Decimal = 0
                    Dim overUnderBudgetPct As Decimal = 0
                    Dim totBudgetTot As Decimal = 0

                    For Each c As CustomReportObject In PrimObj.CostCenters

                        'Now the rows for each of the months in the date range.

                        For Each dr As DateRangeObject In mARDateRanges

                            ' Only the first ObjectAccount whose AccountID matches is read for
                            ' each period. A missing account or missing period entry prints 0.
                            t = 0

                            For Each acct As ObjectAccount In c.ChildAccounts
                                If acct.AccountID = eacct.AccountID Then
                                    Dim po As ObjectPeriodAmounts
                                    po = acct.GetPeriodAmount(mARDateRanges.IndexOf(dr))
                                    If IsNothing(po) Then

                                        Exit For
                                    End If


                                    t = t + po.BudgetTotal
                                    ' Year-to-date budget and actual include only periods ending
                                    ' by mPostingEnd; totBudgetTot takes all twelve.
                                    If dr.PostingEnd <= mPostingEnd Then
                                        budgettotal += po.BudgetTotal
                                        actualTotal += po.Total

                                    End If
                                    totBudgetTot += po.BudgetTotal
                                    Exit For
                                End If
                            Next
                            HTML.Append("<td align=""right"">")

                            HTML.Append(FormatCurrency(t, 2))

                            HTML.Append("</td>")
                            HTML.Append("<td>&nbsp</td>")

                        Next

                        'The Over/Under section of the table.
                        overUnderBudget = budgettotal - IIf(bNegative = True, actualTotal * -1, actualTotal)


                        ' A budget of zero or below gives 0% instead of dividing.
                        If budgettotal > 0 Then overUnderBudgetPct = (overUnderBudget / budgettotal) Else overUnderBudgetPct = 0


                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append(FormatCurrency(budgettotal, 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append(FormatCurrency(IIf(bNegative = True, overUnderBudget, overUnderBudget * -1), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""endlrBorders"">")
                        HTML.Append(FormatCurrency(totBudgetTot, 2))

                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                        '* now Insert one more line.
                        HTML.Append("<tr>")
                        ' Names longer than 28 characters are cut to 28 so the account column
                        ' keeps its width.
                        Dim acctname As String = eacct.AccountName1
                        If acctname.Length > 28 Then
                            acctname = acctname.Substring(0, 28)
                        End If

                        HTML.Append("<td class=""account"">")
                        HTML.Append(acctname)
                        HTML.Append("</td>")

                        For Each dr As DateRangeObject In mARDateRanges
                            t = 0
                            For Each acct As ObjectAccount In c.ChildAccounts
                                If acct.AccountID = eacct.AccountID Then
                                    Dim po As ObjectPeriodAmounts
                                    po = acct.GetPeriodAmount(mARDateRanges.IndexOf(dr))
                                    If IsNothing(po) Then

                                        Exit For
                                    End If

                                    t = t + po.Total
                                    Exit For
                                End If
                            Next
                            HTML.Append("</td>")
                            HTML.Append("<td align=""right"">")

                            ' Actuals are sign-flipped only when the holder is an income type.
                            HTML.Append(FormatCurrency(IIf(bNegative = True, t * -1, t), 2))

                            HTML.Append("</td>")
                            HTML.Append("<td>&nbsp</td>")

                        Next

                        'The Over/Under section of the table.
                        HTML.Append("<td class=""lrBorders"">")
                        ' Under Yr To Date the actual row shows the year-to-date actual, with the
                        ' same sign rule as the monthly cells.
                        HTML.Append(FormatCurrency(IIf(bNegative = True, actualTotal * -1, actualTotal), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append(FormatPercent(IIf(bNegative = True, overUnderBudgetPct, overUnderBudgetPct * -1), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                        HTML.Append("</tr>")
                        'To add another line to the account

                        HTML.Append("<tr><td class=""account"">&nbsp;</td><td colspan=""24"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""lrBorders"">&nbsp;</td><td class=""endlrBorders"">&nbsp;</td></tr>")

                    Next

                Next

            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Landscape = True
        Landscape = True
        Return True

    End Function

    ''' <summary>
    ''' Appends a net row to an HTML string: per period, the negated sum of the income and expense
    ''' cost-center totals. For example, income -1000 and expense 700 give 300. The expense holder
    ''' must have at least as many cost centers as the income holder, since both are read at the
    ''' same index.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As String, ByVal PrimObjIncome As ObjectPrimaryType, ByVal PrimObjExpense As ObjectPrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)

        Dim grandtotal As Decimal = 0
        Dim bMultipleCostCenters As Boolean = PrimObjIncome.CostCenters.Count > 1

        Dim CCIncome As CustomReportObject
        Dim CCExpense As CustomReportObject

        HTML = HTML & "<tr>"
        HTML = HTML & "<td>" & NetLabel & "</td>"
        For ctr As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            CCIncome = PrimObjIncome.CostCenters(ctr)
            CCExpense = PrimObjExpense.CostCenters(ctr)

            For Each dRng As DateRangeObject In mARDateRanges
                ' grandtotal is reset for each period, so each period cell shows just that
                ' period's net.
                grandtotal = 0
                '-1 is to flip the sign of the values
                Dim net As Decimal = -1 * (CCIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(dRng)) + CCExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(dRng)))
                grandtotal = grandtotal + net
                HTML = HTML & "<td class=""total"" align=""right"">" & FormatCurrency(grandtotal, 2) & "</td>"
                HTML = HTML & "<td>&nbsp;</td>"
            Next
        Next

        ' The year-to-date total sums the nets of every cost center. A separate cell per cost
        ' center appears only when there are several.
        grandtotal = 0
        For ctr As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            CCIncome = PrimObjIncome.CostCenters(ctr)
            CCExpense = PrimObjExpense.CostCenters(ctr)

            '-1 is to flip the sign of the values
            Dim net As Decimal = -1 * (CCIncome.YTDCostCenterTotal + CCExpense.YTDCostCenterTotal)
            grandtotal = grandtotal + net
            If bMultipleCostCenters Then
                HTML = HTML & "<td class=""total"" align=""right"">"
            End If

            If bMultipleCostCenters Then HTML = HTML & FormatCurrency(net, 2)
            If bMultipleCostCenters Then HTML = HTML & "</td>"

        Next
        HTML = HTML & "<td class=""total"" align=""right"">" & FormatCurrency(grandtotal, 2) & "</td>"

        HTML = HTML & "</tr>"

    End Sub

    ''' <summary>
    ''' Same as AddNetIncomeLine, but includes reserve income and reserve expense, and takes its
    ''' label from mNetIncomeLabel. For example, -1000 + 700 - 200 + 150 = -350, printed as 350. All
    ''' four holders are read at the same cost-center index as the income holder.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As String, ByVal PrimObjIncome As ObjectPrimaryType, ByVal PrimObjExpense As ObjectPrimaryType, ByVal PrimObjResIncome As ObjectPrimaryType, ByVal PrimObjResExpense As ObjectPrimaryType, ByRef dt As DataTable)
        'This sub adds the last line to the a report that contains the net income figures.
        Dim grandtotal As Decimal = 0
        Dim bMultipleCostCenters As Boolean = PrimObjIncome.CostCenters.Count > 1

        Dim CCIncome As CustomReportObject
        Dim CCExpense As CustomReportObject
        Dim CCResIncome As CustomReportObject
        Dim CCResExpense As CustomReportObject

        'First , put in the label for the Net Income Line.
        HTML = HTML & "<tr>"
        HTML = HTML & "<td>" & mNetIncomeLabel & "</td>"
        For ctr As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            CCIncome = PrimObjIncome.CostCenters(ctr)
            CCExpense = PrimObjExpense.CostCenters(ctr)
            CCResIncome = PrimObjResIncome.CostCenters(ctr)
            CCResExpense = PrimObjResExpense.CostCenters(ctr)

            For Each dRng As DateRangeObject In mARDateRanges
                ' Reset for each period, so the total cell after each period equals that period's
                ' net; with several cost centers, a per-center cell comes first.
                grandtotal = 0
                'The Net Income is -1 * all of the Inflow and Expense balances.
                Dim net As Decimal = -1 * (CCIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(dRng)) + CCExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(dRng)) + CCResIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(dRng)) + CCResExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(dRng)))
                grandtotal = grandtotal + net
                If bMultipleCostCenters Then
                    HTML = HTML & "<td class=""total"" align=""right"">"
                End If

                If bMultipleCostCenters Then HTML = HTML & FormatCurrency(net, 2)
                If bMultipleCostCenters Then HTML = HTML & "</td>"
                'Now put in the total column.
                HTML = HTML & "<td class=""total"" align=""right"">" & FormatCurrency(grandtotal, 2) & "</td>"
                HTML = HTML & "<td>&nbsp;</td>"

            Next

        Next

        ' The year-to-date grand total adds the net of every cost center before the final cell is
        ' written.
        grandtotal = 0
        'YTD
        For ctr As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            CCIncome = PrimObjIncome.CostCenters(ctr)
            CCExpense = PrimObjExpense.CostCenters(ctr)
            CCResIncome = PrimObjResIncome.CostCenters(ctr)
            CCResExpense = PrimObjResExpense.CostCenters(ctr)

            '-1 is to flip the sign of the values
            Dim net As Decimal = -1 * (CCIncome.YTDCostCenterTotal + CCExpense.YTDCostCenterTotal + CCResIncome.YTDCostCenterTotal + CCResExpense.YTDCostCenterTotal)
            grandtotal = grandtotal + net
            If bMultipleCostCenters Then
                HTML = HTML & "<td class=""total"" align=""right"">"
            End If

            If bMultipleCostCenters Then HTML = HTML & FormatCurrency(net, 2)
            If bMultipleCostCenters Then HTML = HTML & "</td>"

        Next
        'Grand total column for all cost centers
        HTML = HTML & "<td class=""total"" align=""right"">" & FormatCurrency(grandtotal, 2) & "</td>"

        HTML = HTML & "</tr>"

    End Sub

End Class

End Namespace
