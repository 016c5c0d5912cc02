' Builds an HTML income statement that sets a date range against the same range one year earlier,
' with current and prior fiscal year-to-date figures, the annual budget and what remains of it.
' RunReport reads the client's fiscal start month and writes the HTML head and styles. It then
' loads four balance tables and a budget table into one DataSet. Only when any of them holds
' activity or a nonzero budget does it call ParseOutData and then RunHTMLReport. ParseOutData
' rolls child rows into their top-level parents and marks summed rows in a Used column so each is
' counted once. It files a ReportAccount for each account that passes its filters under the
' Income, Expense, Reserve Income or Reserve Expense bucket. RunHTMLReport renders each bucket
' through AddPrimaryObjSection, which also stores the grand totals the net income lines read, and
' the presence of a UserReportDefinition switches styling and CSS class names throughout.
Imports CommonClasses
Imports AlmeVo
Imports System.Reflection

Public Class IncomeStatementComparisonCombinedReport

    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Holds the tables the report reads: ytdBalances, Balances, PRIORytdBalances, PRIORBalances
    ''' and AnnualBudget, under the names given to SelectFill. RunReport replaces it with a new
    ''' DataSet after the style section is written, so only tables loaded after that point reach
    ''' ParseOutData.
    ''' </summary>
    Dim mDSBalances As DataSet
    ''' <summary>
    ''' The four buckets ParseOutData fills and RunHTMLReport renders. Each is recreated on every
    ''' ParseOutData call, so accounts from a previous run are not carried over.
    ''' </summary>
    Dim mIncome As Common_Objects.PrimaryType
    Dim mExpense As Common_Objects.PrimaryType
    Dim mReserveIncome As Common_Objects.PrimaryType
    Dim mReserveExpense As Common_Objects.PrimaryType
    ''' <summary>
    ''' Month the client's fiscal year starts in. RunReport loads it from Clients.FYStartMonth
    ''' before any fiscal-year date math.
    ''' </summary>
    Dim mFYMonth As Integer = 1
    ''' <summary>
    ''' Copy of ReportTitle taken at the start of RunReport and put back after the style section is
    ''' built.
    ''' </summary>
    Dim mBaseReportName As String = ""

    ''' <summary>
    ''' Range bounds, which the constructors normalize to 00:00:00 on the start day and 23:59:59 on
    ''' the end day.
    ''' </summary>
    Dim mPostingStart As Date
    Dim mPostingEnd As Date


    ''' <summary>
    ''' Handed to the constructor of every ReportAccount created, for both first-pass and
    ''' second-pass accounts.
    ''' </summary>
    Dim mbShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Label for the combined row written by AddTotalNetIncomeLine; the other net lines use fixed
    ''' labels.
    ''' </summary>
    Dim mNetIncomeLabel As String = ""
    ''' <summary>
    ''' Builds a report with no UserReportDefinition, so mURD stays Nothing and the built-in
    ''' stylesheet and plain class names are used.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As Date, ByVal dPostingEnd As Date, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean)
        ' Both constructors register the report with the base class as
        ' ReportTypes.IncomeStatement.
        MyBase.New(_cp, Enums.ReportTypes.IncomeStatement)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName

        ' Times are replaced so the range covers whole days. A start of 3/1 at 14:30 becomes 3/1
        ' 00:00:00, and an end of 3/31 at 09:00 becomes 3/31 23:59:59, which takes in postings
        ' made late on the last day.
        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)


        ' Kept for ParseOutData, which passes it down to each account it creates.
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel


    End Sub

    ''' <summary>
    ''' When set, RunHTMLStyleSection takes its CSS from Functions.BuildStyleSection, and
    ''' AddPrimaryObjSection emits class names built from UserReportDefinition.ColumnTypes instead
    ''' of the fixed total and grandtotal classes.
    ''' </summary>
    Dim mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Same set-up as the first constructor, plus the user definition that selects the styled
    ''' rendering path.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String,
                   ByVal sReportName As String, ByVal dPostingStart As Date, ByVal dPostingEnd As Date, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal URD As UserReportDefinition)
        MyBase.New(_cp, Enums.ReportTypes.IncomeStatement)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName

        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)

        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel

        mURD = URD

    End Sub
    ''' <summary>
    ''' Returns a fixed name, independent of the title passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "IncomeStatementComparisonReport"
        End Get
    End Property

    ''' <summary>
    ''' Runs the whole report into mHTML. It returns False with erMsg set when a query or parse step
    ''' fails; unexpected exceptions are logged and rethrown. The elapsed time is logged in every
    ''' case by the Finally block.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' Opens a timing scope for the Shared.Report Execution metric around the whole run; the
        ' stopwatch below measures the same span for the log entry written in Finally.
        Using LoggingService.MethodTimeLogger.EnterWithPerformanceMetric("Shared.Report Execution")
            Dim sw As Stopwatch = Stopwatch.StartNew()

            Try
                mDSBalances = New DataSet
                Dim sSql As String
                ' Captured before the style section is built so the title can be restored
                ' afterward.
                mBaseReportName = ReportTitle

                sSql = ""

                ' ClientID is written into the SQL text through xNullFunctions.iNull; every query
                ' below builds its text the same way.
                sSql = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID)
                ' On failure the run stops with the query's erMsg, before anything is written to
                ' mHTML in this run.
                If Not DT.SelectScalarInteger(sSql, mFYMonth, erMsg) Then
                    Return False
                End If
                ' The fiscal year holding the end date starts in the end year, or in the year
                ' before when the end month falls before the fiscal start month. Example: fiscal
                ' start 7 and end 3/31/2023 give 3 < 7, so the fiscal year began 7/1/2022; an end
                ' of 9/30/2023 gives 7/1/2023.
                Dim iEndYear As Integer = mPostingEnd.Year
                Dim dtFiscalYearStartDate As New Date
                If mPostingEnd.Month < mFYMonth Then
                    iEndYear = iEndYear - 1
                End If
                sSql = "EXEC LoadCostCenters " & xNullFunctions.iNull(ClientID)
                If Not DT.SelectFill(sSql, "CC", mDSBalances, erMsg) Then
                    Return False
                End If
                ' Day 1 at midnight of the fiscal start month, in the year worked out above.
                dtFiscalYearStartDate = New Date(iEndYear, mFYMonth, 1, 0, 0, 0)
                ' Assigns the document head and stylesheet to mHTML, replacing anything left from
                ' an earlier run. RunHTMLReport and the closing tags are appended after it, so
                ' this call has to come first.
                If Not RunHTMLStyleSection(erMsg) Then Return False

                ' A fresh DataSet, so the tables loaded below are the only ones ParseOutData sees,
                ' and its Columns.Add calls for Used do not meet an existing column.
                mDSBalances = New DataSet
                ' Puts back the title captured at the start, for the header rows RunHTMLReport
                ' writes.
                ReportTitle = mBaseReportName

                ' The four balance tables come from one procedure and differ only in range.
                ' ytdBalances runs from the fiscal year start to the end date, Balances covers the
                ' requested range, and the two PRIOR tables repeat those ranges shifted back one
                ' year.
                sSql = "EXEC LoadReportingAccountBalancesByRange " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(dtFiscalYearStartDate) & "," & xNullFunctions.dNull(mPostingEnd)
                ' Each SelectFill adds a named table to mDSBalances. A failure stops the run with
                ' erMsg set, leaving mHTML holding only the style section.
                If Not DT.SelectFill(sSql, "ytdBalances", mDSBalances, erMsg) Then
                    Return False
                End If

                ' Requested period in the current year; ParseOutData starts from this table's
                ' top-level rows.
                sSql = "EXEC LoadReportingAccountBalancesByRange " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(mPostingStart) & "," & xNullFunctions.dNull(mPostingEnd)
                If Not DT.SelectFill(sSql, "Balances", mDSBalances, erMsg) Then
                    Return False
                End If

                ' Prior fiscal year to date, with both bounds shifted back a year by AddYears(-1),
                ' which turns Feb 29 into Feb 28. With fiscal start 7/1/2022 and end 3/31/2023
                ' this loads 7/1/2021 to 3/31/2022 23:59:59.
                sSql = "EXEC LoadReportingAccountBalancesByRange " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(dtFiscalYearStartDate.AddYears(-1)) & "," & xNullFunctions.dNull(mPostingEnd.AddYears(-1))
                If Not DT.SelectFill(sSql, "PRIORytdBalances", mDSBalances, erMsg) Then
                    Return False
                End If

                ' Same requested period one year back, e.g. 3/1/2022 00:00:00 through 3/31/2022
                ' 23:59:59 for a March 2023 run.
                sSql = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.dNull(mPostingStart.AddYears(-1)) & "," & xNullFunctions.dNull(mPostingEnd.AddYears(-1))
                If Not DT.SelectFill(sSql, "PRIORBalances", mDSBalances, erMsg) Then
                    Return False
                End If

                ' Budget year is the fiscal year holding the posting start: the start year, minus
                ' one when the start month precedes the fiscal start month; the first and third
                ' branches both keep the start year. Example with fiscal start 7: a start of
                ' 3/1/2023 gives 2022, and 7/1/2023 or 8/1/2023 gives 2023. This is keyed on the
                ' start date, while the YTD range above is keyed on the end date.
                Dim iYear As Integer = mPostingStart.Year
                If mPostingStart.Month > mFYMonth Then
                    iYear = mPostingStart.Year
                ElseIf mPostingStart.Month < mFYMonth Then
                    iYear = mPostingStart.Year - 1
                ElseIf mPostingStart.Month = mFYMonth Then
                    iYear = mPostingStart.Year
                End If

                ' Budget rows for that year; later code reads them by AccountID and
                ' BudgetedAmount.
                sSql = "EXEC [LoadReportingAnnualBudget] " & xNullFunctions.iNull(ClientID) & "," & xNullFunctions.iNull(iYear)
                If Not DT.SelectFill(sSql, "AnnualBudget", mDSBalances, erMsg) Then
                    Return False
                End If

                ' The report body is built only if a period or YTD table has a row with
                ' TransactionCount > 0, or a budget row is nonzero. Otherwise only the closing
                ' tags follow the style section, giving a page with no table, and the method still
                ' returns True.
                Dim bContainData As Boolean = False
                ' Each check can only set the flag; a later check never clears it.
                If mDSBalances.Tables("ytdBalances").Select("TransactionCount > 0").Length > 0 Then bContainData = True
                If mDSBalances.Tables("Balances").Select("TransactionCount > 0").Length > 0 Then bContainData = True
                If mDSBalances.Tables("PRIORytdBalances").Select("TransactionCount > 0").Length > 0 Then bContainData = True
                If mDSBalances.Tables("PRIORBalances").Select("TransactionCount > 0").Length > 0 Then bContainData = True
                If mDSBalances.Tables("AnnualBudget").Select("BudgetedAmount <> 0").Length > 0 Then bContainData = True

                If bContainData Then
                    ' ParseOutData must run before RunHTMLReport because it creates and fills the
                    ' four buckets the renderer reads.
                    If Not ParseOutData(mbShowAccountNumber, erMsg) Then Return False

                    If Not RunHTMLReport(erMsg) Then Return False
                End If


                ' Closes the document whether or not a body was written.
                mHTML &= "</body></html>"


                ' Reaching here means every query and both build steps succeeded.
                Return True

            Catch ex As Exception
                ' Logs the fault and rethrows, so callers get the exception rather than a False
                ' return.
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                ' Stop the stopwatch regardless of success or failure
                sw.Stop()

                ' Log the duration
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
            End Try
        End Using

    End Function
    ''' <summary>
    ''' Turns the loaded tables into ReportAccount entries. A first pass walks top-level Balances
    ''' accounts and folds in their one-level children and matching rows from the other tables. A
    ''' second pass picks up ytdBalances rows that no first-pass account consumed. Rows are marked
    ''' in a Used column once summed, so later selects with Used IS NULL skip them. Returns False
    ''' with erMsg on any exception.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean

        Try


            ' The bucket names matter: AddPrimaryObjSection flips signs for any name containing
            ' "income", so Income and Reserve Income are shown reversed.
            mIncome = New Common_Objects.PrimaryType("Income")
            mExpense = New Common_Objects.PrimaryType("Expense")
            mReserveIncome = New Common_Objects.PrimaryType("Reserve Income")
            mReserveExpense = New Common_Objects.PrimaryType("Reserve Expense")

            ' Used starts as DBNull on every row, and setting it to 1 marks the row as summed.
            ' Columns.Add throws if Used already exists, so this relies on RunReport loading a
            ' fresh DataSet before each call. Balances gets no such column; AnnualBudget gets a
            ' string Used column later, in CreateChildAccount.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(System.Int32))
            mDSBalances.Tables("PRIORytdBalances").Columns.Add("Used", GetType(System.Int32))
            mDSBalances.Tables("PRIORBalances").Columns.Add("Used", GetType(System.Int32))

            ' Top-level accounts are those with ParentID 0 or null, ordered by SortOrder, then
            ' CategoryName, then AccountNumber; accounts are handed to their categories in this
            ' order.
            Dim dtParents As DataRow() = mDSBalances.Tables("Balances").Select("ParentID = 0  OR ParentID IS NULL", "SortOrder,CategoryName, AccountNumber")
            Dim row As DataRow
            For Each row In dtParents
                ' Per parent, TotBalance sums Balances (requested period), YtdTotBalance sums
                ' PRIORBalances (same period a year back), budgetedBal sums ytdBalances (current
                ' fiscal YTD) and YTDBudgetedBal sums PRIORytdBalances (prior fiscal YTD).
                ' transactionCount only decides whether the account is shown.
                Dim TotBalance As Decimal = CDec(xNullFunctions.decNull(row("Balance"), 0))
                Dim YtdTotBalance As Decimal = 0
                ' The parent's own count starts the tally, and every table consulted below adds to
                ' it.
                Dim transactionCount As Integer = xNullFunctions.iNull(row("TransactionCount"), 0)
                Dim budgetedBal As Decimal = 0
                Dim YTDBudgetedBal As Decimal = 0

                ' Children one level down in Balances; grandchildren are not visited. Their
                ' figures go into the parent's totals rather than onto lines of their own.
                Dim dtChildren As DataRow() = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(row("AccountID")))
                Dim rowChild As DataRow
                For Each rowChild In dtChildren
                    ' Child period balances roll into the parent's Total.
                    TotBalance += xNullFunctions.decNull(rowChild("Balance"))
                    transactionCount += xNullFunctions.iNull(rowChild("TransactionCount"))
                    ' Each child's unused prior-year period rows go into YtdTotBalance and are
                    ' marked. Example: a child with prior rows of 40 and 60 adds 100.
                    Dim rowsInCurrentYTDSelect As DataRow() = mDSBalances.Tables("PRIORBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowChild("AccountID")))
                    Dim rowInCurrentYTD As DataRow
                    For Each rowInCurrentYTD In rowsInCurrentYTDSelect
                        YtdTotBalance += xNullFunctions.decNull(rowInCurrentYTD("Balance"))
                        transactionCount += xNullFunctions.iNull(rowInCurrentYTD("TransactionCount"))
                        rowInCurrentYTD("Used") = 1
                    Next
                Next
                ' The parent's own current-YTD rows go into budgetedBal. For each such row, the
                ' ytdBalances rows whose ParentID is the parent are also added, along with their
                ' PRIORytdBalances rows into YTDBudgetedBal. A child's YTD data is gathered here
                ' only when the parent has an unused ytdBalances row; otherwise the loop over
                ' dtChildren below picks it up when the child is also in Balances.
                Dim rowsInCurrentYTDSelect1 As DataRow() = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(row("AccountID")))
                Dim rowInCurrentYTD1 As DataRow
                For Each rowInCurrentYTD1 In rowsInCurrentYTDSelect1
                    budgetedBal += xNullFunctions.decNull(rowInCurrentYTD1("Balance"))
                    transactionCount += xNullFunctions.iNull(rowInCurrentYTD1("TransactionCount"))
                    ' Marked so the loops further down and the second pass do not count the row
                    ' again.
                    rowInCurrentYTD1("Used") = 1
                    Dim dtchild2 As DataRow() = mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(row("AccountID")))
                    Dim rowchild2 As DataRow
                    For Each rowchild2 In dtchild2
                        budgetedBal += xNullFunctions.decNull(rowchild2("Balance"))
                        transactionCount += xNullFunctions.iNull(rowchild2("TransactionCount"))
                        rowchild2("Used") = 1
                        ' The child's prior year-to-date rows are added to the parent's and
                        ' marked Used, so they are counted once.
                        Dim rowsInCurrentYTDSelect3 As DataRow() = mDSBalances.Tables("PRIORYTDBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowchild2("AccountID")))
                        Dim rowInCurrentYTD3 As DataRow
                        For Each rowInCurrentYTD3 In rowsInCurrentYTDSelect3
                            YTDBudgetedBal += xNullFunctions.decNull(rowInCurrentYTD3("Balance"))
                            transactionCount += xNullFunctions.iNull(rowInCurrentYTD3("TransactionCount"))
                            rowInCurrentYTD3("Used") = 1
                        Next


                    Next
                Next

                ' The parent's own prior-year period rows go into YtdTotBalance. One extra count
                ' is added on each row while the running sum is positive, so a parent whose only
                ' activity is a 250 prior balance with TransactionCount 0 reaches count 1 and is
                ' shown; a sum of -250 adds nothing.
                Dim rowsInCurrentYTDSelect2 As DataRow() = mDSBalances.Tables("PRIORBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(row("AccountID")))
                Dim rowInCurrentYTD2 As DataRow
                For Each rowInCurrentYTD2 In rowsInCurrentYTDSelect2
                    YtdTotBalance += xNullFunctions.decNull(rowInCurrentYTD2("Balance"))
                    transactionCount += xNullFunctions.iNull(rowInCurrentYTD2("TransactionCount"))
                    rowInCurrentYTD2("Used") = 1
                    If YtdTotBalance > 0 Then
                        transactionCount += 1
                    End If
                Next

                ' Tables are named here as PRIORYTDBalances and, further down, YTDBalances, in a
                ' different case from the names loaded. DataTableCollection lookup falls back to a
                ' case-insensitive match, so they resolve to the loaded tables as long as no two
                ' table names differ only by case. The extra count follows the same positive-sum
                ' rule as the loop above.
                Dim rowsInCurrentYTDSelect8 As DataRow() = mDSBalances.Tables("PRIORYTDBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(row("AccountID")))
                Dim rowInCurrentYTD8 As DataRow
                For Each rowInCurrentYTD8 In rowsInCurrentYTDSelect8
                    YTDBudgetedBal += xNullFunctions.decNull(rowInCurrentYTD8("Balance"))
                    transactionCount += xNullFunctions.iNull(rowInCurrentYTD8("TransactionCount"))
                    rowInCurrentYTD8("Used") = 1
                    If YTDBudgetedBal > 0 Then
                        transactionCount += 1
                    End If
                Next

                ' Child rows of ytdBalances and PRIORytdBalances not yet marked Used go into
                ' budgetedBal and YTDBudgetedBal. Each adds one to the count, so any such row
                ' forces the parent into the report.
                Dim rowChild1 As DataRow
                For Each rowChild1 In dtChildren
                    Dim dtChildren2 As DataRow() = mDSBalances.Tables("YTDBalances").Select("Used IS NULL AND AccountID =  " & xNullFunctions.iNull(rowChild1("AccountID")))
                    Dim rowsInCurrentYTDSelectTT As DataRow
                    For Each rowsInCurrentYTDSelectTT In dtChildren2
                        budgetedBal += xNullFunctions.decNull(rowsInCurrentYTDSelectTT("Balance"))
                        transactionCount += xNullFunctions.iNull(rowsInCurrentYTDSelectTT("TransactionCount"))
                        rowsInCurrentYTDSelectTT("Used") = 1
                        transactionCount += 1
                    Next

                    Dim rowsInCurrentYTDSelectTT6 As DataRow() = mDSBalances.Tables("PRIORYTDBalances").Select("Used IS NULL AND AccountID =  " & xNullFunctions.iNull(rowChild1("AccountID")))
                    Dim rowsInCurrentYTDSelectTT5 As DataRow
                    For Each rowsInCurrentYTDSelectTT5 In rowsInCurrentYTDSelectTT6
                        YTDBudgetedBal += xNullFunctions.decNull(rowsInCurrentYTDSelectTT5("Balance"))
                        transactionCount += xNullFunctions.iNull(rowsInCurrentYTDSelectTT5("TransactionCount"))
                        rowsInCurrentYTDSelectTT5("Used") = 1
                        transactionCount += 1
                    Next

                Next


                ' A positive budget for the parent itself also keeps it in the report; a zero or
                ' negative budget does not. Example: an account with no counted rows and a 1,200
                ' budget reaches count 1 and is listed.
                For Each rowBud As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(row("AccountID")))
                    If xNullFunctions.decNull(rowBud("BudgetedAmount")) > 0 Then
                        transactionCount += 1
                    End If
                Next

                ' Accounts with no counted activity are dropped. Rows consumed for them stay
                ' marked Used, so the second pass does not pick them up either.
                If transactionCount > 0 Then
                    ' Balance-sheet account types are left out. The type string picks the bucket,
                    ' checked in the order income, expense, reserve income, reserve expense; a
                    ' type matching none of these is dropped.
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(row("AccountType"))) Then

                        Dim curPrimObj As Common_Objects.PrimaryType = Nothing


                        If IsIncome(xNullFunctions.sNull(row("AccountType"))) Then
                            curPrimObj = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(row("AccountType"))) Then
                            curPrimObj = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(row("AccountType"))) Then
                            curPrimObj = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(row("AccountType"))) Then
                            curPrimObj = mReserveExpense
                        End If

                        If curPrimObj IsNot Nothing Then
                            ' GetCategory picks the category from the row; when it returns Nothing
                            ' the account is not added.
                            Dim iCat As Common_Objects.Category = curPrimObj.GetCategory(row)
                            If iCat IsNot Nothing Then
                                ' Arguments bind by position, and the middle two cross over.
                                ' budgetedBal (current fiscal YTD) fills CreateChildAccount's
                                ' YTDTotBalance and becomes YTDTotal, while YtdTotBalance
                                ' (prior-year period) fills its budgetedBal and becomes Budgeted.
                                ' The renderer shows Budgeted under the prior-year Actual heading
                                ' and YTDBudgeted, from YTDBudgetedBal, under the prior YTD
                                ' heading.
                                iCat.ChildAccounts.Add(CreateChildAccount(row, TotBalance, budgetedBal, YtdTotBalance, YTDBudgetedBal, bShowAccountNumber))
                            End If
                        End If

                    End If


                End If

            Next

            ' Second pass over current-YTD rows that no first-pass account consumed, sorted by
            ' CategoryName and AccountNumber; the PRIOR tables play no part here.
            Dim dtChildrens As DataRow() = mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")
            Dim rowChilds As DataRow
            For Each rowChilds In dtChildrens
                ' The array was taken before the loop, so a row marked as a child by an earlier
                ' iteration is still in it; this check skips such rows.
                If Not IsDBNull(rowChilds("Used")) Then Continue For
                ' Marked before its children are read, so its own row is not summed twice.
                rowChilds("Used") = 1

                ' Here totBalance is the current-YTD balance, not a period balance; it becomes
                ' YTDTotal on the account.
                Dim totBalance As Decimal = CDec(xNullFunctions.decNull(rowChilds("Balance"), 0))

                Dim transactionCount As Integer = xNullFunctions.iNull(rowChilds("TransactionCount"), 0)
                Dim budgetedBal As Decimal = 0
                Dim YTDBudgetedBal As Decimal = 0
                ' Children not yet marked Used are summed and then marked, only one level
                ' deep.
                Dim rowsInCurrentYTDSelect As DataRow() = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(rowChilds("AccountID")))
                Dim rowInCurrentYTD As DataRow
                For Each rowInCurrentYTD In rowsInCurrentYTDSelect
                    totBalance += xNullFunctions.decNull(rowInCurrentYTD("Balance"))
                    transactionCount += xNullFunctions.iNull(rowInCurrentYTD("TransactionCount"))
                    rowInCurrentYTD("Used") = 1
                Next

                Dim dtChildren As DataRow()

                ' Only a positive budget adds to the count, as in the first pass.
                dtChildren = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(rowChilds("AccountID")))

                Dim rowChild As DataRow

                For Each rowChild In dtChildren
                    If xNullFunctions.decNull(rowChild("BudgetedAmount")) > 0 Then
                        transactionCount += 1
                    End If
                Next

                ' As in the first pass: the account is shown only with counted activity, skipping
                ' balance-sheet types and types outside the four buckets.
                If transactionCount > 0 Then
                    If Not IsBalanceSheetItem(xNullFunctions.sNull(rowChilds("AccountType"))) Then

                        Dim curPrimObj As Common_Objects.PrimaryType = Nothing

                        If IsIncome(xNullFunctions.sNull(rowChilds("AccountType"))) Then
                            curPrimObj = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(rowChilds("AccountType"))) Then
                            curPrimObj = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(rowChilds("AccountType"))) Then
                            curPrimObj = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(rowChilds("AccountType"))) Then
                            curPrimObj = mReserveExpense
                        End If

                        If curPrimObj IsNot Nothing Then
                            Dim iCat As Common_Objects.Category = curPrimObj.GetCategory(rowChilds)
                            If iCat IsNot Nothing Then
                                ' budgetedBal and YTDBudgetedBal are still zero here, so the
                                ' account carries only YTDTotal and AnnualBudget; Total is not
                                ' assigned by CreateYTDChildAccount.
                                iCat.ChildAccounts.Add(CreateYTDChildAccount(rowChilds, totBalance, budgetedBal, CInt(YTDBudgetedBal), bShowAccountNumber))
                            End If
                        End If

                    End If


                End If
            Next

        Catch ex As Exception
            ' Any failure, such as Columns.Add meeting an existing Used column or a Select on a
            ' table that was not loaded, comes back as erMsg with False.
            erMsg = ex.Message
            Return False
        End Try


        Return True

    End Function

    ''' <summary>
    ''' Builds the report line for a first-pass parent from the four sums the caller computed, then
    ''' adds the annual budget of the account and of its one-level children.
    ''' </summary>
    Private Function CreateChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Decimal, ByVal bShowAccountNumber As Boolean) As Common_Objects.ReportAccount

        Try
            ' The flag given here decides how the account label is built for display.
            Dim iReportAccount As Common_Objects.ReportAccount = New Common_Objects.ReportAccount(bShowAccountNumber)

            iReportAccount.AccountID = xNullFunctions.iNull(dr("AccountID"))
            iReportAccount.AccountName = xNullFunctions.sNull(dr("AccountName"))
            iReportAccount.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
            ' The four figures are stored exactly as received; the caller's argument order decides
            ' which sum lands in which field.
            iReportAccount.Total = TotBalance
            iReportAccount.YTDTotal = YTDTotBalance
            iReportAccount.Budgeted = budgetedBal
            iReportAccount.YTDBudgeted = YTDBudgetedBal

            ' Added on first use only. It is a string column, separate from the Int32 Used columns
            ' of the balance tables, and rows are marked with "X".
            If Not mDSBalances.Tables("AnnualBudget").Columns.Contains("Used") Then mDSBalances.Tables("AnnualBudget").Columns.Add("Used", System.Type.GetType("System.String"))

            ' The account's own budget rows are all summed, whether or not marked, and are not
            ' marked themselves.
            Dim dtChildren As DataRow() = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(iReportAccount.AccountID))

            Dim rowChild As DataRow

            For Each rowChild In dtChildren
                iReportAccount.AnnualBudget += xNullFunctions.decNull(rowChild("BudgetedAmount"))
            Next

            ' Children found through ytdBalances, then through Balances, add their unmarked budget
            ' rows and mark them, so a child listed in both tables adds its budget once. Example:
            ' parent budget 1,200 and child 101 budget 300 in both tables: 1,200 is added, then
            ' 300 from the first loop and nothing from the second.
            Dim dtChildrens As DataRow() = mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(iReportAccount.AccountID))

            Dim rowChilds As DataRow

            For Each rowChilds In dtChildrens

                Dim rowsInCurrentYTDSelect As DataRow() = mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowChilds("AccountID")))
                Dim rowInCurrentYTD As DataRow

                For Each rowInCurrentYTD In rowsInCurrentYTDSelect
                    iReportAccount.AnnualBudget += xNullFunctions.decNull(rowInCurrentYTD("BudgetedAmount"))
                    rowInCurrentYTD("Used") = "X"
                Next
            Next


            ' Balances children are matched by ParentID; budget rows already marked by the loop
            ' above are skipped by the Used filter.
            Dim dtChildren1 As DataRow() = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(iReportAccount.AccountID))

            Dim rowChild1 As DataRow

            For Each rowChild1 In dtChildren1

                Dim rowsInCurrentYTDSelect As DataRow() = mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowChild1("AccountID")))
                Dim rowInCurrentYTD As DataRow

                For Each rowInCurrentYTD In rowsInCurrentYTDSelect
                    iReportAccount.AnnualBudget += xNullFunctions.decNull(rowInCurrentYTD("BudgetedAmount"))
                    rowInCurrentYTD("Used") = "X"
                Next
            Next


            Return iReportAccount
        Catch ex As Exception
            ' Rethrows unchanged; ParseOutData's handler turns it into erMsg.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Builds the line for a second-pass account: its YTD sum goes to YTDTotal, and the caller's
    ''' zero values go to Budgeted and YTDBudgeted.
    ''' </summary>
    Private Function CreateYTDChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Integer, ByVal bShowAccountNumber As Boolean) As Common_Objects.ReportAccount

        Try
            Dim iReportAccount As Common_Objects.ReportAccount = New Common_Objects.ReportAccount(bShowAccountNumber)

            iReportAccount.AccountID = xNullFunctions.iNull(dr("AccountID"))
            iReportAccount.AccountName = xNullFunctions.sNull(dr("AccountName"))
            iReportAccount.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
            iReportAccount.YTDTotal = totBalance
            iReportAccount.Budgeted = budgetedBal
            ' The Integer parameter is widened back to Decimal. The caller converts with CInt,
            ' which rounds to a whole number, but passes zero.
            iReportAccount.YTDBudgeted = CDec(YTDBudgetedBal)

            Dim dtChildren As DataRow() = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(iReportAccount.AccountID))

            Dim rowChild As DataRow

            For Each rowChild In dtChildren

                ' Every budget row of the AccountID is summed. Used is not consulted here.
                iReportAccount.AnnualBudget += xNullFunctions.decNull(rowChild("BudgetedAmount"))

            Next

            Return iReportAccount
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes the document start into mHTML, replacing its contents. Both branches leave body open
    ''' for RunHTMLReport and RunReport to append to and close.
    ''' </summary>
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean

        ' With a user definition the title is set and the CSS comes from
        ' Functions.BuildStyleSection. This branch has no Try, so its exceptions reach RunReport's
        ' handler.
        If mURD IsNot Nothing Then
            Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>")
            sb.Append(ReportTitle)
            sb.Append("</title>")
            sb.Append("<script language=""javascript"" type=""text/javascript""> ")
            sb.Append("</script></head><body>")
            sb.Append(Functions.BuildStyleSection(mURD, True, 0))
            mHTML = sb.ToString
        Else
            ' The fallback stylesheet defines the classes the plain rendering path uses, such as
            ' bodyStyle, td.header, td.total, td.grand and p.BorderAround, emitted after the
            ' opening body tag; the title is left empty here.
            Try
                Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title></title>")

                sb.Append("<script language=""javascript"" type=""text/javascript""> ")

                sb.Append("</script></head><body>")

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
                sb.Append("mso-number-format:\@;")
                sb.Append(vbCrLf)
                sb.Append("font-family:Arial;font-size:8pt;}")
                ' Repeats the thead rows at the top of each printed page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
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
                sb.Append("table.bodyStyle td.grand {")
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
                sb.Append("border-left-width:0px;}")
                sb.Append(vbCrLf)
                ' Forces a page break before any paragraph with the break class.
                sb.Append("p.break { page-break-before: always; }")
                sb.Append(vbCrLf)
                sb.Append("</style>")
                sb.Append(vbCrLf)

                mHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

        End If

        Return True
    End Function

    ''' <summary>
    ''' Appends the report table to mHTML. It reads the four buckets, so ParseOutData must have run
    ''' first. Both branches write the same markup; the user-definition branch relies on the outer
    ''' handler, which logs and rethrows, while the plain branch returns False with erMsg.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using LoggingService.MethodTimeLogger.EnterWithPerformanceMetric("Shared.Report Execution")
                Dim sw As Stopwatch = Stopwatch.StartNew()
                Try
                    ' All three flags are fixed to True and passed through to
                    ' AddPrimaryObjSection.
                    Dim bShowAccount As Boolean = True
                    Dim bShowPeriod As Boolean = True
                    Dim bShowYTD As Boolean = True

                    Dim HTML As New Text.StringBuilder

                    If mURD IsNot Nothing Then

                        HTML.Append("<table width = ""100%"" border = ""0"">")
                        HTML.Append(vbCrLf)

                        'Add Data 
                        HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                        ' Ten columns: label, current period, prior period, variance, spacer,
                        ' current YTD, prior YTD, variance, annual budget and remaining. colCount
                        ' sets the colspan of the title rows.
                        Dim colCount As Integer = 10
                        Dim col1Width As String
                        Dim standardColWid As String

                        col1Width = """25%"""
                        standardColWid = """8%"""

                        HTML.Append("<thead>")
                        ' Three full-width title rows: client, report title and requested range.
                        HTML.Append("<tr><td class=""header"" colspan=""" & colCount.ToString & """>" & ClientName & "</th></tr>")
                        HTML.Append("<tr><td class=""header""  colspan=""" & colCount.ToString & """>" & ReportTitle & "</th></tr>")
                        HTML.Append("<tr><td class=""header""  colspan=""" & colCount.ToString & """>" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</td></tr>")
                        HTML.Append("<tr><td></td>")
                        HTML.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>")
                        HTML.Append("<td></td>")
                        HTML.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">Year To Date</p></td>")
                        HTML.Append("</tr>")
                        HTML.Append("<tr>")
                        HTML.Append("<td>&nbsp;</td>")
                        ' Year headings come from the posting start year and the year before, even
                        ' for a range that ends in a later year; the YTD headings use the same
                        ' years.
                        HTML.Append("<th align=""right"">" & mPostingStart.Year.ToString & " Actual</th>")
                        HTML.Append("<th align=""right"">" & mPostingStart.AddYears(-1).Year.ToString & " Actual</th>")
                        HTML.Append("<th align=""right"">Variance</th>")
                        HTML.Append("<td>&nbsp;</td>")
                        HTML.Append("<th align=""right"">YTD " & mPostingStart.Year.ToString & "</th>")
                        HTML.Append("<th align=""right"">YTD " & mPostingStart.AddYears(-1).Year.ToString & "</th>")
                        HTML.Append("<th align=""right"">Variance</th>")
                        HTML.Append("<th align=""right"">Annual Budget</th>")
                        HTML.Append("<th align=""right"">Remaining</th>")
                        HTML.Append("</tr>")
                        HTML.Append("</thead>")

                        ' Income and then Expense are rendered even when empty. Each call stores
                        ' the grand totals that the net lines below read, so these calls must come
                        ' before them.
                        If Not AddPrimaryObjSection(mIncome, HTML, col1Width, standardColWid, colCount, Nothing, Nothing, bShowAccount, bShowPeriod, bShowYTD, erMsg) Then
                            Return False
                        End If

                        If Not AddPrimaryObjSection(mExpense, HTML, col1Width, standardColWid, colCount, Nothing, Nothing, bShowAccount, bShowPeriod, bShowYTD, erMsg) Then
                            Return False
                        End If

                        ' The reserve sections appear only when either reserve bucket has items.
                        If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                            HTML.Append("<tr><td>&nbsp;</td></tr>")
                            If Not AddPrimaryObjSection(mReserveIncome, HTML, col1Width, standardColWid, colCount, Nothing, Nothing, bShowAccount, bShowPeriod, bShowYTD, erMsg) Then
                                Return False
                            End If
                            If Not AddPrimaryObjSection(mReserveExpense, HTML, col1Width, standardColWid, colCount, Nothing, Nothing, bShowAccount, bShowPeriod, bShowYTD, erMsg) Then
                                Return False
                            End If
                        End If

                        ' The combined line with the constructor's label appears only when either
                        ' reserve bucket has a nonzero Total.
                        If Math.Abs(mReserveExpense.Total) > 0 Or Math.Abs(mReserveIncome.Total) > 0 Then
                            AddTotalNetIncomeLine(HTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
                        End If
                        ' Operating net line, then the reserve net line under the same condition
                        ' as the reserve sections.
                        AddNetIncomeLine(HTML, mIncome, mExpense, "Total Net Income", Nothing)
                        If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                            AddNetIncomeLine(HTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                        End If

                        HTML.Append("<tr><td>&nbsp;</td></tr>")
                        HTML.Append("</td></tr></table>")

                        HTML.Append("</td></tr></table>")
                        HTML.Append(vbCrLf)


                        ' Appended after the style section already in mHTML.
                        mHTML &= HTML.ToString
                    Else
                        ' Same output as the branch above; here failures are caught locally and
                        ' returned as erMsg.
                        Try
                            HTML.Append("<table width = ""100%"" border = ""0"">")
                            HTML.Append(vbCrLf)

                            'Add Data 
                            HTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                            Dim colCount As Integer = 10
                            Dim col1Width As String
                            Dim standardColWid As String

                            col1Width = """25%"""
                            standardColWid = """8%"""

                            HTML.Append("<thead>")
                            HTML.Append("<tr><td class=""header"" colspan=""" & colCount.ToString & """>" & ClientName & "</th></tr>")
                            HTML.Append("<tr><td class=""header""  colspan=""" & colCount.ToString & """>" & ReportTitle & "</th></tr>")
                            HTML.Append("<tr><td class=""header""  colspan=""" & colCount.ToString & """>" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</td></tr>")
                            HTML.Append("<tr><td></td>")
                            HTML.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>")
                            HTML.Append("<td></td>")
                            HTML.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">Year To Date</p></td>")
                            HTML.Append("</tr>")
                            HTML.Append("<tr>")
                            HTML.Append("<td>&nbsp;</td>")
                            HTML.Append("<th align=""right"">" & mPostingStart.Year.ToString & " Actual</th>")
                            HTML.Append("<th align=""right"">" & mPostingStart.AddYears(-1).Year.ToString & " Actual</th>")
                            HTML.Append("<th align=""right"">Variance</th>")
                            HTML.Append("<td>&nbsp;</td>")
                            HTML.Append("<th align=""right"">YTD " & mPostingStart.Year.ToString & "</th>")
                            HTML.Append("<th align=""right"">YTD " & mPostingStart.AddYears(-1).Year.ToString & "</th>")
                            HTML.Append("<th align=""right"">Variance</th>")
                            HTML.Append("<th align=""right"">Annual Budget</th>")
                            HTML.Append("<th align=""right"">Remaining</th>")
                            HTML.Append("</tr>")
                            HTML.Append("</thead>")

                            If Not AddPrimaryObjSection(mIncome, HTML, col1Width, standardColWid, colCount, Nothing, Nothing, bShowAccount, bShowPeriod, bShowYTD, erMsg) Then
                                Return False
                            End If

                            If Not AddPrimaryObjSection(mExpense, HTML, col1Width, standardColWid, colCount, Nothing, Nothing, bShowAccount, bShowPeriod, bShowYTD, erMsg) Then
                                Return False
                            End If

                            If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                                HTML.Append("<tr><td>&nbsp;</td></tr>")
                                If Not AddPrimaryObjSection(mReserveIncome, HTML, col1Width, standardColWid, colCount, Nothing, Nothing, bShowAccount, bShowPeriod, bShowYTD, erMsg) Then
                                    Return False
                                End If
                                If Not AddPrimaryObjSection(mReserveExpense, HTML, col1Width, standardColWid, colCount, Nothing, Nothing, bShowAccount, bShowPeriod, bShowYTD, erMsg) Then
                                    Return False
                                End If
                            End If

                            If Math.Abs(mReserveExpense.Total) > 0 Or Math.Abs(mReserveIncome.Total) > 0 Then
                                AddTotalNetIncomeLine(HTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
                            End If
                            AddNetIncomeLine(HTML, mIncome, mExpense, "Total Net Income", Nothing)
                            If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                                AddNetIncomeLine(HTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                            End If

                            HTML.Append("<tr><td>&nbsp;</td></tr>")
                            HTML.Append("</td></tr></table>")

                            HTML.Append("</td></tr></table>")
                            HTML.Append(vbCrLf)


                            mHTML &= HTML.ToString

                        Catch ex As Exception
                            erMsg = ex.Message
                            Return False
                        End Try
                    End If
                    Return True

                Catch ex As Exception
                    LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                    Throw
                Finally
                    ' Stop the stopwatch regardless of success or failure
                    sw.Stop()

                    ' Log the duration
                    LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
                End Try
            End Using

    End Function
    ''' <summary>
    ''' Writes one bucket: a title row, then for each category its account rows and a total row,
    ''' then a bucket total row. It also stores the bucket's grand totals on PrimObj for the net
    ''' income lines. The mURD path emits ColumnTypes-based class names and the other path plain
    ''' total and grandtotal classes; the figures are the same.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As Common_Objects.PrimaryType, ByRef HTML As System.Text.StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As System.Collections.ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean
        If mURD IsNot Nothing Then
            Try
                Dim balReversed As Boolean = False
                ' Buckets whose name contains "income" in any case have their amounts multiplied
                ' by -1 for display; the expense buckets are shown as stored.
                If PrimObj.Name.Trim.ToLower.Contains("income") Then balReversed = True

                HTML.Append("<tr>")
                HTML.Append("<th class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ align=""left"" width=" & col1Width & ">" & PrimObj.Name & "</th>")
                HTML.Append("</tr>")

                Dim TotActual As Decimal = 0.0
                Dim TotBud As Decimal = 0.0
                Dim TotVar As Decimal = 0.0
                Dim TotActualYTD As Decimal = 0.0
                Dim TotBudYTD As Decimal = 0.0
                Dim TotVarYTD As Decimal = 0.0
                Dim TotVarYTDBudget As Decimal = 0.0
                Dim TotVarYTDAnnual As Decimal = 0.0

                ' Categories and their ChildAccounts are walked in the order they hold; no sorting
                ' happens here.
                For Each pc As Common_Objects.Category In PrimObj.Categories

                    Dim Actual As Decimal = 0.0
                    Dim Bud As Decimal = 0.0
                    Dim Var As Decimal = 0.0

                    Dim ActualYTD As Decimal = 0.0
                    Dim BudYTD As Decimal = 0.0
                    Dim VarYTD As Decimal = 0.0

                    Dim TotAnnualBudget As Decimal = 0.0
                    Dim VarYTDREMAIN As Decimal = 0.0
                    HTML.Append("<tr><td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ width=""" & col1Width & """>" & pc.CategoryName & "</td></tr>")

                    ' Each account row has ten cells: label, three period cells, spacer, three YTD
                    ' cells, annual budget and remaining, matching the header.
                    For Each pa As Common_Objects.ReportAccount In pc.ChildAccounts
                        HTML.Append("<tr>")
                        HTML.Append("<td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>" & (pa.ToString) & "</td>")
                        Dim Var1 As Decimal = 0
                        If balReversed Then
                            Var1 = (pa.Total * -1) - pa.Budgeted
                        Else
                            Var1 = ((pa.Total * -1) - (pa.Budgeted * -1)) * -1
                        End If
                        ' Category sums collect the raw stored values; the sign flip is applied
                        ' when the total row is written.
                        Actual += pa.Total
                        Bud += pa.Budgeted

                        Var += Var1


                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency((pa.Total) * IIf(balReversed, -1, 1), 2) & "</td>")
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency((pa.Budgeted) * IIf(balReversed, -1, 1), 2) & "</td>")
                        ' Variance is current minus prior, shown positive when the current figure
                        ' is higher for income or lower for expense. For income, Total -1,000 and
                        ' Budgeted -800 display as 1,000 and 800 with variance (1,000 - 800) x 1 =
                        ' 200. For expense, 500 and 600 give (500 - 600) x -1 = 100.
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(((pa.Total * IIf(balReversed, -1, 1)) - (pa.Budgeted * IIf(balReversed, -1, 1))) * IIf(balReversed, 1, -1), 2) & "</td>")

                        HTML.Append("<td>&nbsp;</td>")


                        Dim Var2 As Decimal = (IIf(balReversed, (pa.Total * -1), pa.YTDTotal) - (pa.YTDBudgeted * IIf(balReversed, -1, 1))) * IIf(balReversed, -1, 1)

                        If balReversed Then
                            Var2 = (pa.YTDTotal * -1) - pa.YTDBudgeted
                        Else
                            Var2 = ((pa.YTDTotal * -1) - (pa.YTDBudgeted * -1)) * -1
                        End If

                        ActualYTD += pa.YTDTotal
                        BudYTD += pa.YTDBudgeted
                        VarYTD += Var2


                        ' YTD cells mirror the period cells: YTDTotal is the current fiscal YTD
                        ' and YTDBudgeted the prior one, flipped and differenced the same way.
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(pa.YTDTotal * IIf(balReversed, -1, 1), 2) & "</td>")
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(pa.YTDBudgeted * IIf(balReversed, -1, 1), 2) & "</td>")
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(((pa.YTDTotal * IIf(balReversed, -1, 1)) - (pa.YTDBudgeted * IIf(balReversed, -1, 1))) * IIf(balReversed, 1, -1), 2) & "</td>")
                        ' Annual budget is shown as stored, without the sign flip.
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(pa.AnnualBudget, 2) & "</td>")

                        ' Remaining is the annual budget less the display-signed current YTD.
                        ' Income with budget 12,000 and YTDTotal -7,000 gives 12,000 - 7,000 =
                        ' 5,000; expense with 6,000 and 4,500 gives 1,500.
                        Dim Var3 As Decimal = (pa.AnnualBudget - (IIf(balReversed, pa.YTDTotal * -1, pa.YTDTotal)))
                        VarYTDREMAIN += Var3

                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(Var3, 2) & "</td>")
                        TotAnnualBudget += pa.AnnualBudget

                        HTML.Append("</tr>")
                    Next

                    HTML.Append("<tr><td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>Total " & pc.CategoryName & "</td>")

                    HTML.Append(vbCrLf)
                    ' Category totals are flipped and differenced the same way as account rows, so
                    ' they agree with the sum of the displayed account figures.
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(Actual * IIf(balReversed, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(Bud * IIf(balReversed, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(((Actual * IIf(balReversed, -1, 1)) - (Bud * IIf(balReversed, -1, 1))) * IIf(balReversed, 1, -1), 2) & "</td>")
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(ActualYTD * IIf(balReversed, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(BudYTD * IIf(balReversed, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(((ActualYTD * IIf(balReversed, -1, 1)) - (BudYTD * IIf(balReversed, -1, 1))) * IIf(balReversed, 1, -1), 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(TotAnnualBudget, 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(VarYTDREMAIN, 2) & "</td>")
                    HTML.Append("</tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                    ' Bucket totals accumulate the display-signed category sums, so an income
                    ' total comes out positive when its stored balances are negative.
                    TotActual += (Actual * IIf(balReversed, -1, 1))
                    TotBud += (Bud * IIf(balReversed, -1, 1))
                    TotVar += ((TotActual - TotBud) * IIf(balReversed, -1, 1))

                    TotActualYTD += (ActualYTD * IIf(balReversed, -1, 1))
                    TotBudYTD += (BudYTD * IIf(balReversed, -1, 1))
                    TotVarYTD += ((TotActualYTD - TotBudYTD) * IIf(balReversed, -1, 1))

                    ' Annual budget and remaining sums are added without a sign change, matching
                    ' how they are displayed.
                    TotVarYTDBudget += TotAnnualBudget
                    TotVarYTDAnnual += VarYTDREMAIN
                Next

                ' Grand totals stored on PrimObj are display-signed. The variances are plain
                ' actual minus prior, without the on-screen flip, so for expense buckets
                ' GrandVarianceTotal is the negative of the shown variance. Example: expense
                ' totals 500 and 600 store -100 and display 100.
                PrimObj.GrandActualTotal = TotActual
                PrimObj.GrandBudgetTotal = TotBud
                TotVar = TotActual - TotBud
                PrimObj.GrandVarianceTotal = TotVar
                PrimObj.GrandYTDActualTotal = TotActualYTD
                PrimObj.GrandYTDBudgetTotal = TotBudYTD
                TotVarYTD = TotActualYTD - TotBudYTD
                PrimObj.GrandYTDVarianceTotal = TotVarYTD
                ' The summed Remaining is displayed but not stored on PrimObj.
                PrimObj.GrandAnnualBudgetTotal = TotVarYTDBudget
                'Total Line
                HTML.Append("<tr>")
                ' Bucket total cells print the stored grand figures directly, since they are
                ' already display-signed; only the variance cells get the final flip.
                HTML.Append("<td><b>Total " & PrimObj.Name & "</b></td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(TotActual, 2) & "</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(TotBud, 2) & "</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(TotVar * IIf(balReversed, 1, -1), 2) & "</td>")

                HTML.Append("<td>&nbsp;</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(TotActualYTD, 2) & "</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(TotBudYTD, 2) & "</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(TotVarYTD * IIf(balReversed, 1, -1), 2) & "</td>")

                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(TotVarYTDBudget, 2) & "</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(TotVarYTDAnnual, 2) & "</td>")
                HTML.Append("</tr>")
                ' A blank full-width row separates this bucket from the next.
                HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """>&nbsp;</td></tr>")

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Else
            ' Same figures as the styled path, written with plain markup: a bold bucket title,
            ' underlined category names, and the total or grandtotal class on total cells.
            Try
                Dim balReversed As Boolean = False
                If PrimObj.Name.Trim.ToLower.Contains("income") Then balReversed = True

                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" colspan=""" & totColumnCount.ToString & """><b>" & PrimObj.Name & "</b></td>")
                HTML.Append("</tr>")

                Dim grandActualTotal As Decimal = 0.0
                Dim grandBudgetTotal As Decimal = 0.0
                Dim grandVarianceTotal As Decimal = 0.0
                Dim grandActualYTDTotal As Decimal = 0.0
                Dim grandBudgetYTDTotal As Decimal = 0.0
                Dim grandVarianceYTDTotal As Decimal = 0.0
                Dim grandAnnualBudgetYTDTotal As Decimal = 0.0
                Dim grandVarianceAnnualTotal As Decimal = 0.0


                For Each pc As Common_Objects.Category In PrimObj.Categories

                    Dim catActualTotal As Decimal = 0.0
                    Dim catBudgetTotal As Decimal = 0.0
                    Dim catVarianceTotal As Decimal = 0.0

                    Dim catActualYTDTotal As Decimal = 0.0
                    Dim catBudgetYTDTotal As Decimal = 0.0
                    Dim catVarianceYTDTotal As Decimal = 0.0

                    Dim catAnnualBudgetTotal As Decimal = 0.0
                    Dim catVarianceAnnualTotal As Decimal = 0.0

                    ' Category name, underlined, spanning every column.
                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """><u>" & pc.CategoryName & "</u></td></tr>")

                    For Each pa As Common_Objects.ReportAccount In pc.ChildAccounts
                        Dim Var1 As Decimal
                        HTML.Append("<tr>")
                        HTML.Append("<td>" & (pa.ToString) & "</td>")

                        If balReversed Then
                            Var1 = (pa.Total * -1) - pa.Budgeted
                        Else
                            Var1 = ((pa.Total * -1) - (pa.Budgeted * -1)) * -1
                        End If
                        catActualTotal += pa.Total
                        catBudgetTotal += pa.Budgeted
                        catVarianceTotal += Var1


                        HTML.Append("<td align=""right"">" & FormatCurrency(pa.Total * IIf(balReversed, -1, 1), 2) & "</td>")
                        HTML.Append("<td align=""right"">" & FormatCurrency(pa.Budgeted * IIf(balReversed, -1, 1), 2) & "</td>")
                        HTML.Append("<td align=""right"">" & FormatCurrency(((pa.Total * IIf(balReversed, -1, 1)) - (pa.Budgeted * IIf(balReversed, -1, 1))) * IIf(balReversed, 1, -1), 2) & "</td>")

                        HTML.Append("<td>&nbsp;</td>")

                        Dim Var2 As Decimal = (IIf(balReversed, (pa.Total * -1), pa.YTDTotal) - (pa.YTDBudgeted * IIf(balReversed, -1, 1))) * IIf(balReversed, -1, 1)

                        If balReversed Then
                            Var2 = (pa.YTDTotal * -1) - pa.YTDBudgeted
                        Else
                            Var2 = ((pa.YTDTotal * -1) - (pa.YTDBudgeted * -1)) * -1
                        End If

                        catActualYTDTotal += pa.YTDTotal
                        catBudgetYTDTotal += pa.YTDBudgeted
                        catVarianceYTDTotal += Var2


                        HTML.Append("<td align=""right"">" & FormatCurrency(pa.YTDTotal * IIf(balReversed, -1, 1), 2) & "</td>")
                        HTML.Append("<td align=""right"">" & FormatCurrency(pa.YTDBudgeted * IIf(balReversed, -1, 1), 2) & "</td>")
                        HTML.Append("<td align=""right"">" & FormatCurrency(((pa.YTDTotal * IIf(balReversed, -1, 1)) - (pa.YTDBudgeted * IIf(balReversed, -1, 1))) * IIf(balReversed, 1, -1), 2) & "</td>")
                        HTML.Append("<td align=""right"">" & FormatCurrency(pa.AnnualBudget, 2) & "</td>")

                        Dim Var3 As Decimal = (pa.AnnualBudget - (IIf(balReversed, pa.YTDTotal * -1, pa.YTDTotal)))
                        catVarianceAnnualTotal += Var3

                        HTML.Append("<td align=""right"">" & FormatCurrency(Var3, 2) & "</td>")
                        catAnnualBudgetTotal += pa.AnnualBudget

                        HTML.Append("</tr>")
                    Next

                    HTML.Append("<tr><td class=""total""><u>Total " & pc.CategoryName & "</u></td>")

                    HTML.Append(vbCrLf)
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(catActualTotal * IIf(balReversed, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(catBudgetTotal * IIf(balReversed, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(((catActualTotal * IIf(balReversed, -1, 1)) - (catBudgetTotal * IIf(balReversed, -1, 1))) * IIf(balReversed, 1, -1), 2) & "</td>")
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(catActualYTDTotal * IIf(balReversed, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(catBudgetYTDTotal * IIf(balReversed, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(((catActualYTDTotal * IIf(balReversed, -1, 1)) - (catBudgetYTDTotal * IIf(balReversed, -1, 1))) * IIf(balReversed, 1, -1), 2) & "</td>")

                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(catAnnualBudgetTotal, 2) & "</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(catVarianceAnnualTotal, 2) & "</td>")
                    HTML.Append("</tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")

                    grandActualTotal += (catActualTotal * IIf(balReversed, -1, 1))
                    grandBudgetTotal += (catBudgetTotal * IIf(balReversed, -1, 1))
                    grandVarianceTotal += ((grandActualTotal - grandBudgetTotal) * IIf(balReversed, -1, 1))

                    grandActualYTDTotal += (catActualYTDTotal * IIf(balReversed, -1, 1))
                    grandBudgetYTDTotal += (catBudgetYTDTotal * IIf(balReversed, -1, 1))
                    grandVarianceYTDTotal += ((grandActualYTDTotal - grandBudgetYTDTotal) * IIf(balReversed, -1, 1))

                    grandAnnualBudgetYTDTotal += catAnnualBudgetTotal
                    grandVarianceAnnualTotal += catVarianceAnnualTotal
                Next

                ' Stored exactly as in the styled path, so the net income lines read the same
                ' values whichever path ran.
                PrimObj.GrandActualTotal = grandActualTotal
                PrimObj.GrandBudgetTotal = grandBudgetTotal
                grandVarianceTotal = grandActualTotal - grandBudgetTotal
                PrimObj.GrandVarianceTotal = grandVarianceTotal
                PrimObj.GrandYTDActualTotal = grandActualYTDTotal
                PrimObj.GrandYTDBudgetTotal = grandBudgetYTDTotal
                grandVarianceYTDTotal = grandActualYTDTotal - grandBudgetYTDTotal
                PrimObj.GrandYTDVarianceTotal = grandVarianceYTDTotal
                PrimObj.GrandAnnualBudgetTotal = grandAnnualBudgetYTDTotal
                'Total Line
                HTML.Append("<tr>")
                HTML.Append("<td><b>Total " & PrimObj.Name & "</b></td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(grandActualTotal, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(grandBudgetTotal, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(grandVarianceTotal * IIf(balReversed, 1, -1), 2) & "</td>")
                HTML.Append("<td>&nbsp;</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(grandActualYTDTotal, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(grandBudgetYTDTotal, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(grandVarianceYTDTotal * IIf(balReversed, 1, -1), 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(grandAnnualBudgetYTDTotal, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(grandVarianceAnnualTotal, 2) & "</td>")
                HTML.Append("</tr>")
                HTML.Append("<tr><td colspan=""" & totColumnCount.ToString & """>&nbsp;</td></tr>")

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes income minus expense for each column from the grand totals stored by
    ''' AddPrimaryObjSection, so both sections must already be rendered. Because those totals are
    ''' display-signed, income 10,000 and expense 7,000 give 3,000. No Remaining cell is written.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As System.Text.StringBuilder, ByVal PrimObjIncome As Common_Objects.PrimaryType, ByVal PrimObjExpense As Common_Objects.PrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)

        HTML.Append("<tr>")
        HTML.Append("<td>" & NetLabel & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, 2) & "</td>")
        ' The variance is the difference of the two net figures, not of the stored variances.
        ' Example: current net 3,000 and prior net 2,500 give 500.
        HTML.Append("<td align=""right"">" & FormatCurrency((PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) - (PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal), 2) & "</td>")
        HTML.Append("<td></td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) - (PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal), 2) & "</td>")
        HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, 2) & "</td>")

        HTML.Append("</tr>")

    End Sub
    ''' <summary>
    ''' Combines operating and reserve buckets as income - expense + reserve income - reserve
    ''' expense, under the label given to the constructor. Example: 10,000 - 7,000 + 1,000 - 400 =
    ''' 3,600.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As System.Text.StringBuilder, ByVal PrimObjIncome As Common_Objects.PrimaryType, ByVal PrimObjExpense As Common_Objects.PrimaryType, ByVal PrimObjResIncome As Common_Objects.PrimaryType, ByVal PrimObjResExpense As Common_Objects.PrimaryType, ByRef dt As DataTable)

        HTML.Append("<tr>")
        HTML.Append("<td>" & mNetIncomeLabel & "</td>")
        HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, 2) & "</td>")
        HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, 2) & "</td>")

        ' The variance cells combine the stored GrandVarianceTotal and GrandYTDVarianceTotal
        ' values, which are actual minus prior before the on-screen flip, rather than recomputing
        ' from the net figures as AddNetIncomeLine does. Example with zero reserves: income
        ' variance 200 and expense stored -100 give 200 - (-100) = 300.
        HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, 2) & "</td>")

        HTML.Append("<td></td>")
        HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, 2) & "</td>")
        HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, 2) & "</td>")

        HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, 2) & "</td>")
        ' Annual budget is combined the same way, and no Remaining cell follows.
        HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, 2) & "</td>")

        HTML.Append("</tr>")


    End Sub

End Class
