' Builds a twelve-month budget projection report as HTML, with one section per cost center.
' RunReport collects the distinct cost centers from the input DataSet and gives each one a fiscal
' year of twelve monthly date ranges. It then calls ParseOutData and RunHTMLReport, in that order.
' ParseOutData reads the monthly Balances and Budgeted tables, the ytdBalances table and the NVP
' name/value table, and fills per-month SummaryObject totals and per-account period amounts.
' RunHTMLReport writes a styled page; through GenerateHTML, each cost center with a positive
' actual or gain/loss figure in some month gets an expense detail sheet followed by a summary
' sheet. The DataSet is shared state: ParseOutData adds Used columns to its tables and rewrites
' parent Balance and TransactionCount values in place.
Imports System.Data.SqlClient
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums
Imports SharedObjects

Namespace Caliber.CustomReports.PELRAVEL

Public Class PELRAVELBudgetProjectionReportByCC
    Inherits ReportBase

    ''' <summary>
    ''' Input DataSet supplied by the caller. ParseOutData reads its tables and also changes them in
    ''' place, adding Used columns and adding child balances into parent rows, so the DataSet is not
    ''' left as it came in.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' First month of the fiscal year, from 1 to 12. RunReport uses it to place the start of the
    ''' twelve monthly ranges.
    ''' </summary>
    Private mFYMonth As Integer = 1
    Private mClientID As Integer = 0
    Private mClientName As String = ""
    ''' <summary>
    ''' The constructor sets this to midnight of the start date, and RunReport then replaces it with
    ''' the first day of the fiscal year. AddTheadSection prints the moment one minute before it as
    ''' the date of the starting cash balances.
    ''' </summary>
    Private mPostingStart As Date
    ''' <summary>
    ''' Set to the last second of the end date. Only its year and month are read, to decide which
    ''' fiscal year the report covers.
    ''' </summary>
    Private mPostingEnd As Date
    Private mbShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Label written by AddTotalNetIncomeLine at the start of its row.
    ''' </summary>
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' Cost center list built by RunReport. The entry with ID 0 named None is always first.
    ''' </summary>
    Private mCostCenters As List(Of ComboObj)
    ''' <summary>
    ''' One object per entry of mCostCenters, in the same order. Each holds its twelve date ranges,
    ''' the parsed accounts and the per-month summaries, and this is the list the HTML pass walks.
    ''' </summary>
    Private mCostCenterObjects As List(Of PELRAVELCostCenterObject)

#Region " Constructors "

    ''' <summary>
    ''' Stores the report settings. The start is set to 00:00:00 and the end to 23:59:59 of their
    ''' days, so both ends cover whole days. The title and landscape orientation are set on the base
    ''' report.
    ''' </summary>
    Public Sub New(ByVal cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal bShowAccountNumber As Boolean, ByVal bZeroBalances As Boolean, ByVal sNetIncomeLabel As String, RetainedEarningsGLAccount As Integer, FYSTartMonth As Integer, ByVal dsInput As DataSet)
        MyBase.New(cp, ReportTypes.Budget_Projection_CC)

        mClientID = iClientID
        mClientName = sClientName


        MyBase.ReportTitle = "Budget Projection Report"

        MyBase.ReportTitle = MyBase.ReportTitle
        mPostingStart = New Date(dStartDate.Year, dStartDate.Month, dStartDate.Day, 0, 0, 0)
        mPostingEnd = New Date(dEndDate.Year, dEndDate.Month, dEndDate.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mDSBalances = dsInput
        mFYMonth = FYSTartMonth
        MyBase.Landscape = True

        MyBase.Landscape = True

    End Sub

#End Region

    ''' <summary>
    ''' Entry point. It builds the cost center list and each center's date ranges, then parses the
    ''' data and renders the HTML. If either later step fails it returns False with erMsg set.
    ''' RunHTMLReport and AddTheadSection depend on the objects and mPostingStart set here, so the
    ''' order of these steps matters.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        mCostCenters = New List(Of ComboObj)
        Dim iCountCenters As New List(Of Integer)
        ' ID 0 is added first, so the None entry always heads the list and is the first section in
        ' the output order.
        mCostCenters.Add(New ComboObj(0, "None"))
        For Each row As DataRow In mDSBalances.Tables("CostCenters").Rows
            Dim iCostCenterID As Integer = iNull(row("CostCenterID"))
            Dim sCostCenterName As String = sNull(row("CostCenterName"))

            Dim NewCC As New ComboObj(iCostCenterID, sCostCenterName)
            ' iCountCenters records the IDs already taken from the table, so a cost center ID
            ' listed on several rows is added once. The name on the first row seen for that ID is
            ' kept.
            If iCountCenters.Contains(NewCC.ID) = False Then
                iCountCenters.Add(NewCC.ID)
                mCostCenters.Add(NewCC)
            End If
        Next



        mCostCenterObjects = New List(Of PELRAVELCostCenterObject)
        For Each cc As ComboObj In mCostCenters
            ' set the date range
            Dim sCurrentMonth As Integer
            ' The fiscal year starts in the end date's year unless the fiscal start month is later
            ' than the end month; in that case it started the year before. Example: end month 3
            ' and mFYMonth 7 give 7 > 3, so the ranges begin on day 1 of month 7 of the previous
            ' year. With end month 9, month 7 stays in the end year.
            sCurrentMonth = mPostingEnd.Year
            Dim iMonth As Integer
            iMonth = mPostingEnd.Month
            If mFYMonth > mPostingEnd.Month Then
                sCurrentMonth = mPostingEnd.Year - 1
            End If

            Dim dstartdate As Date
            dstartdate = New Date(sCurrentMonth, mFYMonth, 1, 0, 0, 0)

            dstartdate.AddMinutes(-1)
            ' mPostingStart is overwritten with the fiscal year start on each pass. The value is
            ' the same for every cost center, and AddTheadSection relies on it for its header
            ' dates.
            mPostingStart = dstartdate


            Dim startDate As Date = mPostingStart
            Dim newCCObject As PELRAVELCostCenterObject = New PELRAVELCostCenterObject(cc.ID, cc.Text)
            ' Builds twelve consecutive ranges, each running from the first of a month to the day
            ' before the first of the next. Example: a start on day 1 of month 7 gives month 7
            ' days 1 to 31, then month 8, and so on through month 6 of the following year. A
            ' range's position in ARDateRanges is the period index used to name the Balances and
            ' Budgeted tables and to find the matching SummaryObject.
            For i As Integer = 0 To 11
                Dim DR As New DateRangeObject(startDate, startDate.AddMonths(1).AddDays(-1))
                ' add it to the object
                newCCObject.ARDateRanges.Add(DR)
                startDate = startDate.AddMonths(1)
            Next
            mCostCenterObjects.Add(newCCObject)
        Next
        If ParseOutData(mbShowAccountNumber, erMsg) = False Then Return False


        If RunHTMLReport(erMsg) = False Then Return False

        Return True

    End Function

    ''' <summary>
    ''' Fills each cost center object from the DataSet. For each object it builds Expense and
    ''' ReserveExpense primary types, each with one Period holder. It collects the outflow accounts
    ''' and their parents, then for each month records actual balances, budget amounts and summary
    ''' totals. Last, it adds accounts that appear only in the year-to-date table. Any exception
    ''' ends the whole run, with erMsg set and False returned.
    ''' </summary>
    Private Function ParseOutData(bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean

        Try
            For Each ccObject As PELRAVELCostCenterObject In mCostCenterObjects
                ' Reset on every call, so the twelve monthly summaries are appended fresh and line
                ' up index for index with ARDateRanges.
                ccObject.ARSummaryObjects = New ArrayList


                ' parse the column header out into the primary types with their subtotals
                ' Income Statement 
                ccObject.Expense = New PELRAVELPrimaryType("Expense")
                ccObject.ReserveExpense = New PELRAVELPrimaryType("Reserve Expense")
                ' Each primary type gets exactly one PELRAVELObject, named Period, with ID 0.
                ' Later code always takes the first entry of CostCenters, so every account of a
                ' type lands in this one holder. AddPrimaryObjSection therefore sees a count of
                ' one and draws no subtotal columns.
                Dim ob As New PELRAVELObject
                ob.CostCenterID = 0
                ob.CostCenterName = "Period"
                ccObject.Expense.CostCenters.Add(ob)

                ob = New PELRAVELObject
                ob.CostCenterID = 0
                ob.CostCenterName = "Period"
                ccObject.ReserveExpense.CostCenters.Add(ob)

                ' The ytdBalances table is shared by all cost centers. Its Used flag, set to 1,
                ' marks year-to-date rows already consumed so that later lookups filtered on Used
                ' IS NULL skip them.
                If Not mDSBalances.Tables("ytdBalances").Columns.Contains("Used") Then
                    mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))
                End If
                Dim sResBal As New ArrayList
                For Each DR As DateRangeObject In ccObject.ARDateRanges
                    ' Monthly actuals live in tables named Balances plus the range index, from
                    ' Balances0 to Balances11. A month with no such table is skipped here and in
                    ' the later passes over actuals.
                    If mDSBalances.Tables.Contains("Balances" & ccObject.ARDateRanges.IndexOf(DR).ToString) Then
                        For Each row As DataRow In mDSBalances.Tables("Balances" & ccObject.ARDateRanges.IndexOf(DR).ToString).Select
                            If Not sResBal.Contains(iNull(row("AccountID"))) Then
                                Try
                                    If iNull(row("AccountNumber")) >= "130000" And iNull(row("AccountNumber")) <= "130499" Then
                                        sResBal.Add(iNull(row("AccountID")))
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                        Next
                    End If
                Next

                ' lstParents gathers the IDs of accounts that had activity in any month and pass
                ' IsOperatingOutflow, plus each such account's parent ID. A top-level parent
                ' therefore counts toward ExpenseActual when its own number or one of its children
                ' qualifies. The scan reads every row of each monthly table, whatever its cost
                ' center.
                Dim lstParents As New ArrayList
                For Each DR As DateRangeObject In ccObject.ARDateRanges
                    If mDSBalances.Tables.Contains("Balances" & ccObject.ARDateRanges.IndexOf(DR).ToString) Then
                        For Each row As DataRow In mDSBalances.Tables("Balances" & ccObject.ARDateRanges.IndexOf(DR).ToString).Select
                            ' A row needs both a nonzero transaction count and a nonzero balance.
                            ' An account whose postings net to zero in a month does not qualify
                            ' from that month.
                            If iNull(row("TransactionCount")) <> 0 And decNull(row("Balance")) <> 0 Then
                                If PELRAVELSharedFunctions.IsOperatingOutflow(iNull(row("AccountNumber"))) Then
                                    lstParents.Add(iNull(row("AccountID")))
                                    If iNull(row("ParentID")) <> 0 Then
                                        If Not lstParents.Contains(iNull(row("ParentID"))) Then
                                            lstParents.Add(iNull(row("ParentID")))
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next

                For Each DR As DateRangeObject In ccObject.ARDateRanges
                    ' One SummaryObject is appended per month, in range order, so
                    ' ARSummaryObjects(i) belongs to ARDateRanges(i). GenerateHTML depends on that
                    ' pairing.
                    Dim newSumObject As New SummaryObject
                    ccObject.ARSummaryObjects.Add(newSumObject)

                    ' Starting balances come from the NVP rows for this cost center whose Name is
                    ' ActualStartingBalance or BudgetStartingBalance. The same values are copied
                    ' into every month's summary, and if several rows match, the last one wins.
                    Dim nvpRow() As DataRow = mDSBalances.Tables("NVP").Select("CCID =" & iNull(ccObject.CostCenterID, 1))
                    For Each nvPDR As DataRow In nvpRow
                        If sNull(nvPDR("Name")) = "ActualStartingBalance" Then
                            newSumObject.StartingBalanceActual = decNull(nvPDR("Value"))
                        ElseIf sNull(nvPDR("Name")) = "BudgetStartingBalance" Then
                            newSumObject.StartingBalanceBudget = decNull(nvPDR("Value"))
                        End If
                    Next
                    ' set the balences in their proper location

                    'start with all balances
                    If mDSBalances.Tables.Contains("Balances" & ccObject.ARDateRanges.IndexOf(DR).ToString) Then
                        ' In the monthly tables Used is a String column. Child rows already added
                        ' into a parent are marked X.
                        If Not mDSBalances.Tables("Balances" & ccObject.ARDateRanges.IndexOf(DR).ToString).Columns.Contains("Used") Then
                            mDSBalances.Tables("Balances" & ccObject.ARDateRanges.IndexOf(DR).ToString).Columns.Add("Used", GetType(String))
                        End If
                        ' Only top-level rows of this cost center that are not yet used are taken,
                        ' sorted by category and account number. Child rows are reached through
                        ' their parent in the inner loop.
                        For Each row As DataRow In mDSBalances.Tables("Balances" & ccObject.ARDateRanges.IndexOf(DR).ToString).Select("Used IS NULL AND (ParentID = 0 OR ParentID IS NULL) AND CostCenterID = " & iNull(ccObject.CostCenterID, 1), "CategoryName, AccountNumber")
                            If iNull(row("CostCenterID")) = ccObject.CostCenterID Then
                                ' first add up any child accounts into the parent
                                For Each childRow As DataRow In mDSBalances.Tables("Balances" & ccObject.ARDateRanges.IndexOf(DR).ToString).Select("Used IS NULL AND ParentID = " & iNull(row("AccountID"), 1) & " AND CostCenterID = " & iNull(ccObject.CostCenterID, 1), "CategoryName, AccountNumber")
                                    ' The parent row itself is rewritten: its Balance and
                                    ' TransactionCount grow by each child's values. Everything
                                    ' read from the row afterwards, including the balance passed
                                    ' to CreateCCChildAccount, is therefore the rolled-up figure.
                                    ' Marking the child X keeps it from being added a second time.
                                    ' Example: a parent of 100 with children of 40 and 10 becomes
                                    ' 150.
                                    row("Balance") += decNull(childRow("Balance"))
                                    row("TransactionCount") += iNull(childRow("TransactionCount"))
                                    childRow("Used") = "X"
                                Next

                                ' income balance sheet items
                                If PELRAVELSharedFunctions.IsOperatingInFlow(iNull(row("AccountNumber"))) = True Then
                                    ' The month's inflow actual sums the rolled-up balances of
                                    ' top-level accounts that pass IsOperatingInFlow.
                                    newSumObject.InflowActual += decNull(row("Balance"))
                                End If

                                ' Expense actual is chosen by membership in lstParents, built
                                ' above, rather than by account type.
                                If lstParents.Contains(iNull(row("AccountID"))) Then
                                    newSumObject.ExpenseActual += decNull(row("Balance"))
                                End If
                                ' if there are any items in the period 

                                Dim dBalance As Decimal = decNull(row("Balance"))
                                Dim dYTDBalance As Decimal = 0
                                Dim iTransactionCount As Integer = iNull(row("TransactionCount"))
                                ' if there is anything at all in YTD get the balance and the transaction count so we can add that up for the account balance summary
                                For Each rowytd As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & iNull(row("AccountID")) & " AND CostCenterID = " & iNull(ccObject.CostCenterID, 1))
                                    dYTDBalance = decNull(rowytd("Balance"))
                                    iTransactionCount += iNull(rowytd("TransactionCount"))
                                    rowytd("Used") = 1
                                    For Each childrowytd As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(row("AccountID")) & " AND CostCenterID = " & iNull(ccObject.CostCenterID, 1))
                                        dYTDBalance += decNull(childrowytd("Balance"))
                                        iTransactionCount += iNull(childrowytd("TransactionCount"))
                                        childrowytd("Used") = 1
                                    Next
                                Next

                                ' An account is placed only if it has at least one transaction
                                ' across the month and year to date, and a nonzero month or
                                ' year-to-date balance. Balance sheet types, and types that are
                                ' neither expense nor reserve expense, stay out of the detail.
                                ' They may still have counted in the summary totals above.
                                If iTransactionCount > 0 And (dBalance <> 0 Or dYTDBalance <> 0) Then
                                    If Not IsBalanceSheetItem(sNull(row("AccountType"))) Then
                                        Dim currentPrimType As PELRAVELPrimaryType = Nothing
                                        If IsExpense(sNull(row("AccountType"))) Then
                                            currentPrimType = ccObject.Expense
                                        ElseIf IsReserveExpense(sNull(row("AccountType"))) Then
                                            currentPrimType = ccObject.ReserveExpense
                                        End If

                                        If Not currentPrimType Is Nothing Then
                                            ' GetCategory receives the row before the amounts are
                                            ' stored. AddPrimaryObjSection later walks the type's
                                            ' Categories and AccountTypes for rows and looks up
                                            ' amounts among the Period holder's ChildAccounts by
                                            ' AccountID.
                                            currentPrimType.GetCategory(row)
                                            Dim currentIncomePELRAVELObject As PELRAVELObject = Nothing
                                            ' Takes the first holder only, which is the single
                                            ' Period object added at the top of this method.
                                            For Each ob In currentPrimType.CostCenters
                                                currentIncomePELRAVELObject = ob
                                                Exit For
                                            Next
                                            If Not currentIncomePELRAVELObject Is Nothing Then
                                                Dim CurrentAccount As PELRAVELAccount = Nothing
                                                ' An account already placed, for an earlier month or
                                                ' by a budget pass, gets a period amount for this
                                                ' index. Otherwise a new child account is created,
                                                ' holding this month's balance and the year-to-date
                                                ' balance found above.
                                                CurrentAccount = currentIncomePELRAVELObject.GetChildAccount(iNull(row("AccountID")))

                                                If Not CurrentAccount Is Nothing Then
                                                    Dim PA As New PELRAVELPeriodAmounts
                                                    PA = CurrentAccount.GetPeriodAmount(ccObject.ARDateRanges.IndexOf(DR))
                                                    If PA Is Nothing Then
                                                        PA = New PELRAVELPeriodAmounts
                                                        PA.PeriodIndex = ccObject.ARDateRanges.IndexOf(DR)
                                                        PA.Total = dBalance
                                                        CurrentAccount.PeriodAmounts.Add(PA)
                                                    Else
                                                        ' Only Total is set, so a BudgetTotal already stored
                                                        ' for this period is kept.
                                                        PA.Total = dBalance
                                                    End If
                                                Else
                                                    currentIncomePELRAVELObject.ChildAccounts.Add(CreateCCChildAccount(row, dBalance, dYTDBalance, 0, bShowAccountNumber, ccObject.ARDateRanges.IndexOf(DR)))
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If

                    ' The budget tables, Budgeted0 to Budgeted11, are read without an existence
                    ' check, so each one must be present. A missing table throws, and ParseOutData
                    ' returns False with the message.
                    For Each row As DataRow In mDSBalances.Tables("Budgeted" & ccObject.ARDateRanges.IndexOf(DR).ToString).Select("(ParentID = 0  OR ParentID IS NULL) AND CostCenterID = " & iNull(ccObject.CostCenterID, 1), "CategoryName, AccountNumber")
                        ' The budget for a top-level account is its own BudgetedAmount plus that
                        ' of each of its children in this cost center. Example: a parent of 300
                        ' with children of 50 and 25 gives 375.
                        Dim dBUDBalance As Decimal = decNull(row("BudgetedAmount"))
                        ' Child rows contribute their BudgetedAmount, as the parent
                        ' does.
                        For Each rowytd As DataRow In mDSBalances.Tables("Budgeted" & ccObject.ARDateRanges.IndexOf(DR).ToString).Select("ParentID = " & iNull(row("AccountID"), 0) & " AND CostCenterID = " & iNull(ccObject.CostCenterID, 1))
                            dBUDBalance += decNull(rowytd("BudgetedAmount"))
                        Next

                        ' Summary budgets are sorted by IsExpense, then IsIncome. A type matching
                        ' neither adds nothing to the month's budget totals.
                        If IsExpense(sNull(row("AccountType"))) Then
                            newSumObject.ExpenseBudget += dBUDBalance
                        ElseIf IsIncome(sNull(row("AccountType"))) Then
                            newSumObject.InflowBudget += dBUDBalance
                        End If


                        If IsBalanceSheetItem(sNull(row("AccountType"))) = False Then
                            Dim currentPrimType As PELRAVELPrimaryType = Nothing
                            If IsExpense(sNull(row("AccountType"))) Then
                                currentPrimType = ccObject.Expense
                            ElseIf IsReserveExpense(sNull(row("AccountType"))) Then
                                currentPrimType = ccObject.ReserveExpense
                            End If

                            If Not currentPrimType Is Nothing Then
                                currentPrimType.GetCategory(row)
                                Dim currentIncomePELRAVELObject As PELRAVELObject = Nothing
                                For Each ob In currentPrimType.CostCenters
                                    currentIncomePELRAVELObject = ob
                                    Exit For
                                Next
                                If Not currentIncomePELRAVELObject Is Nothing Then
                                    Dim CurrentAccount As PELRAVELAccount = Nothing
                                    CurrentAccount = currentIncomePELRAVELObject.GetChildAccount(iNull(row("AccountID")))

                                    If Not CurrentAccount Is Nothing Then
                                        Dim PA As New PELRAVELPeriodAmounts
                                        PA = CurrentAccount.GetPeriodAmount(ccObject.ARDateRanges.IndexOf(DR))
                                        ' Setting only BudgetTotal keeps any actual Total already
                                        ' stored for this month. A new account created in the Else
                                        ' branch holds zero actual and zero year to date.
                                        If PA Is Nothing Then
                                            PA = New PELRAVELPeriodAmounts
                                            PA.PeriodIndex = ccObject.ARDateRanges.IndexOf(DR)
                                            PA.BudgetTotal = dBUDBalance
                                            CurrentAccount.PeriodAmounts.Add(PA)
                                        Else
                                            PA.BudgetTotal = dBUDBalance
                                        End If
                                    Else
                                        currentIncomePELRAVELObject.ChildAccounts.Add(CreateCCChildAccount(row, 0, 0, dBUDBalance, bShowAccountNumber, ccObject.ARDateRanges.IndexOf(DR)))
                                    End If
                                End If
                            End If
                        End If
                    Next
                Next


                ' now lets handle the YTD for the Year
                For Each row As DataRow In mDSBalances.Tables("ytdBalances").Select("(ParentID = 0 OR ParentID IS NULL) AND Used IS NULL AND CostCenterID = " & iNull(ccObject.CostCenterID, 1), "CategoryName, AccountNumber")
                    Dim dBalance As Decimal = decNull(row("Balance"))
                    Dim iTransactionCount As Integer = iNull(row("TransactionCount"))
                    ' Like the child select in the monthly pass, this one is filtered by
                    ' cost center.
                    For Each childrowytd As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & iNull(row("AccountID")) & " AND CostCenterID = " & iNull(ccObject.CostCenterID, 1))
                        dBalance += decNull(childrowytd("Balance"))
                        iTransactionCount += iNull(childrowytd("TransactionCount"))
                    Next
                    ' Only the transaction count is checked here, so an account with activity that
                    ' nets to zero is still added, with a zero year-to-date total.
                    If iTransactionCount > 0 Then

                        ' push it into the correct primary type structure - Income Statement
                        If IsBalanceSheetItem(sNull(row("AccountType"))) = False Then

                            Dim currentPrimType As PELRAVELPrimaryType = Nothing
                            If IsExpense(sNull(row("AccountType"))) Then
                                currentPrimType = ccObject.Expense
                            ElseIf IsReserveExpense(sNull(row("AccountType"))) Then
                                currentPrimType = ccObject.ReserveExpense
                            End If

                            If Not currentPrimType Is Nothing Then
                                currentPrimType.GetCategory(row)

                                Dim currentIncomePELRAVELObject As PELRAVELObject = Nothing
                                For Each ob In currentPrimType.CostCenters
                                    currentIncomePELRAVELObject = ob
                                    Exit For
                                Next
                                If Not currentIncomePELRAVELObject Is Nothing Then
                                    currentIncomePELRAVELObject.ChildAccounts.Add(CreateYTDCCChildAccount(row, dBalance, bShowAccountNumber))
                                End If
                            End If
                        End If
                    End If
                Next

            Next






        Catch ex As Exception
            ' Any failure in the parse, such as a missing table or column, ends the whole run
            ' here.
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Any exception is passed on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, YTDTotBalance As Decimal, ByVal BudgetAmount As Decimal, bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As PELRAVELAccount

        ' Builds a new account for one month. The actual and year-to-date balances go on the
        ' account, and a single period amount records the actual, the budget and the period index.
        ' CostCenterID is always 0, matching the single Period holder the account is added to.
        ' Callers pass zeros for figures they do not have; the budget pass, for example, passes
        ' zero actual and zero year to date.
        Try

            Dim ChildAcct As PELRAVELAccount = New PELRAVELAccount(bShowAccountNumber)
            ChildAcct.AccountID = iNull(dr("AccountID"), 0)
            ChildAcct.AccountName = sNull(dr("AccountName"))
            ChildAcct.AccountNumber = sNull(dr("AccountNumber"))
            ChildAcct.CostCenterID = 0

            ChildAcct.Total = TotBalance
            ChildAcct.YTDTotal = YTDTotBalance

            Dim PA As New PELRAVELPeriodAmounts
            PA.Total = TotBalance
            PA.BudgetTotal = BudgetAmount
            PA.PeriodIndex = PeriodIndex
            ChildAcct.PeriodAmounts.Add(PA)

            Return ChildAcct
        Catch ex As Exception
            Throw
        End Try


    End Function

    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, bShowAccountNumber As Boolean) As PELRAVELAccount

        ' Builds an account that carries only a year-to-date total and adds no period amounts, so
        ' it holds no monthly figures.
        Try
            Dim ChildAcct As PELRAVELAccount = New PELRAVELAccount(bShowAccountNumber)
            ChildAcct.AccountID = iNull(dr("AccountID"), 0)
            ChildAcct.AccountName = sNull(dr("AccountName"))
            ChildAcct.AccountNumber = sNull(dr("AccountNumber"))
            ChildAcct.CostCenterID = 0
            ChildAcct.YTDTotal = totBalance


            Return ChildAcct
        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Assembles the complete XHTML page into mHTML: the style sheet first, then one GenerateHTML
    ''' block per cost center that has something to show. On any error it returns False with erMsg
    ''' set, and mHTML is not assigned.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try

            Dim sb As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=" & Chr(34) & "http://www.w3.org/1999/xhtml" & Chr(34) & ">")
            sb.Append("<head><title>")
            sb.Append(Me.ReportTitle)
            sb.Append("</title>")
            sb.Append("<script language=" & Chr(34) & "javascript" & Chr(34) & " type=" & Chr(34) & "text/javascript" & Chr(34) & "> ")
            sb.Append("</script>")
            sb.Append("</head>")
            sb.Append("<body>")
            ' The class names defined here, such as account, lrBorders, endlrBorders, monthheader
            ' and accountheader, are the ones GenerateHTML, AddTheadSection and
            ' AddPrimaryObjSection write on cells. Renaming one means changing both sides.
            sb.Append("<style type=" & Chr(34) & "text/css" & Chr(34) & ">")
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
            ' The mso-number-format rule marks body cells as text for programs that read that
            ' property when they open the HTML.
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

            ' When printed, thead and tfoot repeat on each page and the page is set to landscape.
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
            sb.Append(vbCrLf)
            ' A paragraph of class break forces a new printed page. These paragraphs separate cost
            ' center sections, and the two sheets within one section.
            sb.Append("p.break { page-break-after: always; }")
            sb.Append(vbCrLf)

            sb.Append("</style>")
            sb.Append(vbCrLf)


            sb.Append("<table width = " & Chr(34) & "100%" & Chr(34) & " border = " & Chr(34) & "0" & Chr(34) & ">")
            sb.Append(vbCrLf)
            Dim bBreakDue As Boolean = False
            ' A cost center is rendered only when at least one month has a positive ExpenseActual,
            ' GainLossActual or InflowActual. Months with only negative or zero amounts do not
            ' qualify the section.
            For Each cc As PELRAVELCostCenterObject In mCostCenterObjects
                Dim bGenerateHtml As Boolean = False
                For Each so As SummaryObject In cc.ARSummaryObjects
                    If so.ExpenseActual > 0 Then
                        bGenerateHtml = True
                        Exit For

                    End If
                    If so.GainLossActual > 0 Then
                        bGenerateHtml = True
                        Exit For
                    End If
                    If so.InflowActual > 0 Then
                        bGenerateHtml = True
                        Exit For
                    End If
                Next
                If bGenerateHtml Then
                    ' A page break goes between rendered cost center sections only.
                    If bBreakDue Then sb.Append("<p class=" & Chr(34) & "break" & Chr(34) & ">&nbsp;</p>")
                    If GenerateHTML(sb, cc, erMsg) = False Then Return False
                    bBreakDue = True
                End If
            Next


            sb.Append("</body></html>")

            ' The finished page text is kept in mHTML.
            mHTML = sb.ToString

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Writes two sheets for one cost center into the shared builder. The first is the expense
    ''' detail from AddPrimaryObjSection; after a page break comes a summary of inflow, expense,
    ''' net, gain/loss, cash balance and more/less rows. Each sheet starts with the same
    ''' AddTheadSection header, and the summary rows come in pairs, budget on top and actual below,
    ''' as the header's legend says.
    ''' </summary>
    Private Function GenerateHTML(ByRef HTML As System.Text.StringBuilder, ByVal cCenter As PELRAVELCostCenterObject, ByRef erMsg As String) As Boolean

        Try
            Dim bReg As Boolean = True
            Dim bExp As Boolean = True
            Dim bRes As Boolean = True

            HTML.Append("<tr><td>")
            HTML.Append("<table width=" & Chr(34) & "100%" & Chr(34) & " class=" & Chr(34) & "bodyStyle" & Chr(34) & " border=" & Chr(34) & "0" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " cellpadding=" & Chr(34) & "2" & Chr(34) & ">")

            ' With twelve ranges this is 27 columns: the account column, a value column and a
            ' spacer column per month, and the year-to-date and over/under columns. The literal
            ' colspan of 24 used on the spacer rows matches exactly twelve months.
            Dim totColumnCount As Integer = (cCenter.ARDateRanges.Count * 2) + 3 ' (3 for account and subtotal and gap)
            Dim col1Width As String = Chr(34) & "18%" & Chr(34)
            ' The month value columns share 72% of the width. With twelve ranges each is
            ' Math.Round(72 / 12, 2) = 6, written as 6%, beside the 18% account column.
            Dim standardColWid As String = Chr(34) & Math.Round(72 / cCenter.ARDateRanges.Count, 2).ToString & "%" & Chr(34)

            AddTheadSection(HTML, totColumnCount, cCenter)

            ' **************************************************************
            'add Expense section

            If AddPrimaryObjSection(cCenter.Expense, HTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bReg, bExp, bRes, erMsg, cCenter) = False Then Return False


            ' end table
            HTML.Append("</table>")
            HTML.Append(vbCrLf)
            HTML.Append("</td></tr>")
            HTML.Append("</table>")
            HTML.Append(vbCrLf)


            'Adding a page break so the other section is on the back of the SA
            HTML.Append("<p class=" & Chr(34) & "break" & Chr(34) & ">&nbsp;</p>")

            HTML.Append("<table width = " & Chr(34) & "100%" & Chr(34) & " border = " & Chr(34) & "0" & Chr(34) & ">")
            HTML.Append(vbCrLf)
            HTML.Append("<tr><td>")
            HTML.Append("<table width=" & Chr(34) & "100%" & Chr(34) & " class=" & Chr(34) & "bodyStyle" & Chr(34) & " border=" & Chr(34) & "0" & Chr(34) & " cellspacing=" & Chr(34) & "0" & Chr(34) & " cellpadding=" & Chr(34) & "2" & Chr(34) & ">")

            ''''''''''''''''''''''''''''''''''''''Sub-account''''''''''''''''''''''''''''
            AddTheadSection(HTML, totColumnCount, cCenter)

            ''''''''''''''''''''''''''''''''''''''Inflow''''''''''''''''''''''''''''

            Dim budgetPercent As Decimal = 0
            Dim bgmd As Decimal
            Dim bgmdPercent As Decimal
            Dim bIsIncomeBalance As Boolean = True


            ' bgmd is the year's inflow actual as displayed. A month's InflowActual is added
            ' unchanged when it equals that month's budget and is negated otherwise. Example: a
            ' budget of 100 with an actual of -80 adds 80, and a budget of 0 with an actual of 0
            ' adds 0.
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))


                If SO.InflowBudget = SO.InflowActual Then
                    bgmd += SO.InflowActual
                Else
                    bgmd += SO.InflowActual * -1
                End If
            Next

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<th align=" & Chr(34) & "left" & Chr(34) & " width=")
            HTML.Append(col1Width)
            HTML.Append("></th>") 'account column
            HTML.Append(vbCrLf)


            For Each DR As DateRangeObject In cCenter.ARDateRanges
                HTML.Append("<th align=" & Chr(34) & "right" & Chr(34) & " width=")
                HTML.Append(standardColWid)
                HTML.Append("></th>")
                HTML.Append(vbCrLf)
                HTML.Append("<th align=" & Chr(34) & "right" & Chr(34) & " width=" & Chr(34) & "2px" & Chr(34) & "></th>")
                HTML.Append(vbCrLf)
            Next

            HTML.Append("<th width=")
            HTML.Append(standardColWid)
            HTML.Append("></th>")
            HTML.Append(vbCrLf)
            HTML.Append("<th width = " & Chr(34) & "2" & Chr(34) & "></th>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)

            'Adding Inflow row
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)

            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & " width=")
            HTML.Append(col1Width)
            HTML.Append(">Inflow</td>")
            HTML.Append(vbCrLf)

            Dim numBudget As Decimal = 0
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))

                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & " width=" & standardColWid.ToString & ">")
                HTML.Append(FormatCurrency(SO.InflowBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td width=" & Chr(34) & "2px" & Chr(34) & ">&nbsp;</td>")
                HTML.Append(vbCrLf)

                numBudget += SO.InflowBudget

            Next
            Dim diffTot As Decimal = 0
            Dim percentTot As Decimal = 0

            ' With bIsIncomeBalance True, diffTot = -(numBudget - bgmd). Example: numBudget 1200
            ' and bgmd 1000 give -200, and percentTot is -200 / 1200, shown as -16.67%. A yearly
            ' budget of zero or less forces the percent to 0 instead of dividing. budgetPercent
            ' keeps -200 for the More/Less total.
            diffTot = (numBudget - bgmd) * IIf(bIsIncomeBalance, -1, 1)

            If numBudget > 0 Then
                percentTot = diffTot / numBudget
            Else
                percentTot = 0
            End If
            budgetPercent = IIf(bIsIncomeBalance, diffTot, diffTot * -1)

            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">")
            HTML.Append(FormatCurrency(numBudget, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">")

            HTML.Append(FormatCurrency(IIf(bIsIncomeBalance, diffTot, diffTot * -1), 2))

            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)


            HTML.Append("<tr>")
            HTML.Append(vbCrLf)

            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))

                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & " width=" & standardColWid.ToString & ">")

                ' Uses the same sign rule as bgmd above, so the monthly cells match the yearly
                ' actual shown at the end of the row.
                If SO.InflowActual = SO.InflowBudget Then
                    HTML.Append(FormatCurrency(SO.InflowActual, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                Else
                    HTML.Append(FormatCurrency(SO.InflowActual * -1, 2))
                    HTML.Append("</td>")
                    HTML.Append(vbCrLf)

                End If
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)

            Next
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">")
            HTML.Append(FormatCurrency(bgmd, 2))
            HTML.Append("</td>")

            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">")
            HTML.Append(FormatPercent(IIf(bIsIncomeBalance, percentTot, percentTot * -1), 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")

            HTML.Append(vbCrLf)

            HTML.Append("</tr>")

            HTML.Append("<tr><td class=" & Chr(34) & "account" & Chr(34) & " width=")
            HTML.Append(col1Width)
            HTML.Append(">&nbsp;</td>")
            ' Blank separator row. The 24 columns cover the twelve month/spacer pairs between the
            ' account cell and the two total cells.
            HTML.Append("<td colspan=" & Chr(34) & "24" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("</tr>")


            ''''''''''''''''''''''''''''''''''''''Expense''''''''''''''''''''''''''''

            bIsIncomeBalance = False

            ' From here bIsIncomeBalance is False, so expense figures keep their sign.
            ' bgExpenceActual is the year's ExpenseActual total, summed as stored.
            Dim bgExpenceActual As Decimal = 0
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))

                bgExpenceActual += (SO.ExpenseActual)
            Next

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">Expense</td>")
            HTML.Append(vbCrLf)

            Dim budgetNum As Decimal = 0
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))
                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                HTML.Append(FormatCurrency(SO.ExpenseBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)

                budgetNum += (SO.ExpenseBudget)

            Next
            Dim diffTotExp As Decimal = 0
            Dim percentTotExp As Decimal = 0

            diffTotExp = (budgetNum + bgExpenceActual) - IIf(bIsIncomeBalance, bgExpenceActual * -1, bgExpenceActual)

            ' diffTotExp is the yearly budget minus the yearly actual. Example: a budget of 1200
            ' and an actual of 900 give 300, a percent of 300 / 1200 = 25.00%, and bgmdPercent =
            ' -300 for the More/Less total.
            diffTotExp = (budgetNum) - IIf(bIsIncomeBalance, bgExpenceActual * -1, bgExpenceActual)

            If budgetNum > 0 Then
                percentTotExp = diffTotExp / budgetNum
            Else
                percentTotExp = 0
            End If
            bgmdPercent = IIf(bIsIncomeBalance, diffTotExp, diffTotExp * -1)


            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">")
            HTML.Append(FormatCurrency(budgetNum, 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">")
            HTML.Append(FormatCurrency(IIf(bIsIncomeBalance, diffTotExp * -1, diffTotExp), 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            HTML.Append("</tr>")
            HTML.Append(vbCrLf)

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)

            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))
                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                HTML.Append(FormatCurrency(SO.ExpenseActual, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">")
            HTML.Append(FormatCurrency(bgExpenceActual, 2))
            HTML.Append("</td>")
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">")
            HTML.Append(FormatPercent(IIf(bIsIncomeBalance, percentTotExp * -1, percentTotExp), 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")

            HTML.Append("<tr><td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td colspan=" & Chr(34) & "24" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("</tr>")

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">Net</td>")
            HTML.Append(vbCrLf)

            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))
                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                ' NetBudget and NetActual are read from each month's SummaryObject as they stand,
                ' and their year-to-date cells are left blank.
                HTML.Append(FormatCurrency(SO.NetBudget, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)

            HTML.Append("</tr>")

            HTML.Append(vbCrLf)

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)

            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))
                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")
                HTML.Append(FormatCurrency(SO.NetActual, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)
            Next
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)

            HTML.Append("</tr>")

            HTML.Append(vbCrLf)

            HTML.Append("</tr>")

            HTML.Append("<tr><td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td colspan=" & Chr(34) & "24" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("</tr>")
            ''''''''''''''''''''''''''''''''''''''Gain/Loss''''''''''''''''''''''''''''
            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">Gain/Loss</td>")
            HTML.Append(vbCrLf)
            Dim runningTotBudgetBG As Decimal = 0
            Dim runningTotAcctBG As Decimal = 0
            ' Gain/Loss budget is the running total of NetBudget, written back into each
            ' SummaryObject as GainLossBudget. Example: monthly nets of 100, -50 and 30 show 100,
            ' 50 and 80.
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))
                runningTotBudgetBG += SO.NetBudget
                SO.GainLossBudget = runningTotBudgetBG

                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")

                HTML.Append(FormatCurrency(SO.GainLossBudget, 2))

                HTML.Append("</td>")
                HTML.Append(vbCrLf)

                HTML.Append("<td>&nbsp;</td>")

                HTML.Append(vbCrLf)

            Next
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)

            HTML.Append("</tr>")

            HTML.Append(vbCrLf)

            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)
            ' Same running total for NetActual, stored as GainLossActual on each month's summary.
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))
                runningTotAcctBG += SO.NetActual
                SO.GainLossActual = runningTotAcctBG


                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")

                HTML.Append(FormatCurrency(SO.GainLossActual, 2))
                HTML.Append("</td>")
                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)

            Next
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)

            HTML.Append("</tr>")

            HTML.Append(vbCrLf)
            HTML.Append("</tr>")
            HTML.Append("<tr><td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td colspan=" & Chr(34) & "24" & Chr(34) & ">&nbsp;</td>")

            ' The year-to-date column of this row and the rows below holds the words Position,
            ' Different, Than, Expected and by. Read downward, they label the figure printed
            ' beside by.
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">Position</td>")
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("</tr>")


            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">Cash</td>")
            HTML.Append(vbCrLf)

            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))

                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")

                ' The cash balance and More/Less figures are read from each SummaryObject as they
                ' stand.
                HTML.Append(FormatCurrency(SO.CashBalanceBudget, 2))

                HTML.Append("</td>")

                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)

            Next
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">Different</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")

            HTML.Append(vbCrLf)


            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">Balance</td>")
            HTML.Append(vbCrLf)

            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))

                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")

                HTML.Append(FormatCurrency(SO.CashBalanceActual, 2))

                HTML.Append("</td>")

                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>" & vbCrLf)

            Next
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">Than</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)
            HTML.Append("</tr>")

            HTML.Append(vbCrLf)

            HTML.Append("</tr>")

            HTML.Append("<tr><td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td colspan=" & Chr(34) & "24" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">Expected</td>")
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("</tr>")


            HTML.Append("<tr>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">More/Less</td>")
            HTML.Append(vbCrLf)

            For Each DR As DateRangeObject In cCenter.ARDateRanges
                Dim SO As SummaryObject = cCenter.ARSummaryObjects.Item(cCenter.ARDateRanges.IndexOf(DR))

                HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")

                HTML.Append(FormatCurrency(SO.MoreLess, 2))

                HTML.Append("</td>")

                HTML.Append(vbCrLf)
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append(vbCrLf)

            Next
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">by</td>")

            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">")
            ' The More/Less total is (bgmdPercent * -1) - (budgetPercent * -1), which works out to
            ' diffTotExp + (bgmd - numBudget). Example: an expense budget of 1200 with an actual
            ' of 900 gives 300, and an inflow budget of 1200 with a displayed actual of 1000 gives
            ' -200, so 100 is shown.
            HTML.Append(FormatCurrency((bgmdPercent * -1) - (budgetPercent * -1), 2))
            HTML.Append("</td>")
            HTML.Append(vbCrLf)

            HTML.Append("</tr>")

            HTML.Append(vbCrLf)

            HTML.Append("</tr>")


            HTML.Append("<tr><td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td colspan=" & Chr(34) & "24" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
            HTML.Append("</tr>")
            ''End table
            HTML.Append("</table>")
            HTML.Append(vbCrLf)
            HTML.Append("</td></tr>")
            'End table

            HTML.Append("</table>")
            HTML.Append(vbCrLf)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Writes the shared table header and footer for one cost center sheet. The starting balances
    ''' are read again from NVP for this cost center, and the name falls back to None for ID 0. The
    ''' date beside the balances is one minute before mPostingStart, which is the last day of the
    ''' month before the fiscal year begins, so RunReport must already have set it.
    ''' </summary>
    Private Sub AddTheadSection(ByRef HTML As System.Text.StringBuilder, ByVal totColumnCount As Integer, ByVal cCenter As PELRAVELCostCenterObject)

        Dim sCostCenterName As String = ""
        Dim dBudgetBeg As Decimal = 0
        Dim dActualBeg As Decimal = 0
        For Each row As DataRow In mDSBalances.Tables("NVP").Select("CCID = " & iNull(cCenter.CostCenterID, 1))
            If sNull(row("Name")) = "ActualStartingBalance" Then
                dActualBeg = decNull(row("Value"))
            ElseIf sNull(row("Name")) = "BudgetStartingBalance" Then
                dBudgetBeg = decNull(row("Value"))

            End If
        Next

        If cCenter.CostCenterID = 0 Then
            sCostCenterName = "None"
        Else
            sCostCenterName = cCenter.CostCenterName
        End If

        HTML.Append("<thead>")
        HTML.Append("<tr>")
        HTML.Append("<td colspan = 3>&nbsp;</td>")
        ' The top rows span 3 + (totColumnCount - 7) + 4 columns; with 27 columns that is 3 + 20 +
        ' 4 = 27, matching the body width.
        HTML.Append("<td class=" & Chr(34) & "header" & Chr(34) & "  colspan=" & Chr(34) & (totColumnCount - 7).ToString & Chr(34) & ">")
        HTML.Append(mClientName)
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=" & Chr(34) & "4" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">&nbsp;</td>")
        HTML.Append("</tr>")

        HTML.Append("<tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan = 3>Top line is budget</td>")
        HTML.Append("<td class=" & Chr(34) & "header" & Chr(34) & "  colspan=" & Chr(34) & (totColumnCount - 7).ToString & Chr(34) & ">")
        HTML.Append("Budget Projection Report - " & "[" & sCostCenterName & "] ")
        HTML.Append("</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=" & Chr(34) & "4" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">Cash Balance Est " & mPostingStart.AddMinutes(-1).ToShortDateString & "  " & FormatCurrency(dBudgetBeg, 2) & "</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")

        HTML.Append(vbCrLf)
        HTML.Append("<tr>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=" & Chr(34) & "3" & Chr(34) & ">Bottom line is actual</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=" & Chr(34) & "header" & Chr(34) & " colspan=" & Chr(34) & (totColumnCount - 7).ToString & Chr(34) & ">Prepared on: " & Date.Today.ToShortDateString & "</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td colspan=" & Chr(34) & "4" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">Cash Balance Act " & mPostingStart.AddMinutes(-1).ToShortDateString & "  " & FormatCurrency(dActualBeg, 2) & "</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")

        HTML.Append(vbCrLf)
        HTML.Append("<tr><td colspan=" & Chr(34) & totColumnCount.ToString & Chr(34) & ">&nbsp;</td></tr>")
        HTML.Append(vbCrLf)


        ' we have columns for "Account", followed by the periods, followed by the year to date
        HTML.Append("<tr class=" & Chr(34) & "outerborder" & Chr(34) & ">")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=" & Chr(34) & "accountheader" & Chr(34) & ">Account</td>")
        HTML.Append(vbCrLf)

        ' Each range gets its label from DateRangeString plus a blank spacer column, mirroring the
        ' value/spacer pairs of the body rows.
        For Each DR As DateRangeObject In cCenter.ARDateRanges
            HTML.Append("<td class=" & Chr(34) & "monthheader" & Chr(34) & ">")
            HTML.Append(DR.DateRangeString)
            HTML.Append("</td>")
            HTML.Append(vbCrLf)
            HTML.Append("<td class=" & Chr(34) & "monthheader" & Chr(34) & ">&nbsp;</td>")
            HTML.Append(vbCrLf)
        Next
        'this would be the YTD 
        HTML.Append("<td class=" & Chr(34) & "altheader" & Chr(34) & ">Yr To Date</td>")
        HTML.Append(vbCrLf)
        HTML.Append("<td class=" & Chr(34) & "endheader" & Chr(34) & ">Over/Under</td>")
        HTML.Append(vbCrLf)
        HTML.Append("</tr>")
        HTML.Append(vbCrLf)
        HTML.Append("</thead>")

        HTML.Append(vbCrLf)
        ' The footer row draws the bottom border, and with the print style it repeats at the foot
        ' of each printed page.
        HTML.Append("<tfoot>")
        HTML.Append("</tr>")
        HTML.Append("<tr><td class=" & Chr(34) & "accountb" & Chr(34) & ">&nbsp;</td>")

        HTML.Append("<td class=" & Chr(34) & "bbBorders" & Chr(34) & " colspan=" & Chr(34) & "24" & Chr(34) & ">&nbsp;</td>")
        HTML.Append("<td class=" & Chr(34) & "lrbBorders" & Chr(34) & ">&nbsp;</td>")
        HTML.Append("<td class=" & Chr(34) & "endlrbBorders" & Chr(34) & ">&nbsp;</td>")

        HTML.Append("</tr>")

        HTML.Append("</tfoot>")

    End Sub

    ''' <summary>
    ''' Writes the detail rows of one primary type: a category heading, then two rows per account
    ''' type, budget above actual, each with a yearly total and an over/under figure. Amounts are
    ''' found by matching the account type's AccountID against the child accounts of the type's
    ''' holders and looking up the period amount by range index.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As PELRAVELPrimaryType, ByRef HTML As System.Text.StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String, ByVal cCenter As PELRAVELCostCenterObject) As Boolean

        Try

            ' Subtotal columns for individual holders appear only when there is more than one
            ' holder. ParseOutData gives each type a single Period holder, so its output has none.
            Dim bHasSubtotals As Boolean = (PrimObj.CostCenters.Count > 1)
            Dim bIsIncomeBalance As Boolean = False
            ' A type whose name contains "income", in any case, has its actual figures
            ' sign-flipped for display. Expense and Reserve Expense do not.
            If PrimObj.Name.Trim.ToLower.Contains("income") Then bIsIncomeBalance = True

            ' this would be a column for each costcenter - add up to the total
            ' add the header

            HTML.Append("<tr>")
            HTML.Append("<th align=" & Chr(34) & "left" & Chr(34) & " width=")
            HTML.Append(col1Width)
            HTML.Append("></th>") 'account column

            'add  everything but the total
            If bHasSubtotals = True Then
                For Each ob As PELRAVELObject In PrimObj.CostCenters
                    HTML.Append("<th align=" & Chr(34) & "right" & Chr(34) & " width=")
                    HTML.Append(standardColWid)
                    HTML.Append(">")
                    HTML.Append(ob.CostCenterName)
                    HTML.Append("</th>")
                Next
            End If
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                HTML.Append("<th align=" & Chr(34) & "right" & Chr(34) & " width=")
                HTML.Append(standardColWid)
                HTML.Append("></th>")
                HTML.Append("<th align=" & Chr(34) & "right" & Chr(34) & " width=" & Chr(34) & "2px" & Chr(34) & "></th>")
            Next


            'add  the total
            HTML.Append("<th width=")
            HTML.Append(standardColWid)
            HTML.Append(">")
            HTML.Append(IIf(bHasSubtotals, "Total", ""))
            HTML.Append("</th>")


            HTML.Append("<th width = " & Chr(34) & "2" & Chr(34) & "></th>")
            'end of YTD total stuff

            If bHasSubtotals = True Then
                For Each ob As PELRAVELObject In PrimObj.CostCenters
                    HTML.Append("<th align=" & Chr(34) & "right" & Chr(34) & " width=")
                    HTML.Append(standardColWid)
                    HTML.Append(">")
                    HTML.Append(ob.CostCenterName)
                    HTML.Append("</th>")
                Next
            End If


            HTML.Append("</tr>")


            Dim runningCategoryTotal As Decimal = 0


            ' now loop through the categories

            For Each cat As PELRAVELCategory In PrimObj.Categories
                runningCategoryTotal = 0
                ' lets get the categories in the correct order
                'the accounts are sorted in the category objects
                HTML.Append("<tr><td class=" & Chr(34) & "lrCategory" & Chr(34) & " colspan=" & Chr(34) & "1" & Chr(34) & "><b>")
                HTML.Append(cat.CategoryName)
                HTML.Append("</b></td>")
                HTML.Append("<td class=" & Chr(34) & "lrCategory" & Chr(34) & " colspan=" & Chr(34) & "24" & Chr(34) & "></b></td>")
                HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
                HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")

                HTML.Append("</tr>")
                ' Account types are sorted with their own comparison before their rows are
                ' written.
                cat.AccountTypes.Sort()

                For Each acctType As PELRAVELAccountType In cat.AccountTypes

                    ' now do each account and make a row for them

                    HTML.Append("<tr>")
                    HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">")
                    HTML.Append(acctType.AccountNumber1)
                    HTML.Append("</td>")

                    ' add up the balances for all cost centers for this account
                    Dim Acctotal As Decimal = 0
                    Dim budgetTot As Decimal = 0
                    Dim IStatementTotal As Decimal = 0
                    Dim accountTotalStr As String = ""
                    Dim newTotal As Decimal = 0


                    For Each ob As PELRAVELObject In PrimObj.CostCenters
                        accountTotalStr = acctType.AccountName1
                        ' Account names longer than 28 characters are cut to their first 28 for
                        ' the actual row's label.
                        If accountTotalStr.Length > 28 Then accountTotalStr = accountTotalStr.Substring(0, 28)

                        ' For each month the first child account with the same AccountID is used;
                        ' if it has no period amount for that index, the month shows 0. budgetTot
                        ' and Acctotal collect the year's totals from this same lookup, so the
                        ' yearly actual comes from this loop and not from the actual row below.
                        For Each DR As DateRangeObject In cCenter.ARDateRanges
                            runningCategoryTotal = 0
                            ' now match it against all child accounts of this object to see if it contains a valid, non zero value
                            For Each acct As PELRAVELAccount In ob.ChildAccounts
                                If acct.AccountID = acctType.AccountID Then
                                    Dim PA As PELRAVELPeriodAmounts = acct.GetPeriodAmount(cCenter.ARDateRanges.IndexOf(DR))
                                    If PA Is Nothing = True Then
                                        Exit For 'Exit this for because the budget period doesn't exist for this account yet.
                                    End If
                                    runningCategoryTotal += PA.BudgetTotal
                                    budgetTot += PA.BudgetTotal
                                    Acctotal += PA.Total
                                    Exit For
                                End If
                            Next

                            HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")

                            HTML.Append(FormatCurrency(runningCategoryTotal, 2))

                            HTML.Append("</td>")

                            HTML.Append("<td>&nbsp</td>")

                        Next
                        'Add in total acct budget here
                        HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">")
                        HTML.Append(FormatCurrency(budgetTot, 2))
                        HTML.Append("</td>")

                        ' IStatementTotal is the yearly budget minus the yearly actual, shown
                        ' negated for non-income types. Example: a budget of 600 and an actual of
                        ' 450 give 150, printed as -150.00. newTotal is 150 / 600 = 0.25, printed
                        ' as -25.00% on the actual row. A budget of zero or less yields 0%.
                        IStatementTotal = budgetTot - IIf(bIsIncomeBalance, Acctotal * -1, Acctotal)
                        If budgetTot > 0 Then
                            newTotal = IStatementTotal / budgetTot
                        Else
                            newTotal = 0

                        End If
                        HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">")
                        HTML.Append(FormatCurrency(IIf(bIsIncomeBalance, IStatementTotal, IStatementTotal * -1), 2))
                        HTML.Append("</td>")

                        HTML.Append("</tr>")


                        ' make the second row Actual Values
                        HTML.Append("<tr>")

                        HTML.Append("<td class=" & Chr(34) & "account" & Chr(34) & ">")
                        HTML.Append(accountTotalStr)
                        HTML.Append("</td>")

                        ' The monthly actual cells repeat the lookup but read Total, negated for
                        ' income types. Nothing is accumulated in this loop.
                        For Each DR As DateRangeObject In cCenter.ARDateRanges
                            runningCategoryTotal = 0
                            ' now match it against all child accounts of this object to see if it contains a valid, non zero value
                            For Each acct As PELRAVELAccount In ob.ChildAccounts
                                If acct.AccountID = acctType.AccountID Then
                                    Dim pai As PELRAVELPeriodAmounts = acct.GetPeriodAmount(cCenter.ARDateRanges.IndexOf(DR))
                                    If pai Is Nothing = True Then
                                        Exit For
                                    End If
                                    runningCategoryTotal += pai.Total

                                    Exit For

                                End If
                            Next

                            HTML.Append("</td>")

                            HTML.Append("<td align=" & Chr(34) & "right" & Chr(34) & ">")

                            HTML.Append(FormatCurrency(IIf(bIsIncomeBalance, runningCategoryTotal * -1, runningCategoryTotal), 2))

                            HTML.Append("</td>")
                            HTML.Append("<td>&nbsp</td>")

                        Next

                        'Add total acct balance here
                        HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">")
                        HTML.Append(FormatCurrency(IIf(bIsIncomeBalance, Acctotal * -1, Acctotal), 2))
                        HTML.Append("</td>")
                        HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">")
                        HTML.Append(FormatPercent(IIf(bIsIncomeBalance, newTotal, newTotal * -1), 2))
                        HTML.Append("</td>")

                        HTML.Append("</tr>")
                        'added bottow border line
                        HTML.Append("<tr><td class=" & Chr(34) & "account" & Chr(34) & ">&nbsp;</td>")
                        HTML.Append("<td colspan=" & Chr(34) & "24" & Chr(34) & ">&nbsp;</td>")
                        HTML.Append("<td class=" & Chr(34) & "lrBorders" & Chr(34) & ">&nbsp;</td>")
                        HTML.Append("<td class=" & Chr(34) & "endlrBorders" & Chr(34) & ">&nbsp;</td>")
                        HTML.Append("</tr>")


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
    ''' Appends a net line to a string. For each month it writes the sum of the income and expense
    ''' holders' PeriodCostCenterTotal at the same position, shown negated, then a year-to-date
    ''' total. Holders are paired by index, so PrimObjExpense needs at least as many holders as
    ''' PrimObjIncome. Example: income of -500 and expense of 300 in a month sum to -200 and print
    ''' as 200.00.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As String, ByVal PrimObjIncome As PELRAVELPrimaryType, ByVal PrimObjExpense As PELRAVELPrimaryType, ByVal NetLabel As String, ByRef dt As DataTable, ByVal cCenter As PELRAVELCostCenterObject)

        Dim dCurrentTot As Decimal = 0
        Dim bHasSubtotals As Boolean = (PrimObjIncome.CostCenters.Count > 1)
        HTML = HTML & "<tr>"
        HTML = HTML & "<td>" & NetLabel & "</td>"
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ccIncome As PELRAVELObject = PrimObjIncome.CostCenters(i)
            Dim ccExpense As PELRAVELObject = PrimObjExpense.CostCenters(i)
            ' now add up the total
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                ' dCurrentTot is reset for each month, so each cell holds only that month's sum.
                dCurrentTot = 0
                Dim bal As Decimal = ccIncome.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(DR)) + ccExpense.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(DR))

                dCurrentTot += bal
                HTML = HTML & "<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">" & FormatCurrency(dCurrentTot * -1, 2) & "</td>"
                HTML = HTML & "<td>" & "&nbsp;" & "</td>"
            Next
        Next
        dCurrentTot = 0
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            If bHasSubtotals Then HTML = HTML & "<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">"

            Dim ccIncome As PELRAVELObject = PrimObjIncome.CostCenters(i)
            Dim ccExpense As PELRAVELObject = PrimObjExpense.CostCenters(i)
            ' now add up the total
            Dim dTot As Decimal = ccIncome.YTDCostCenterTotal + ccExpense.YTDCostCenterTotal
            dCurrentTot += dTot
            If bHasSubtotals Then HTML = HTML & FormatCurrency(dTot * -1, 2)
            If bHasSubtotals Then HTML = HTML & "</td>"
        Next
        HTML = HTML & "<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">" & FormatCurrency(dCurrentTot * -1, 2) & "</td>"
        HTML = HTML & "</tr>"
    End Sub

    ''' <summary>
    ''' Works like AddNetIncomeLine but also adds the reserve income and reserve expense holders to
    ''' every sum, and labels the row with mNetIncomeLabel. All four types are indexed by the income
    ''' type's holder positions, so each needs at least as many holders as PrimObjIncome.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As String, ByVal PrimObjIncome As PELRAVELPrimaryType, ByVal PrimObjExpense As PELRAVELPrimaryType, ByVal PrimObjResIncome As PELRAVELPrimaryType, ByVal PrimObjResExpense As PELRAVELPrimaryType, ByRef dt As DataTable, ByVal cCenter As PELRAVELCostCenterObject)

        Dim dCurrentTot As Decimal = 0
        Dim bHasSubtotals As Boolean = (PrimObjIncome.CostCenters.Count > 1)
        HTML = HTML & "<tr>"
        HTML = HTML & "<td>" & mNetIncomeLabel & "</td>"
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim ccIncome As PELRAVELObject = PrimObjIncome.CostCenters(i)
            Dim ccExpense As PELRAVELObject = PrimObjExpense.CostCenters(i)
            Dim ccResIncome As PELRAVELObject = PrimObjResIncome.CostCenters(i)
            Dim ccResExpense As PELRAVELObject = PrimObjResExpense.CostCenters(i)
            ' now add up the total
            For Each DR As DateRangeObject In cCenter.ARDateRanges
                dCurrentTot = 0
                Dim bal As Decimal = ccIncome.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(DR)) + ccExpense.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(DR)) + ccResIncome.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(DR)) + ccResExpense.PeriodCostCenterTotal(cCenter.ARDateRanges.IndexOf(DR))

                dCurrentTot += bal
                ' With subtotals, each month writes the holder's sum and then the running cell.
                ' Because dCurrentTot was just reset, both show the same value.
                If bHasSubtotals Then HTML = HTML & "<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">"
                If bHasSubtotals Then HTML = HTML & FormatCurrency(bal * -1, 2)
                If bHasSubtotals Then HTML = HTML & "</td>"
                HTML = HTML & "<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">" & FormatCurrency(dCurrentTot * -1, 2) & "</td>"
                HTML = HTML & "<td>&nbsp;</td>"
            Next
        Next
        dCurrentTot = 0
        For i As Integer = 0 To PrimObjIncome.CostCenters.Count - 1

            Dim ccIncome As PELRAVELObject = PrimObjIncome.CostCenters(i)
            Dim ccExpense As PELRAVELObject = PrimObjExpense.CostCenters(i)
            Dim ccResIncome As PELRAVELObject = PrimObjResIncome.CostCenters(i)
            Dim ccResExpense As PELRAVELObject = PrimObjResExpense.CostCenters(i)
            ' now add up the total
            Dim dTot As Decimal = ccIncome.YTDCostCenterTotal + ccExpense.YTDCostCenterTotal + ccResIncome.YTDCostCenterTotal + ccResExpense.YTDCostCenterTotal
            dCurrentTot += dTot
            If bHasSubtotals Then HTML = HTML & "<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">"
            If bHasSubtotals Then HTML = HTML & FormatCurrency(dTot * -1, 2)
            If bHasSubtotals Then HTML = HTML & "</td>"
        Next
        HTML = HTML & "<td class=" & Chr(34) & "total" & Chr(34) & " align=" & Chr(34) & "right" & Chr(34) & ">" & FormatCurrency(dCurrentTot * -1, 2) & "</td>"
        HTML = HTML & "</tr>"
    End Sub

    ''' <summary>
    ''' Fixed name returned to the base report, separate from the ReportTitle set in the
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "Budget Projection"
        End Get
    End Property

End Class

End Namespace
