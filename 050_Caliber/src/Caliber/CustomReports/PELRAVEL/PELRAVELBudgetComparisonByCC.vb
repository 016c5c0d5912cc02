' Builds a printable HTML budget-versus-actual report with one section per cost center, covering
' twelve monthly periods that start at the fiscal-year start month. The constructor keeps the
' caller's DataSet, which must hold the tables InputCostCenters, NVP and ytdBalances plus
' per-period tables Balances0..Balances11 and Budgeted0..Budgeted11. RunReport builds the date
' ranges and then calls ParseOutData, which folds period rows into summary objects and an account
' tree. It then calls RunHTMLReport, which renders each cost center through GenerateHTML,
' AddTheadSection and AddPrimaryObjSection into mHTML. ParseOutData writes Used markers and
' rolled-up balances back into the shared DataSet, so parsing must finish before rendering starts.
Imports System.Text
Imports CommonClasses
Imports System.Data
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports CommonObjects
Imports SharedObjects

Namespace Caliber.CustomReports.PELRAVEL
Public Class PELRAVELBudgetComparisonByCC
    Inherits ReportBase

    ''' <summary>
    ''' Caller's DataSet, held by reference. ParseOutData adds Used columns and rewrites parent
    ''' Balance and TransactionCount values in its rows, so the caller sees those changes after the
    ''' report runs.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Fiscal-year start month, expected in 1..12. RunReport uses it as the month of the first
    ''' period and to choose that period's year, so a value outside 1..12 makes the New Date call
    ''' there throw.
    ''' </summary>
    Private mFYMonth As Integer = 1
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    ''' <summary>
    ''' Set to midnight of the requested start date, but RunReport replaces it with the first day of
    ''' the fiscal year. The header prints that replaced value and the day before it.
    ''' </summary>
    Private mPostingStart As Date
    ''' <summary>
    ''' Set to 23:59:59 of the requested end date. The rendering code uses `PostingEnd &lt;=
    ''' mPostingEnd` to decide which periods count toward year-to-date, and this makes a period
    ''' ending on the end date itself count.
    ''' </summary>
    Private mPostingEnd As Date
    Private mbShowAccountNumber As Boolean = False
    Private mNetIncomeLabel As String = ""

    ''' <summary>
    ''' Built by RunReport with one entry per input cost center. Each entry holds twelve date
    ''' ranges, and after ParseOutData it also holds twelve matching summary objects and the Expense
    ''' and Reserve Expense account trees.
    ''' </summary>
    Private mCostCenterObjects As List(Of PELRAVELCostCenterObject)
    ''' <summary>
    ''' One entry per row of InputCostCenters, in table order and with duplicates kept. Each entry
    ''' later produces its own report section.
    ''' </summary>
    Private mCostCenters As List(Of ComboObj)

#Region "Overrides"

    ''' <summary>
    ''' Captures the report options and the input DataSet. It does not query anything; all balances
    ''' and budgets must already be present in dsInput when RunReport is called.
    ''' </summary>
    Public Sub New(_cp As ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dStartDate As Date, dEndDate As Date, bShowAccountNumber As Boolean, bZeroBalances As Boolean, sNetIncomeLabel As String, RetainedEarningsGLAccount As Integer, FYSTartMonth As Integer, dsInput As DataSet)
        MyBase.New(_cp, ReportTypes.BudgetComparisonByCostCenters)
        mClientID = iClientID
        mClientName = sClientName

        ReportTitle = "Budget Comparison Report By Cost Centers"
        MyBase.ReportTitle = ReportTitle
        ' The start is normalised to midnight and the end to one second before the next midnight,
        ' so the end date's whole day is inside the reporting range.
        mPostingStart = New Date(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        mPostingEnd = New Date(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mDSBalances = dsInput
        mFYMonth = FYSTartMonth
        mCostCenters = New List(Of ComboObj)
        ' Reads the cost-center list from the InputCostCenters table. The table must exist:
        ' looking up a missing table name returns Nothing, and reading its Rows then throws from
        ' the constructor.
        For Each cc As DataRow In dsInput.Tables("InputCostCenters").Rows
            Dim CC1 As ComboObj = New ComboObj(iNull(cc("CostCenterID"), , True), sNull(cc("CostCenterName"), , True))
            mCostCenters.Add(CC1)
        Next
        MyBase.Landscape = True
        MyBase.Landscape = True
    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "Budget Comparison"
        End Get
    End Property

    ''' <summary>
    ''' Order matters here. Date ranges must exist before ParseOutData indexes its per-period tables
    ''' by range position, and ParseOutData must fill the summary objects before RunHTMLReport reads
    ''' them. Any failure returns False with the reason in erMsg.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        'get all unique cost centers
        Dim CCarr As New List(Of Integer)
        For Each ccObj As ComboObj In mCostCenters
            If Not (CCarr.Contains(ccObj.ID)) Then
                CCarr.Add(ccObj.ID)
            End If
        Next
        mCostCenterObjects = New List(Of PELRAVELCostCenterObject)
        ' Each input cost center gets its own object, its own twelve ranges and later its own
        ' report section, even if the same ID appears twice. The fiscal start is recomputed on
        ' every pass, but it gives the same result each time.
        For Each ccObj As ComboObj In mCostCenters

            Dim endYear As Integer = mPostingEnd.Year
            Dim endmonth As Integer = mPostingEnd.Month

            ' The fiscal year containing the end date starts in the previous calendar year
            ' whenever the fiscal month is later than the end month. For example, an end date in
            ' March of year Y with fiscal month 7 starts the periods in July of Y-1. Fiscal month
            ' 1 with the same end date starts them in January of Y, and an equal month keeps year
            ' Y.
            If mFYMonth > mPostingEnd.Month Then
                endYear = mPostingEnd.Year - 1
            End If

            Dim newFYENDDate As New Date(endYear, mFYMonth, 1, 0, 0, 0)
            newFYENDDate.AddMinutes(-1)

            ' mPostingStart now holds midnight on the first day of the fiscal year.
            ' AddTheadSection prints this value as the start of the report range and prints the
            ' day before it as the starting cash balance date.
            mPostingStart = newFYENDDate
            Dim startDate As Date = mPostingStart
            Dim iCostCenterObject As New PELRAVELCostCenterObject(ccObj.ID, ccObj.Text)

            Dim x As Integer = 0
            ' Do/Loop While with x running from 0 to 11 runs exactly twelve times, producing
            ' consecutive calendar months. Each range runs from its start to one day before the
            ' next month's start, for example the 1st through the 31st for July. Later code relies
            ' on exactly twelve entries: Select Case q covers 0..11, and the spacer cells use
            ' colspan 24.
            Do
                'This builds the monthly groups
                Dim dr As New DateRangeObject(startDate, startDate.AddMonths(1).AddDays(-1))
                iCostCenterObject.ARDateRanges.Add(dr)
                startDate = startDate.AddMonths(1)
                x += 1
            Loop While x <= 11
            mCostCenterObjects.Add(iCostCenterObject)
        Next

        'Parse out data
        If Not ParseOutData(mbShowAccountNumber, erMsg) Then
            Return False
        End If

        'generate html
        If Not RunHTMLReport(erMsg) Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Runs three passes per cost center. The first collects operating-outflow account IDs. The
    ''' second goes period by period: it reads the NVP starting balances, rolls child balances into
    ''' their parents, adds actual inflow and expense into the period's SummaryObject, attaches
    ''' period actuals and budgets to accounts under the single Period placeholder, and consumes the
    ''' matching ytdBalances rows. The third adds accounts that have year-to-date activity but were
    ''' never consumed. Any exception becomes erMsg and False.
    ''' </summary>
    Private Function ParseOutData(bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
        Try

            'Loop through each item in the array and add summary objects
            For Each ccItem As PELRAVELCostCenterObject In mCostCenterObjects
                ' Reset on every call, so the summary list always has exactly one entry per date
                ' range, added in range order by the second pass.
                ccItem.ARSummaryObjects = New ArrayList

                ' Only these two account trees are filled; income and balance-sheet rows affect
                ' the summary figures but never enter a tree.
                ccItem.Expense = New PELRAVELPrimaryType("Expense")
                ccItem.ReserveExpense = New PELRAVELPrimaryType("Reserve Expense")

                ' Each tree gets one placeholder node with ID 0 named Period. Every later lookup
                ' takes the first node of CostCenters, so all accounts of a tree hang under this
                ' one placeholder regardless of their real cost center.
                Dim curCostCenter1 As New PELRAVELObject
                curCostCenter1.CostCenterID = 0
                curCostCenter1.CostCenterName = "Period"
                ccItem.Expense.CostCenters.Add(curCostCenter1)
                curCostCenter1 = New PELRAVELObject
                curCostCenter1.CostCenterID = 0
                curCostCenter1.CostCenterName = "Period"
                ccItem.ReserveExpense.CostCenters.Add(curCostCenter1)
                ' Int32 marker column. Rows set to 1 are skipped by later `Used IS NULL` filters.
                ' Because the marks stay in the DataSet, a second entry for the same cost center
                ' finds its ytdBalances rows already consumed.
                If Not mDSBalances.Tables("ytdBalances").Columns.Contains("Used") Then
                    mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(System.Int32))
                End If

                Dim arrlist As New ArrayList
                ' Holds distinct AccountIDs of top-level accounts that had a nonzero rolled-up
                ' balance and transaction count in at least one period and that pass
                ' IsOperatingOutflow. The second pass adds an account's balance to ExpenseActual
                ' only when its ID is listed here.
                Dim expArrList As New ArrayList

                'Loop through the account balance datasets and collect the operating outflow accounts
                For Each dr1 As DateRangeObject In ccItem.ARDateRanges
                    ' Period tables are named by the zero-based range position, so the first month
                    ' reads Balances0 and the twelfth reads Balances11. A missing table simply
                    ' contributes nothing for that month.
                    If mDSBalances.Tables.Contains("Balances" & ccItem.ARDateRanges.IndexOf(dr1).ToString) Then
                        Dim drs() As DataRow = mDSBalances.Tables("Balances" & ccItem.ARDateRanges.IndexOf(dr1).ToString).Select("ParentID = 0  OR ParentID IS NULL AND CostCenterID = " & iNull(ccItem.CostCenterID, 1, True))
                        For Each dr As DataRow In drs
                            Dim balance As Decimal = decNull(dr("Balance"))
                            Dim TransactionCount As Integer = iNull(dr("TransactionCount"), , True)
                            ' Children are rows whose ParentID is the parent's AccountID within
                            ' this cost center. Their balances and counts are added to the
                            ' parent's local totals only; the row itself is not changed in this
                            ' pass. For example, a parent with balance 100 and count 2, plus
                            ' children with -40 and -60 and count 1 each, totals 0 with count 4.
                            ' It then fails the nonzero test below.
                            Dim childRows() As DataRow = mDSBalances.Tables("Balances" & ccItem.ARDateRanges.IndexOf(dr1).ToString).Select("CostCenterID = " & iNull(ccItem.CostCenterID, 1, True) & " AND ParentID = " & iNull(dr("AccountID"), 1, True), "CategoryName, AccountNumber")

                            For Each childRow In childRows
                                balance += decNull(childRow("Balance"))
                                TransactionCount += iNull(childRow("TransactionCount"), , True)
                            Next
                            ' Both the rolled-up transaction count and the rolled-up balance must
                            ' be nonzero. Both operands are plain booleans, so the
                            ' non-short-circuit And gives the same result as AndAlso.
                            If TransactionCount <> 0 And balance <> 0 Then
                                ' Only rows whose own CostCenterID equals this cost center are
                                ' listed, whatever else the Select returned.
                                If iNull(dr("CostCenterID"), , True) = ccItem.CostCenterID Then
                                    If PELRAVELSharedFunctions.IsOperatingOutflow(iNull(dr("AccountNumber"), , True)) Then
                                        If Not expArrList.Contains(iNull(dr("AccountID"), , True)) Then
                                            expArrList.Add(iNull(dr("AccountID"), , True))
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                Next

                'Now loop through and add all the balances and budgets
                For Each dr1 As DateRangeObject In ccItem.ARDateRanges
                    ' The summary object is added before checking whether the period's Balances
                    ' table exists. This keeps ARSummaryObjects(i) aligned with ARDateRanges(i),
                    ' which every loop in GenerateHTML depends on.
                    Dim summObj As New SummaryObject
                    ccItem.ARSummaryObjects.Add(summObj)

                    Dim StartingBalanceBudget As Decimal = 0
                    Dim StartingBalanceActual As Decimal = 0
                    'Get the bal forward records
                    Dim nvpArr() As DataRow = mDSBalances.Tables("NVP").Select("CCID = " & iNull(ccItem.CostCenterID, 1, True))
                    For Each dr16 As DataRow In nvpArr
                        If sNull(dr16("Name"), , True) = "ActualStartingBalance" Then
                            StartingBalanceActual = decNull(dr16("Value"))
                        ElseIf sNull(dr16("Name"), , True) = "BudgetStartingBalance" Then
                            StartingBalanceBudget = decNull(dr16("Value"))
                        End If
                    Next
                    summObj.StartingBalanceActual = StartingBalanceActual
                    summObj.StartingBalanceBudget = StartingBalanceBudget

                    If mDSBalances.Tables.Contains("Balances" & ccItem.ARDateRanges.IndexOf(dr1).ToString) Then
                        ' In the Balances tables the marker column is a String holding "X", unlike
                        ' the Int32 column in ytdBalances. Only `Used IS NULL` is ever tested, so
                        ' the value itself does not matter.
                        If Not mDSBalances.Tables("Balances" & ccItem.ARDateRanges.IndexOf(dr1).ToString).Columns.Contains("Used") Then
                            mDSBalances.Tables("Balances" & ccItem.ARDateRanges.IndexOf(dr1).ToString).Columns.Add("Used", GetType(System.String))
                        End If
                        ' Top-level rows for the cost center, sorted by category and account
                        ' number. The sort decides the order in which new accounts are appended to
                        ' the tree.
                        Dim drs() As DataRow = mDSBalances.Tables("Balances" & ccItem.ARDateRanges.IndexOf(dr1).ToString).Select("(ParentID = 0  OR ParentID IS NULL) AND CostCenterID = " & iNull(ccItem.CostCenterID, 1, True), "CategoryName, AccountNumber")
                        For Each dr As DataRow In drs
                            If iNull(dr("CostCenterID"), , True) = ccItem.CostCenterID Then
                                ' Children not yet marked are folded into the parent row in place
                                ' and then marked. The parent's Balance and TransactionCount now
                                ' hold rolled-up totals, and a rerun over the same DataSet does
                                ' not add the same child twice.
                                Dim childrows() As DataRow = mDSBalances.Tables("Balances" & ccItem.ARDateRanges.IndexOf(dr1).ToString).Select("Used IS NULL AND ParentID = " & iNull(dr("AccountID"), 1, True) & " AND CostCenterID = " & iNull(ccItem.CostCenterID, 1, True), "CategoryName, AccountNumber")
                                For Each dr2 As DataRow In childrows
                                    dr("Balance") += decNull(dr2("Balance"))
                                    dr("TransactionCount") += iNull(dr2("TransactionCount"), , True)
                                    dr2("Used") = "X"
                                Next
                                'Calculate the total actual inflows and expenses
                                If PELRAVELSharedFunctions.IsOperatingInFlow(iNull(dr("AccountNumber"), , True)) Then
                                    summObj.InflowActual += decNull(dr("Balance"))
                                End If

                                ' Expense actuals use the list from the first pass, so an account
                                ' counts here even in a month where its own balance is zero,
                                ' provided it qualified in some month.
                                If expArrList.Contains(iNull(dr("AccountID"), , True)) Then
                                    summObj.ExpenseActual += decNull(dr("Balance"))
                                End If
                                Dim dAmount As Decimal = decNull(dr("Balance"))
                                Dim ytdAmount As Decimal = 0
                                Dim totcount As Integer = iNull(dr("TransactionCount"), , True)
                                ' Consumes the ytdBalances rows for this account that are still
                                ' unmarked. Because they are marked at once, the year-to-date
                                ' amount is picked up only in the first period in which the
                                ' account appears. Later periods find nothing and leave ytdAmount
                                ' at 0. With several matching rows, the plain assignment keeps
                                ' only the last row's Balance, though every row's count is added.
                                Dim drYTDs() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & iNull(dr("AccountID"), , True) & " AND CostCenterID = " & iNull(ccItem.CostCenterID, 1, True))
                                For Each drY As DataRow In drYTDs
                                    ytdAmount = decNull(drY("Balance"))
                                    totcount += iNull(drY("TransactionCount"), , True)
                                    drY("Used") = 1
                                    ' Rows in ytdBalances whose parent is this account are added
                                    ' to the year-to-date amount and count, and marked, so the
                                    ' final pass cannot list them again.
                                    Dim GrandDrs() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & iNull(dr("AccountID"), , True) & " AND CostCenterID = " & iNull(ccItem.CostCenterID, 1, True))
                                    For Each GrandDr As DataRow In GrandDrs
                                        ytdAmount += decNull(GrandDr("Balance"))
                                        totcount += iNull(GrandDr("TransactionCount"), , True)
                                        GrandDr("Used") = 1
                                    Next
                                Next

                                ' The account must have some transactions and either a period or a
                                ' year-to-date amount. For example, a month balance of 0 with a
                                ' year-to-date of 250 and count 3 passes, giving the account a
                                ' zero entry for this month.
                                If totcount > 0 And (dAmount <> 0 Or ytdAmount <> 0) Then
                                    ' Balance-sheet rows are dropped. Expense types go to the
                                    ' Expense tree and reserve-expense types to the Reserve
                                    ' Expense tree; any other type ends with primObj Nothing and
                                    ' is skipped.
                                    If Not IsBalanceSheetItem(sNull(dr("AccountType"), , True)) Then
                                        Dim primObj As PELRAVELPrimaryType = Nothing
                                        If IsExpense(sNull(dr("AccountType"), , True)) Then
                                            primObj = ccItem.Expense
                                        ElseIf IsReserveExpense(sNull(dr("AccountType"), , True)) Then
                                            primObj = ccItem.ReserveExpense
                                        End If
                                        If Not primObj Is Nothing Then
                                            primObj.GetCategory(dr)
                                            Dim ccObjx As PELRAVELObject = Nothing
                                            'Use the first cost center object
                                            For Each curCostCenter1 In primObj.CostCenters
                                                ccObjx = curCostCenter1
                                                Exit For
                                            Next
                                            If Not ccObjx Is Nothing Then
                                                'Now get the account
                                                Dim acc As PELRAVELAccount = Nothing
                                                ' An account already in the tree gets this period's
                                                ' actual written into its existing or new period
                                                ' entry. The Total is assigned, not added, so the
                                                ' same account arriving twice in one period keeps
                                                ' the later amount.
                                                acc = ccObjx.GetChildAccount(iNull(dr("AccountID"), , True))
                                                If Not acc Is Nothing Then
                                                    'Get the current month
                                                    'Add the balance to the total field
                                                    Dim PeriodAmt As New PELRAVELPeriodAmounts
                                                    PeriodAmt = acc.GetPeriodAmount(ccItem.ARDateRanges.IndexOf(dr1))
                                                    If PeriodAmt Is Nothing Then
                                                        PeriodAmt = New PELRAVELPeriodAmounts
                                                        PeriodAmt.PeriodIndex = ccItem.ARDateRanges.IndexOf(dr1)
                                                        PeriodAmt.Total = dAmount
                                                        acc.PeriodAmounts.Add(PeriodAmt)
                                                    Else
                                                        PeriodAmt.Total = dAmount
                                                    End If
                                                Else
                                                    ' A first sighting creates the account with this
                                                    ' period's actual and its year-to-date amount.
                                                    ' Year-to-date is set only at creation and is not
                                                    ' updated for accounts found later.
                                                    ccObjx.ChildAccounts.Add(CreateCCChildAccount(dr, dAmount, ytdAmount, 0, bShowAccountNumber, ccItem.ARDateRanges.IndexOf(dr1)))
                                                End If

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' Budgets come from Budgeted0..Budgeted11 with no existence check. A missing
                    ' period table makes Select throw, which the Catch turns into erMsg and a
                    ' False return from RunReport.
                    Dim bdrs() As DataRow = mDSBalances.Tables("Budgeted" & ccItem.ARDateRanges.IndexOf(dr1).ToString).Select("(ParentID = 0  OR ParentID IS NULL) AND CostCenterID = " & iNull(ccItem.CostCenterID, 1, True), "CategoryName, AccountNumber")
                    For Each dr As DataRow In bdrs
                        Dim dAmount As Decimal = decNull(dr("BudgetedAmount"))
                        ' Budget children are summed into the parent's amount without being marked
                        ' or written back, so the Budgeted tables are left unchanged.
                        Dim childrows() As DataRow = mDSBalances.Tables("Budgeted" & ccItem.ARDateRanges.IndexOf(dr1).ToString).Select("ParentID = " & iNull(dr("AccountID"), 0, True) & " AND CostCenterID = " & iNull(ccItem.CostCenterID, 1, True))
                        For Each dr2 As DataRow In childrows
                            dAmount += decNull(dr2("BudgetedAmount"))
                        Next
                        'Calculate the total expense summary
                        If IsExpense(sNull(dr("AccountType"), , True)) Then
                            summObj.ExpenseBudget += dAmount
                        ElseIf IsIncome(sNull(dr("AccountType"), , True)) Then
                            summObj.InflowBudget += dAmount
                        End If

                        If Not IsBalanceSheetItem(sNull(dr("AccountType"), , True)) Then
                            Dim primObj As PELRAVELPrimaryType = Nothing
                            If IsExpense(sNull(dr("AccountType"), , True)) Then
                                primObj = ccItem.Expense
                            ElseIf IsReserveExpense(sNull(dr("AccountType"), , True)) Then
                                primObj = ccItem.ReserveExpense
                            End If
                            If Not primObj Is Nothing Then
                                primObj.GetCategory(dr)
                                Dim ccObjx As PELRAVELObject = Nothing
                                'Use the first cost center object
                                For Each curCostCenter1 In primObj.CostCenters
                                    ccObjx = curCostCenter1
                                    Exit For
                                Next
                                If Not ccObjx Is Nothing Then
                                    'Now get the account
                                    Dim acc As PELRAVELAccount = Nothing
                                    acc = ccObjx.GetChildAccount(iNull(dr("AccountID"), , True))
                                    ' Budget amounts go into the same period entry as actuals, so
                                    ' one entry holds both Total and BudgetTotal for a month.
                                    ' BudgetTotal is assigned, not added.
                                    If Not acc Is Nothing Then
                                        'Get the current month
                                        'Add the budget to the budget total field
                                        Dim PeriodAmt As New PELRAVELPeriodAmounts
                                        PeriodAmt = acc.GetPeriodAmount(ccItem.ARDateRanges.IndexOf(dr1))
                                        If PeriodAmt Is Nothing Then
                                            PeriodAmt = New PELRAVELPeriodAmounts
                                            PeriodAmt.PeriodIndex = ccItem.ARDateRanges.IndexOf(dr1)
                                            PeriodAmt.BudgetTotal = dAmount
                                            acc.PeriodAmounts.Add(PeriodAmt)
                                        Else
                                            PeriodAmt.BudgetTotal = dAmount
                                        End If
                                    Else
                                        ' An account that has a budget but no qualifying actual is
                                        ' created with zero actual and zero year-to-date.
                                        ccObjx.ChildAccounts.Add(CreateCCChildAccount(dr, 0, 0, dAmount, bShowAccountNumber, ccItem.ARDateRanges.IndexOf(dr1)))
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next
                'Loops through all the ytd balances and add any that weren't added
                Dim ytdDrs() As DataRow = mDSBalances.Tables("ytdBalances").Select("(ParentID = 0  OR ParentID IS NULL) AND Used IS NULL AND CostCenterID = " & iNull(ccItem.CostCenterID, 1, True), "CategoryName, AccountNumber")
                For Each dr As DataRow In ytdDrs
                    Dim totBal As Decimal = decNull(dr("Balance"))
                    Dim tCount As Integer = iNull(dr("TransactionCount"), , True)

                    Dim drs() As DataRow = mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(dr("AccountID"), , True) & " AND CostCenterID = " & iNull(ccItem.CostCenterID, 1, True))
                    For Each drR As DataRow In drs
                        totBal += decNull(drR("Balance"))
                        tCount += iNull(drR("TransactionCount"), , True)
                    Next

                    ' Only the transaction count is tested here, so an account whose year-to-date
                    ' balance nets to zero is still added.
                    If tCount > 0 Then
                        If Not IsBalanceSheetItem(sNull(dr("AccountType"), , True)) Then
                            Dim primObj As PELRAVELPrimaryType = Nothing
                            If IsExpense(sNull(dr("AccountType"), , True)) Then
                                primObj = ccItem.Expense
                            ElseIf IsReserveExpense(sNull(dr("AccountType"), , True)) Then
                                primObj = ccItem.ReserveExpense
                            End If
                            If Not primObj Is Nothing Then
                                primObj.GetCategory(dr)
                                Dim ccObjx As PELRAVELObject = Nothing
                                'Use the first cost center object
                                For Each curCostCenter1 In primObj.CostCenters
                                    ccObjx = curCostCenter1
                                    Exit For
                                Next
                                If Not ccObjx Is Nothing Then
                                    ' The added account has a year-to-date total but no period
                                    ' entries. In the rendering, its monthly cells therefore stay
                                    ' at zero.
                                    ccObjx.ChildAccounts.Add(CreateYTDCCChildAccount(dr, totBal, bShowAccountNumber))
                                End If
                            End If

                        End If

                    End If
                Next
            Next

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Creates a tree account from a balance or budget row. The account's Total and its single
    ''' period entry both receive TotBalance. CostCenterID is 0 to match the Period placeholder, and
    ''' the period index arrives as a Decimal and is stored in PeriodIndex.
    ''' </summary>
    Private Function CreateCCChildAccount(dr As DataRow, TotBalance As Decimal, YTDTotBalance As Decimal, BudgetAmount As Decimal, bShowAccountNumber As Boolean, PeriodIndex As Decimal) As PELRAVELAccount
        'This will create a child account from a given datarow and set the totals
        Try
            Dim child As New PELRAVELAccount(bShowAccountNumber)
            child.AccountID = iNull(dr("AccountID"), , True)
            child.AccountName = sNull(dr("AccountName"), , True)
            child.AccountNumber = sNull(dr("AccountNumber"), , True)
            child.CostCenterID = 0
            child.Total = TotBalance
            child.YTDTotal = YTDTotBalance

            'set the period amount for this child account
            Dim curBalance As New PELRAVELPeriodAmounts
            curBalance.Total = TotBalance
            curBalance.BudgetTotal = BudgetAmount
            curBalance.PeriodIndex = PeriodIndex
            child.PeriodAmounts.Add(curBalance)
            Return child
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Creates an account that carries only a year-to-date total. It gets no period entries, so
    ''' monthly lookups for it find nothing.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(dr As DataRow, totBalance As Decimal, bShowAccountNumber As Boolean) As PELRAVELAccount
        'This will create a child account from a given datarow and set the year to date total
        Try
            Dim child As New PELRAVELAccount(bShowAccountNumber)
            child.AccountID = iNull(dr("AccountID"), , True)
            child.AccountName = sNull(dr("AccountName"), , True)
            child.AccountNumber = sNull(dr("AccountNumber"), , True)
            child.CostCenterID = 0
            child.YTDTotal = totBalance
            Return child
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes the document head and a shared stylesheet, then renders each cost center whose
    ''' summaries show activity, joining sections with page breaks. mHTML is assigned only when
    ''' every section renders; otherwise erMsg is set and False is returned.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            'Write the header
            Dim HTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            HTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            HTML.Append("<head><title>")
            HTML.Append(ReportTitle)
            HTML.Append("</title>")
            HTML.Append("<script language=""javascript"" type=""text/javascript""> ")
            HTML.Append("</script></head><body>")
            'Add the CSS styles
            HTML.Append("<style type=""text/css"">")
            HTML.Append(vbCrLf)
            HTML.Append("table.headerStyle {")
            HTML.Append(vbCrLf)
            HTML.Append("background-color: white;")
            HTML.Append(vbCrLf)
            HTML.Append("}")
            HTML.Append(vbCrLf)
            HTML.Append("table.headerStyle th {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
            HTML.Append("}")
            HTML.Append(vbCrLf)
            HTML.Append("table.headerStyle td {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
            HTML.Append("}")
            HTML.Append(vbCrLf)
            HTML.Append("table.bodyStyle {")
            HTML.Append(vbCrLf)
            HTML.Append("background-color: white;")
            HTML.Append(vbCrLf)
            HTML.Append("}")
            HTML.Append(vbCrLf)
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
            ' The mso-number-format value \@ makes spreadsheet software that honours it keep body
            ' cells as text, so formatted currency strings are not reinterpreted on import.
            HTML.Append("mso-number-format:\@;")
            HTML.Append(vbCrLf)
            HTML.Append("}")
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

            HTML.Append("table.bodyStyle td.lrBordersbtext {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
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
            HTML.Append("table.bodyStyle td.btext {")
            HTML.Append(vbCrLf)
            HTML.Append("font-weight: bold;}")

            HTML.Append("table.bodyStyle td.lrCategory {")
            HTML.Append(vbCrLf)
            HTML.Append("cellpadding:0;")
            HTML.Append(vbCrLf)
            HTML.Append("text-align:left;")
            HTML.Append(vbCrLf)
            HTML.Append("border-color:black;")
            HTML.Append(vbCrLf)
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")

            HTML.Append(vbCrLf)
            HTML.Append("table.bodyStyle td.endlrBorders {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;")
            HTML.Append(vbCrLf)
            HTML.Append("font-size:8pt;")
            HTML.Append(vbCrLf)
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

            HTML.Append("table.bodyStyle td.endlrBordersbtext {")
            HTML.Append(vbCrLf)
            HTML.Append("font-family:Arial;font-size:8pt;font-weight:bold;")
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
            HTML.Append(vbCrLf)
            HTML.Append("table.bodyStyle th.lbBlank {")
            HTML.Append(vbCrLf)
            HTML.Append("cellpadding:0;")
            HTML.Append(vbCrLf)
            HTML.Append("border-color:black;")
            HTML.Append(vbCrLf)
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:0px")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:0px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:1px;}")
            HTML.Append(vbCrLf)
            HTML.Append("table.bodyStyle th.lrbBlank {")
            HTML.Append(vbCrLf)
            HTML.Append("cellpadding:0;")
            HTML.Append(vbCrLf)
            HTML.Append("border-color:black;")
            HTML.Append(vbCrLf)
            HTML.Append("border-style:double;")
            HTML.Append(vbCrLf)
            HTML.Append("border-bottom-width:0px")
            HTML.Append(vbCrLf)
            HTML.Append("border-top-width:0px")
            HTML.Append(vbCrLf)
            HTML.Append("border-right-width:1px;")
            HTML.Append(vbCrLf)
            HTML.Append("border-left-width:px;}")
            HTML.Append(vbCrLf)
            ' In print, thead and tfoot repeat on every page of a long table, and the page is
            ' requested in landscape to fit the twenty-eight columns.
            HTML.Append("@media print {")
            HTML.Append("thead {display: table-header-group;} ")
            HTML.Append("tfoot {display: table-footer-group;} ")
            HTML.Append("@page {size: landscape;} } ")
            HTML.Append(vbCrLf)
            HTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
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
            ' Used after each cost center except the last in the list, and between the detail and
            ' summary pages inside GenerateHTML.
            HTML.Append("p.break { page-break-after: always; }")
            HTML.Append(vbCrLf)
            HTML.Append("</style>")
            HTML.Append(vbCrLf)
            HTML.Append("<table width = ""100%"" border = ""0"">")
            HTML.Append(vbCrLf)

            ' A cost center is rendered when any period has a nonzero ExpenseActual,
            ' GainLossActual or InflowActual. GainLossActual is assigned only inside GenerateHTML,
            ' so at this point it holds whatever the summary object had before rendering began.
            For Each cCenter As PELRAVELCostCenterObject In mCostCenterObjects
                Dim hasvalues As Boolean = False
                For Each summobj As SummaryObject In cCenter.ARSummaryObjects
                    If summobj.ExpenseActual <> 0 Then
                        hasvalues = True
                        Exit For
                    ElseIf summobj.GainLossActual <> 0 Then
                        hasvalues = True
                        Exit For
                    ElseIf summobj.InflowActual <> 0 Then
                        hasvalues = True
                        Exit For
                    End If
                Next
                If hasvalues Then
                    If Not GenerateHTML(HTML, cCenter, erMsg) Then
                        Return False
                    End If
                    ' The check uses the list position, so a break follows every rendered section
                    ' except one at the last position, even when that last cost center itself is
                    ' skipped.
                    If mCostCenterObjects.IndexOf(cCenter) < mCostCenterObjects.Count - 1 Then
                        HTML.Append("<p class=""break"">&nbsp;</p>")
                    End If
                End If
            Next
            HTML.Append("</body></html>")
            mHTML = HTML.ToString
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Renders two pages for a cost center. The first page holds the Expense account detail from
    ''' AddPrimaryObjSection. The second holds summary row pairs, budget above actual, for Inflow,
    ''' Expense, Net, Gain/Loss, Cash Balance and More/Less. Each page repeats the header from
    ''' AddTheadSection. Errors return the full exception text rather than just the message.
    ''' </summary>
    Private Function GenerateHTML(ByRef HTML As StringBuilder, cCenter As PELRAVELCostCenterObject, ByRef erMsg As String) As Boolean
        Try
            ' Fixed local settings, passed positionally into the later parameters of
            ' AddPrimaryObjSection.
            Dim bShowAccountNumber As Boolean = True
            Dim bShowAmountAsPositive As Boolean = True
            Dim bExpandCostCenters As Boolean = True
            ' Each period takes a value cell and a spacer cell, plus four more columns: account,
            ' year-to-date, over/under and total budget. With twelve periods this is 28, which
            ' matches the 3 + 21 + 4 spans in the header.
            Dim totColumnCount As Integer = 2 * cCenter.ARDateRanges.Count + 4

            'Generate the header
            HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
            'Create the column spans and column widths
            Dim col1Width As String = """18%"""
            ' 72% of the width is split evenly across periods and the first column takes 18%. With
            ' twelve periods each gets "6%", leaving 10% for the spacers and closing columns.
            Dim standardColWid As String = """" & Math.Round(72 / cCenter.ARDateRanges.Count, 2).ToString & "%"""

            AddTheadSection(HTML, totColumnCount, cCenter)  'Add header section
            Dim etAdd1 As Boolean = AddPrimaryObjSection(cCenter.Expense, HTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bExpandCostCenters, bShowAccountNumber, bShowAmountAsPositive, erMsg, cCenter)
            If Not etAdd1 Then Return False

            'End expenses table
            HTML.Append("</table>")
            HTML.Append(vbCrLf)
            HTML.Append("</td></tr>")
            HTML.Append("</table>")
            HTML.Append(vbCrLf)

            'Insert a page break between pages
            HTML.Append("<p class=""break"">&nbsp;</p>")
            HTML.Append("<table width = ""100%"" border = ""0"">")
            HTML.Append(vbCrLf)
            'Generate the 2nd page 
            HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

            AddTheadSection(HTML, totColumnCount, cCenter)  'Add header section
            Dim budgetedStartingBalance As Decimal = 0.0
            Dim actualStartingBalance As Decimal = 0.0
            Dim sTotal As Decimal = 0.0
            Dim eTotal As Decimal = 0.0

            Dim GLTotal As Decimal = 0.0

            ' The inflow block is computed inverted, with signs flipped; the flag is set to False
            ' before the expense block.
            Dim bIsInverted As Boolean = True
            'Get totals for everything up to the posting end date
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                ' Actual inflow for periods ending on or before the report end is negated while
                ' summing. For example, actuals of -1,000 and -500 give sTotal 1,500, and periods
                ' after the end date are left out.
                If dr1.PostingEnd <= mPostingEnd Then
                    sTotal -= curRange.InflowActual
                End If
            Next
            'Inflow per budget
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"" width=")
            HTML.Append(col1Width)
            HTML.Append(">Inflow</td>")
            HTML.Append(vbCrLf)
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                'Fill in the name and columns
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                HTML.Append("<td align=""right"" width=""")
                HTML.Append(standardColWid.ToString)
                HTML.Append(""">")
                HTML.Append(FormatCurrency(curRange.InflowBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td width=""2px"">&nbsp;</td>")
                HTML.Append(vbCrLf)
                ' GLTotal sums all twelve budgets for the total-budget column, while eTotal sums
                ' only periods that have ended, for comparison with actuals.
                GLTotal += curRange.InflowBudget
                If dr1.PostingEnd <= mPostingEnd Then
                    eTotal += curRange.InflowBudget
                End If
            Next

            '** Add the +/- column
            Dim difference As Decimal = 0
            Dim amtPc As Decimal = 0
            ' With bIsInverted True, difference is actual minus budget. For example, a budget to
            ' date of 1,200 and an actual of 1,500 give 300 and a ratio of 0.25. A budget of zero
            ' or less gives a ratio of 0 rather than dividing.
            difference = (eTotal - sTotal) * IIf(bIsInverted, -1, 1)
            If eTotal > 0 Then
                amtPc = difference / eTotal
            Else : amtPc = 0
            End If
            ' Keeps the inflow over/under figure, 300 in the example, for the More/Less
            ' calculation at the end.
            budgetedStartingBalance = IIf(bIsInverted, difference, difference * -1)

            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(eTotal, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(IIf(bIsInverted, difference, difference * -1), 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">")
            HTML.Append(FormatCurrency(GLTotal, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)

            HTML.Append("<tr>")    'Start of the Actual inflow
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                HTML.Append("<td align=""right"" width=""")
                HTML.Append(standardColWid.ToString)
                HTML.Append(""">")
                ' Actual inflow balances are shown negated, matching the sign used for sTotal.
                HTML.Append(FormatCurrency(curRange.InflowActual * -1, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(sTotal, 2))
            HTML.Append("</td>")
            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatPercent(IIf(bIsInverted, amtPc, amtPc * -1), 2))
            HTML.Append("</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            'End Actual Inflow row
            HTML.Append("</tr>")

            HTML.Append("<tr><td class=""account"" width=")
            HTML.Append(col1Width)
            HTML.Append(">&nbsp;</td>")   'Fill the first cell of the row
            ' The span of 24 assumes twelve periods; changing the period count also requires
            ' changing every colspan of 24 in this file.
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")
            ' Assigning Nothing to a Decimal sets it to 0, so the expense block starts its totals
            ' fresh.
            eTotal = Nothing
            sTotal = Nothing
            GLTotal = Nothing
            bIsInverted = False
            'Get totals for everything up to the posting end date
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                If dr1.PostingEnd <= mPostingEnd Then
                    ' Expense actuals are summed with their stored sign for periods that have
                    ' ended.
                    sTotal += curRange.ExpenseActual
                End If
            Next
            'Now fill the rows with expense information
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Expense</td>")
            HTML.Append(vbCrLf)
            ' Process the current Budgeted Expense.
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(curRange.ExpenseBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
                GLTotal += curRange.ExpenseBudget
                If dr1.PostingEnd <= mPostingEnd Then
                    eTotal += curRange.ExpenseBudget
                End If
            Next
            difference = 0
            amtPc = 0
            ' Subtract the actual expense from the budgeted expense.
            difference = (eTotal + sTotal) - IIf(bIsInverted, sTotal * -1, sTotal)
            ' With bIsInverted False, difference is budget minus actual. For example, a budget to
            ' date of 2,000 and an actual of 1,700 give 300 and a ratio of 0.15.
            difference = eTotal - IIf(bIsInverted, sTotal * -1, sTotal)
            ' Calculate the percent: Total Difference / Expense Budget 
            If eTotal > 0 Then
                amtPc = difference / eTotal
            Else : amtPc = 0
            End If

            ' The sign is flipped, so underspending shows as -300 in the over/under column and
            ' overspending as a positive number.
            actualStartingBalance = IIf(bIsInverted, difference, difference * -1)

            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(eTotal, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(actualStartingBalance, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            HTML.Append("<td class=""endlrBorders"">")
            HTML.Append(FormatCurrency(GLTotal, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            ' Current Actual Expense.
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(curRange.ExpenseActual, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=""lrBorders"">")
            HTML.Append(FormatCurrency(sTotal, 2))
            HTML.Append("</td>")
            HTML.Append("<td class=""lrBorders"">")
            ' The ratio is shown with the same flip, so the example prints -15.00%.
            HTML.Append(FormatPercent(IIf(bIsInverted, amtPc, amtPc * -1), 2))
            HTML.Append("</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            'End Actual Expense row
            HTML.Append("</tr>")

            'Penultimate Line - - - -
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            'Now fill the rows with net information
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Net</td>")
            HTML.Append(vbCrLf)
            ' Process the Budgeted Net.
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                HTML.Append("<td align=""right"">")
                ' NetBudget and NetActual are read from the summary objects; this report never
                ' assigns them.
                HTML.Append(FormatCurrency(curRange.NetBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            'End Budgeted Net row
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)

            ' Process the current Actual 
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(curRange.NetActual, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            'End Actual Net row
            HTML.Append("</tr>")

            'Penultimate Line - - - -
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            'Generate a new Gain/Loss total row
            Dim budganttotal As Decimal = 0
            Dim ganttotal As Decimal = 0
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Gain/Loss</td>")
            HTML.Append(vbCrLf)
            'Do the budget totals first.  Loop through each datarange and add each net amount to the total
            'Then set that to the gain/loss field
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                budganttotal += curRange.NetBudget
                curRange.GainLossBudget = budganttotal
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(curRange.GainLossBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)

            'Do the Actual gain/loss total row
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                ' The actual running total is stored in GainLossActual, the field RunHTMLReport
                ' tests on later calls.
                ganttotal += curRange.NetActual
                curRange.GainLossActual = ganttotal
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(curRange.GainLossActual, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            'End Actual Gain/Loss row
            HTML.Append("</tr>")

            'Penultimate Line - - - -
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            ' The words placed in this column across the next rows (Position, Different, Than,
            ' Expected, by) read downward as a caption for the More/Less figure printed beside
            ' "by".
            HTML.Append("<td class=""lrBorders"">Position</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            'Generate a new Cash Balance total row
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Cash</td>")
            HTML.Append(vbCrLf)
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                HTML.Append("<td align=""right"">")
                ' Cash balance figures are read from the summaries as they stand; nothing in this
                ' file sets them.
                HTML.Append(FormatCurrency(curRange.CashBalanceBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=""lrBorders"">Different</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)

            'Do the Actual Cash Balance row
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">Balance</td>")
            HTML.Append(vbCrLf)
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(curRange.CashBalanceActual, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=""lrBorders"">Than</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            'End Actual Cash Balance row
            HTML.Append("</tr>")

            'Penultimate Line - - - -
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">Expected</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            'Generate a more/less row
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""account"">More/Less</td>")
            HTML.Append(vbCrLf)
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                Dim curRange As SummaryObject = cCenter.ARSummaryObjects(cCenter.ARDateRanges.IndexOf(dr1))
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(curRange.MoreLess, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            '** - Add the +/- column
            HTML.Append("<td class=""lrBorders"">by</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""lrBorders"">")
            ' bIsInverted is False by now, so the figure is the inflow over/under minus the
            ' expense over/under. With the examples above, 300 minus -300 gives 600.
            HTML.Append(FormatCurrency(IIf(bIsInverted, 1, -1) * (actualStartingBalance - budgetedStartingBalance), 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            'End More/Less row
            HTML.Append("</tr>")

            'Penultimate Line - - - -
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            HTML.Append("</table>")
            HTML.Append(vbCrLf)
            HTML.Append("</td></tr></table>")
            HTML.Append(vbCrLf)
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Writes the repeating table header and footer for one section. A cost center ID of 0 is
    ''' labelled None. The starting cash balances come from the NVP table, read the same way as in
    ''' ParseOutData.
    ''' </summary>
    Private Sub AddTheadSection(ByRef HTML As StringBuilder, totColumnCount As Integer, cCenter As PELRAVELCostCenterObject)
        Dim ccName As String = ""
        If cCenter.CostCenterID = 0 Then
            ccName = "None"
        Else
            ccName = cCenter.CostCenterName
        End If
        Dim cashbalanceBudget As Decimal = 0.0
        Dim cashbalanceActual As Decimal = 0.0
        Dim nvpArr() As DataRow = mDSBalances.Tables("NVP").Select("CCID = " & iNull(cCenter.CostCenterID, 1, True))

        For Each dr16 As DataRow In nvpArr
            If sNull(dr16("Name"), , True) = "ActualStartingBalance" Then
                cashbalanceActual = decNull(dr16("Value"))
            ElseIf sNull(dr16("Name"), , True) = "BudgetStartingBalance" Then
                cashbalanceBudget = decNull(dr16("Value"))
            End If
        Next

        'Add the thead
        HTML.Append("<thead>")
        'Add the title header
        HTML.Append("<tr>")
        HTML.Append("<td colspan = 3>&nbsp;</td>")
        HTML.Append("<td class=""header""  colspan=""")
        ' The middle title cells span totColumnCount minus the 3 left and 4 right columns, which
        ' is 21 for twelve periods.
        HTML.Append((totColumnCount - 7).ToString)
        HTML.Append(""">")
        HTML.Append(mClientName)
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=""4"" align=""right"">&nbsp;</td>")
        HTML.Append("</tr>")

        HTML.Append("<tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan = 3>Top line is budget</td>")
        HTML.Append("<td class=""header""  colspan=""")
        HTML.Append((totColumnCount - 7).ToString)
        HTML.Append(""">")
        HTML.Append("Budget Comparison Report - [")
        HTML.Append(ccName)
        HTML.Append("] </td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=""4"" align=""right"">Cash Balance Est ")
        ' mPostingStart is midnight on the fiscal start, so one minute earlier falls on the
        ' previous day. The estimated and actual cash balances are therefore labelled with the day
        ' before the fiscal year begins.
        HTML.Append(mPostingStart.AddMinutes(-1).ToShortDateString())
        HTML.Append("  ")
        HTML.Append(FormatCurrency(cashbalanceBudget, 2))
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
        HTML.Append(""">")
        ' Shows the fiscal start set by RunReport, not the start date given to the constructor.
        HTML.Append(mPostingStart.ToShortDateString())
        HTML.Append(" - ")
        HTML.Append(mPostingEnd.ToShortDateString())
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=""4"" align=""right"">Cash Balance Act ")
        HTML.Append(mPostingStart.AddMinutes(-1).ToShortDateString())
        HTML.Append("  ")
        HTML.Append(FormatCurrency(cashbalanceActual, 2))
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")
        HTML.Append(vbCrLf)

        'Add a blank row
        HTML.Append("<tr><td colspan=""")
        HTML.Append(totColumnCount.ToString)
        HTML.Append(""">&nbsp;</td></tr>")
        HTML.Append(vbCrLf)

        'Add a title row
        HTML.Append("<tr class=""outerborder"">")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""accountheader"">Account</td>")
        HTML.Append(vbCrLf)
        For Each dr1 As DateRangeObject In cCenter.ARDateRanges
            HTML.Append("<td class=""monthheader"">")
            ' One header cell per period, with an empty spacer cell after it to match the value
            ' and spacer pairs in the body rows.
            HTML.Append(dr1.DateRangeString)
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=""monthheader"">&nbsp;</td>")
            HTML.Append(vbCrLf)
        Next
        'Add the last columns of the row
        HTML.Append("<td class=""altheader"">Yr To Date</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""altheader"">Over/Under</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=""endheader"">Tot Budget</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")
        HTML.Append(vbCrLf)
        'End title
        HTML.Append("</thead>")
        HTML.Append(vbCrLf)
        HTML.Append("<tfoot>")

        'Add a final blank row
        HTML.Append("</tr>")
        ' The footer row closes the bordered frame and repeats at the bottom of each printed page.
        HTML.Append("<tr><td class=""accountb"">&nbsp;</td>")
        HTML.Append("<td class=""bbBorders"" colspan=""24"">&nbsp;</td>")
        HTML.Append("<td class=""lrbBorders"">&nbsp;</td>")
        HTML.Append("<td class=""lrbBorders"">&nbsp;</td>")
        HTML.Append("<td class=""endlrbBorders"">&nbsp;</td>")
        HTML.Append("</tr>")
        'Close the footer
        HTML.Append("</tfoot>")

    End Sub
    ''' <summary>
    ''' For each category of the tree, writes a bold heading and then two rows per account type:
    ''' monthly budgets, then monthly actuals. Year-to-date, over/under and total-budget cells close
    ''' each row. Category totals follow, with a monthly budget row and a monthly actual row. The
    ''' caller's layout must have twelve periods, because the monthly totals are held in twelve
    ''' fixed variables.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As PELRAVELPrimaryType, ByRef HTML As StringBuilder, col1Width As String, standardColWid As String, totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, bContainsAccount As Boolean, bContainsPeriod As Boolean, bContainsYTD As Boolean, ByRef erMsg As String, cCenter As PELRAVELCostCenterObject) As Boolean
        Try
            Dim CostCenterCount As Integer = PrimObj.CostCenters.Count

            Dim bReverseSign As Boolean = False

            'Added Sign Reversal Code
            If PrimObj.Name.Trim.ToLower.Contains("income") Then
                bReverseSign = True
            End If
            'Add a blank 1st row
            HTML.Append("<tr>")
            HTML.Append("<td class=""lrCategory"" width=")
            HTML.Append(col1Width)
            HTML.Append("></td>")
            'Add a row that will count a blank line
            HTML.Append("<tr><td class=""account"">&nbsp;</td>")
            HTML.Append("<td colspan=""24"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
            HTML.Append("</tr>")

            'Now add all the categories for the primary object
            Dim cT1 As Decimal = 0.0
            Dim cT2 As Decimal = 0.0
            Dim monthAmount As Decimal = 0.0

            ' gT1 is the category's full-year budget and gT2 its summed over/under. eT1 and eT3
            ' are the category's budget and actual for periods that have ended.
            Dim gT1 As Decimal = 0.0
            Dim gT2 As Decimal = 0.0
            Dim gT3 As Decimal = 0.0

            Dim eT1 As Decimal = 0.0
            Dim eT2 As Decimal = 0.0
            Dim eT3 As Decimal = 0.0

            ' j1..j12 accumulate category budget totals and r1..r12 category actual totals, one
            ' variable per period position.
            Dim j1 As Decimal = 0.0
            Dim j2 As Decimal = 0.0
            Dim j3 As Decimal = 0.0
            Dim j4 As Decimal = 0.0
            Dim j5 As Decimal = 0.0
            Dim j6 As Decimal = 0.0
            Dim j7 As Decimal = 0.0
            Dim j8 As Decimal = 0.0
            Dim j9 As Decimal = 0.0
            Dim j10 As Decimal = 0.0
            Dim j11 As Decimal = 0.0
            Dim j12 As Decimal = 0.0

            Dim r1 As Decimal = 0.0
            Dim r2 As Decimal = 0.0
            Dim r3 As Decimal = 0.0
            Dim r4 As Decimal = 0.0
            Dim r5 As Decimal = 0.0
            Dim r6 As Decimal = 0.0
            Dim r7 As Decimal = 0.0
            Dim r8 As Decimal = 0.0
            Dim r9 As Decimal = 0.0
            Dim r10 As Decimal = 0.0
            Dim r11 As Decimal = 0.0
            Dim r12 As Decimal = 0.0

            For Each rc As PELRAVELCategory In PrimObj.Categories
                j1 = 0.0
                j2 = 0.0
                j3 = 0.0
                j4 = 0.0
                j5 = 0.0
                j6 = 0.0
                j7 = 0.0
                j8 = 0.0
                j9 = 0.0
                j10 = 0.0
                j11 = 0.0
                j12 = 0.0

                r1 = 0.0
                r2 = 0.0
                r3 = 0.0
                r4 = 0.0
                r5 = 0.0
                r6 = 0.0
                r7 = 0.0
                r8 = 0.0
                r9 = 0.0
                r10 = 0.0
                r11 = 0.0
                r12 = 0.0

                eT1 = 0.0
                eT3 = 0.0
                gT2 = 0.0
                gT3 = 0.0
                gT1 = 0.0
                monthAmount = 0.0
                HTML.Append("<tr><td class=""lrCategory"" colspan=""1""><b>")
                HTML.Append(rc.CategoryName)
                HTML.Append("</b></td>")   'Fill the first cell of the row
                HTML.Append("<td border=""0"" colspan=""24""></b></td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")

                'Sort the account types by account number
                rc.AccountTypes.Sort()

                For Each at As PELRAVELAccountType In rc.AccountTypes
                    'Add the header for each account type
                    HTML.Append("<tr>")
                    HTML.Append("<td class=""account"">")
                    HTML.Append(at.AccountNumber1)
                    HTML.Append("</td>")

                    'Loop through the period
                    cT1 = 0.0
                    cT2 = 0.0
                    eT2 = 0.0
                    ' q is the period position and chooses which monthly total receives the
                    ' amount. Positions above 11 match no Case and would be dropped.
                    Dim q As Integer = 0   '0 - 11
                    For Each ccObj As PELRAVELObject In PrimObj.CostCenters
                        Dim accountName As String

                        For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                            monthAmount = 0.0
                            ' Uses the first child account with a matching ID. If that account has
                            ' no entry for the period, the cell shows 0 and nothing is added to
                            ' any total.
                            For Each ca As PELRAVELAccount In ccObj.ChildAccounts
                                If ca.AccountID = at.AccountID Then
                                    Dim PeriodAmt As PELRAVELPeriodAmounts = ca.GetPeriodAmount(cCenter.ARDateRanges.IndexOf(dr1))
                                    If PeriodAmt Is Nothing Then Exit For
                                    monthAmount += PeriodAmt.BudgetTotal
                                    ' Only periods that have ended feed the year-to-date budget
                                    ' and actual, while eT2 takes every period's budget.
                                    If dr1.PostingEnd <= mPostingEnd Then
                                        cT2 += PeriodAmt.BudgetTotal
                                        cT1 += PeriodAmt.Total
                                    End If
                                    eT2 += PeriodAmt.BudgetTotal
                                    Exit For
                                End If
                            Next
                            HTML.Append("<td align=""right"">")
                            HTML.Append(FormatCurrency(monthAmount, 2))
                            HTML.Append("</td>")
                            HTML.Append("<td>&nbsp</td>")
                            Select Case q
                                Case 0
                                    j1 += monthAmount
                                Case 1
                                    j2 += monthAmount
                                Case 2
                                    j3 += monthAmount
                                Case 3
                                    j4 += monthAmount
                                Case 4
                                    j5 += monthAmount
                                Case 5
                                    j6 += monthAmount
                                Case 6
                                    j7 += monthAmount
                                Case 7
                                    j8 += monthAmount
                                Case 8
                                    j9 += monthAmount
                                Case 9
                                    j10 += monthAmount
                                Case 10
                                    j11 += monthAmount
                                Case 11
                                    j12 += monthAmount
                            End Select
                            q += 1
                        Next
                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append(FormatCurrency(cT2, 2))
                        HTML.Append("</td>")
                        ' With no reversal, diff is budget to date minus actual. For example, a
                        ' budget of 900 and an actual of 1,000 give -100, displayed as 100. The
                        ' ratio is -0.1111, which is printed on the actual row as 11.11%. A budget
                        ' of zero or less gives a ratio of 0.
                        Dim diff As Decimal = cT2 - IIf(bReverseSign, cT1 * -1, cT1)
                        Dim amtPerc As Decimal = 0
                        If cT2 > 0 Then
                            amtPerc = diff / cT2
                        Else : amtPerc = 0
                        End If
                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append(FormatCurrency(IIf(bReverseSign, diff, diff * -1), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""endlrBorders"">")
                        HTML.Append(FormatCurrency(eT2, 2))
                        HTML.Append("</td>")
                        HTML.Append("</tr>")
                        eT1 += cT2
                        gT1 += eT2
                        ' Category totals accumulate the values as displayed, so gT2 sums the
                        ' shown over/under figures.
                        If Not bReverseSign Then
                            gT2 += (diff * -1)
                            gT3 += (amtPerc * -1)
                        Else
                            gT2 += (diff)
                            gT3 += (amtPerc)
                        End If

                        'Add the actual row for the account
                        HTML.Append("<tr>")
                        accountName = at.AccountName1

                        ' Account names longer than 28 characters are cut to 28 to keep the first
                        ' column narrow.
                        If accountName.Length > 28 Then
                            accountName = accountName.Substring(0, 28)
                        End If
                        HTML.Append("<td class=""account"">")
                        HTML.Append(accountName)
                        HTML.Append("</td>")
                        q = 0
                        For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                            monthAmount = 0.0
                            For Each ca As PELRAVELAccount In ccObj.ChildAccounts
                                If ca.AccountID = at.AccountID Then
                                    Dim PeriodAmt As PELRAVELPeriodAmounts = ca.GetPeriodAmount(cCenter.ARDateRanges.IndexOf(dr1))
                                    If PeriodAmt Is Nothing Then Exit For
                                    monthAmount += PeriodAmt.Total
                                    Exit For
                                End If
                            Next
                            HTML.Append("</td>")
                            HTML.Append("<td align=""right"">")
                            ' The actual is shown negated only under sign reversal, but the
                            ' monthly totals below add the unreversed value.
                            HTML.Append(FormatCurrency(IIf(bReverseSign, monthAmount * -1, monthAmount), 2))
                            HTML.Append("</td>")
                            HTML.Append("<td>&nbsp</td>")
                            Select Case q
                                Case 0
                                    r1 += monthAmount
                                Case 1
                                    r2 += monthAmount
                                Case 2
                                    r3 += monthAmount
                                Case 3
                                    r4 += monthAmount
                                Case 4
                                    r5 += monthAmount
                                Case 5
                                    r6 += monthAmount
                                Case 6
                                    r7 += monthAmount
                                Case 7
                                    r8 += monthAmount
                                Case 8
                                    r9 += monthAmount
                                Case 9
                                    r10 += monthAmount
                                Case 10
                                    r11 += monthAmount
                                Case 11
                                    r12 += monthAmount
                            End Select
                            q += 1
                        Next
                        HTML.Append("<td class=""lrBorders"">")
                        HTML.Append(FormatCurrency(IIf(bReverseSign, cT1 * -1, cT1), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""lrBorders"">")
                        'Calculate percentage
                        HTML.Append(FormatPercent(IIf(bReverseSign, amtPerc, amtPerc * -1), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                        HTML.Append("</tr>")
                        ' Adds the account's actual to date to the category's actual year-to-date
                        ' total.
                        eT3 += cT1
                        'Add a blank row if this is not the last cc object
                        If PrimObj.CostCenters.IndexOf(ccObj) < PrimObj.CostCenters.Count - 1 Then
                            HTML.Append("<tr><td class=""account"">&nbsp;</td>")   'Fill the first cell of the row
                            HTML.Append("<td border=""0"" colspan=""24"">&nbsp;</td>")
                            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                            HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                            HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                            HTML.Append("</tr>")
                        End If

                    Next
                    HTML.Append("<tr><td class=""account"">&nbsp;</td>")   'Fill the first cell of the row
                    HTML.Append("<td border=""0"" colspan=""24"">&nbsp;</td>")
                    HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                    HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                    HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                    HTML.Append("</tr>")
                Next 'at/account type loop.  Add the totals at the end of the parent node
                HTML.Append("<tr><td class=""account"">&nbsp;</td>")   'Fill the first cell of the row
                HTML.Append("<td colspan=""24"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")
                'End Account Type Row
                HTML.Append("<tr> ")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""lrCategory""><b>")
                HTML.Append(rc.CategoryName)
                HTML.Append(" Total</b></td> ")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j1, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j2, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j3, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j4, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j5, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j6, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j7, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j8, 2))
                HTML.Append("</td>" & vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j9, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j10, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j11, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(j12, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)

                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""lrBordersbtext"">")
                HTML.Append(FormatCurrency(eT1, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""lrBordersbtext"">")
                HTML.Append(FormatCurrency(gT2, 2))
                HTML.Append("</td> ")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""endlrBordersbtext"">")
                ' -1 digits asks FormatCurrency for the regional default number of decimals.
                HTML.Append(FormatCurrency(gT1, -1))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)

                'End of the category row
                HTML.Append("</tr> ")
                HTML.Append(vbCrLf)
                HTML.Append("<tr> ")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""account"">&nbsp;</td> ")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r1, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r2, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r3, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r4, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r5, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r6, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r7, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r8, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r9, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r10, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r11, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td align=""right"" class=""btext"">")
                HTML.Append(FormatCurrency(r12, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)

                HTML.Append("<td>&nbsp</td>")
                HTML.Append(vbCrLf)
                Dim overUnderPct As Decimal = 0
                ' Dividing by a zero budget to date throws, and the Catch turns the ratio into 0.
                ' For example, an over/under of 100 on a budget of 900 prints 11.11%.
                Try
                    overUnderPct = gT2 / eT1
                Catch ex As Exception
                    overUnderPct = Nothing
                End Try
                HTML.Append("<td class=""lrBordersbtext"">")
                ' The actual to date sits under the budget to date in the year-to-date column.
                HTML.Append(FormatCurrency(eT3, -1))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""lrBordersbtext"">")
                HTML.Append(FormatPercent(overUnderPct, 2))
                HTML.Append("</td> ")
                HTML.Append(vbCrLf)
                HTML.Append("<td class=""endlrBordersbtext"">&nbsp;</td>")
                HTML.Append(vbCrLf)

                HTML.Append("</tr> ")
                HTML.Append(vbCrLf)
                'End of the actual total row
                HTML.Append("</tr>")
                HTML.Append("<tr><td class=""account"">&nbsp;</td>")   'Fill the first cell of the row
                HTML.Append("<td colspan=""24"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""lrBorders"">&nbsp;</td>")
                HTML.Append("<td class=""endlrBorders"">&nbsp;</td>")
                HTML.Append("</tr>")
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        ' Landscape is set on the instance and on the base class again after each successful
        ' section.
        Landscape = True
        MyBase.Landscape = True
        Return True
    End Function

    ''' <summary>
    ''' Writes a net line for each placeholder node and period. Income and expense nodes are paired
    ''' by list position, so the expense tree needs at least as many nodes as the income tree. Each
    ''' period cell shows the negated sum of the two period totals; for example, income -500 and
    ''' expense 300 print 200.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As String, PrimObjIncome As PELRAVELPrimaryType, PrimObjExpense As PELRAVELPrimaryType, NetLabel As String, ByRef dt As DataTable, cCenter As PELRAVELCostCenterObject)
        Dim ccTotBalance As Decimal = 0.0
        ' Separate year-to-date cells per node are written only when the income tree has more than
        ' one node; a single node shows only the combined total.
        Dim allIncomePrimaryTypes As Boolean = PrimObjIncome.CostCenters.Count > 1

        HTML.Append("<")
        HTML.Append("<")
        HTML.Append(NetLabel)
        HTML.Append("<")

        For idx As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            'Find each cost center in the list of cost centers
            Dim ccObjIncome As PELRAVELObject = PrimObjIncome.CostCenters(idx)
            Dim ccObjExpense As PELRAVELObject = PrimObjExpense.CostCenters(idx)
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                'Add the cell data
                ccTotBalance = 0.0
                Dim rowTotal As Decimal = ccObjIncome.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dr1)) + ccObjExpense.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dr1))
                ccTotBalance += rowTotal
                HTML.Append("<")
                HTML.Append(FormatCurrency(ccTotBalance * -1, 2))
                HTML.Append("<")
                HTML.Append("<")
            Next
        Next

        ' The year-to-date loop keeps summing across all node pairs, and the final cell shows the
        ' negated grand total.
        ccTotBalance = 0.0
        For idx As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            'Find each cost center in the list of cost centers
            Dim ccObjIncome As PELRAVELObject = PrimObjIncome.CostCenters(idx)
            Dim ccObjExpense As PELRAVELObject = PrimObjExpense.CostCenters(idx)
            'Add the year to date total
            Dim rowTotal As Decimal = ccObjIncome.YTDCostCenterTotal + ccObjExpense.YTDCostCenterTotal
            ccTotBalance += rowTotal
            If allIncomePrimaryTypes Then HTML.Append("<")
            If allIncomePrimaryTypes Then HTML.Append(FormatCurrency(rowTotal * -1, 2))
            If allIncomePrimaryTypes Then HTML.Append("<")
        Next

        HTML.Append("<")
        HTML.Append(FormatCurrency(ccTotBalance * -1, 2))
        HTML.Append("<")
        HTML.Append("<")

    End Sub
    ''' <summary>
    ''' Same layout as the net line, but each period sums four trees paired by position: income,
    ''' expense, reserve income and reserve expense. For example, -500, 300, -100 and 50 give -250,
    ''' printed as 250. All four trees need as many nodes as the income tree.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As String, PrimObjIncome As PELRAVELPrimaryType, PrimObjExpense As PELRAVELPrimaryType, PrimObjResIncome As PELRAVELPrimaryType, PrimObjResExpense As PELRAVELPrimaryType, ByRef dt As DataTable, cCenter As PELRAVELCostCenterObject)
        Dim ccTotBalance As Decimal = 0.0
        Dim allIncomePrimaryTypes As Boolean = PrimObjIncome.CostCenters.Count > 1

        HTML.Append("<")
        HTML.Append("<")
        HTML.Append(mNetIncomeLabel)
        HTML.Append("<")

        For idx As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            'Find each cost center in the list of cost centers
            Dim ccObjIncome As PELRAVELObject = PrimObjIncome.CostCenters(idx)
            Dim ccObjExpense As PELRAVELObject = PrimObjExpense.CostCenters(idx)
            Dim ccObjResIncome As PELRAVELObject = PrimObjResIncome.CostCenters(idx)
            Dim ccObjResExpense As PELRAVELObject = PrimObjResExpense.CostCenters(idx)
            For Each dr1 As DateRangeObject In cCenter.ARDateRanges
                'Add the cell data
                ccTotBalance = 0.0
                Dim rowTotal As Decimal = ccObjIncome.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dr1)) + ccObjExpense.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dr1)) + ccObjResIncome.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dr1)) + ccObjResExpense.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(dr1))
                ccTotBalance += rowTotal
                ' With more than one income node, each period gets a per-node cell followed by the
                ' combined cell. Because the balance is reset each period, both cells show the
                ' same amount.
                If allIncomePrimaryTypes Then
                    HTML.Append("<")

                    HTML.Append(FormatCurrency(rowTotal * -1, 2))
                    HTML.Append("<")
                End If
                HTML.Append("<")
                HTML.Append(FormatCurrency(ccTotBalance * -1, 2))
                HTML.Append("<")
                HTML.Append("<")
            Next
        Next

        ' The year-to-date total sums all four trees across every node pair, and it is printed
        ' negated like the period cells.
        ccTotBalance = 0.0
        For idx As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            'Find each cost center in the list of cost centers
            Dim ccObjIncome As PELRAVELObject = PrimObjIncome.CostCenters(idx)
            Dim ccObjExpense As PELRAVELObject = PrimObjExpense.CostCenters(idx)
            Dim ccObjResIncome As PELRAVELObject = PrimObjResIncome.CostCenters(idx)
            Dim ccObjResExpense As PELRAVELObject = PrimObjResExpense.CostCenters(idx)
            'Add the year to date total
            Dim rowTotal As Decimal = ccObjIncome.YTDCostCenterTotal + ccObjExpense.YTDCostCenterTotal + ccObjResIncome.YTDCostCenterTotal + ccObjResExpense.YTDCostCenterTotal
            ccTotBalance += rowTotal
            If allIncomePrimaryTypes Then
                HTML.Append("<")
                HTML.Append(FormatCurrency(rowTotal * -1, 2))
                HTML.Append("<")
            End If
        Next

        HTML.Append("<")
        HTML.Append(FormatCurrency(ccTotBalance * -1, 2))
        HTML.Append("<")
        HTML.Append("<")

    End Sub

#End Region

End Class
End Namespace
