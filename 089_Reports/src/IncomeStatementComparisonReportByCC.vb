' Builds an HTML income statement for one or more cost centers. Each account's current-period and
' year-to-date actuals sit beside the same ranges one year earlier, with an annual budget and the
' amount of it remaining. RunReport reads the client's fiscal start month and writes the page head
' through RunHTMLStyleSection. Then, for each cost center, it loads five tables into mDSBalances,
' has ParseOutData fold them into four PrimaryType groups, and has RunHTMLReport append that cost
' center's table to mHTML. AddPrimaryObjSection renders one group and stores its grand totals on
' it, and the net-income line methods read those totals afterwards, so the group sections must be
' written first. The mURD field picks, in every rendering method, between a user-definition path
' and a fixed built-in stylesheet path.
#Region "Imports"
Imports CommonClasses
Imports CaliberData
Imports System.Text
Imports Common_Objects
Imports AlmeVo
Imports LoggingService

#End Region

''' <summary>
''' The page accumulates in mHTML. RunHTMLStyleSection assigns it, RunHTMLReport appends one table
''' per cost center, and RunReport closes it, so a second RunReport call starts the page over.
''' </summary>
Public Class IncomeStatementComparisonReportByCC
    Inherits ReportBase

    ''' <summary>
    ''' Holds one cost center's result tables: ytdBalances, Balances, PRIORytdBalances,
    ''' PRIORBalances and AnnualBudget. RunReport replaces it on each pass, so the Used marker
    ''' columns that ParseOutData adds start empty each time.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' The four groups are recreated by each ParseOutData call and read back by RunHTMLReport for
    ''' the same cost center. AddPrimaryObjSection writes their grand totals.
    ''' </summary>
    Private mIncome As PrimaryType
    Private mExpense As PrimaryType
    Private mReserveIncome As PrimaryType
    Private mReserveExpense As PrimaryType
    ''' <summary>
    ''' Fiscal-year start month. It is 1 until RunReport reads FYStartMonth for the client, and it
    ''' decides both the year-to-date start and the budget year.
    ''' </summary>
    Private mFYMonth As Integer = 1
    ''' <summary>
    ''' The title as passed in. Each cost center's title is rebuilt from it, so suffixes do not pile
    ''' up across passes.
    ''' </summary>
    Private mBaseReportName As String = ""
    ''' <summary>
    ''' Whole-day bounds: both constructors move the start to midnight and the end to 23:59:59 of
    ''' the given days.
    ''' </summary>
    Private mPostingStart As Date
    Private mPostingEnd As Date
    Private mbShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Label of the combined net-income row that AddTotalNetIncomeLine writes.
    ''' </summary>
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' When set, every rendering method takes its user-definition branch. The first constructor
    ''' leaves it Nothing, which gives the built-in stylesheet path.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing

    ''' <summary>
    ''' Parallel lists: entry i of mArCCIDS and entry i of mArCCName describe the same cost center.
    ''' Each constructor adds one entry to each list, and RunReport walks them by index.
    ''' </summary>
    Private mArCCIDS As ArrayList
    Private mArCCName As ArrayList
    ''' <summary>
    ''' Name of the cost center being rendered. RunReport's loop sets it, and it goes into the
    ''' operating net-income row label.
    ''' </summary>
    Private mCurCCName As String = ""
    ''' <summary>
    ''' Sets up a report for one cost center without a user report definition, so mURD stays Nothing
    ''' and the fixed stylesheet and plain table markup are used.
    ''' </summary>
    Public Sub New( _
    ByVal _cp As ConnectionParameters, _
      ByVal iClientID As Integer, _
      ByVal sClientName As String, _
            ByVal sReportName As String, _
                ByVal dPostingStart As Date, _
                ByVal dPostingEnd As Date, _
                ByVal sNetIncomeLabel As String, _
                ByVal bShowAccountNumber As Boolean, _
                ByVal ccid As Integer, ByVal ccname As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementByCostCenter)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        ' The time parts are reset so the range covers whole days: a start and end on the same day
        ' give midnight to 23:59:59 of that day, and the stored-procedure calls receive these
        ' bounds.
        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        ' The ID and the name are added at the same index so RunReport can pair them.
        mArCCIDS = New ArrayList
        mArCCName = New ArrayList
        mArCCName.Add(ccname)
        mArCCIDS.Add(ccid)
    End Sub


    ''' <summary>
    ''' Same setup as the other constructor, plus the user report definition that switches every
    ''' rendering method to its custom branch.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, _
      ByVal iClientID As Integer, _
      ByVal sClientName As String, _
            ByVal sReportName As String, _
                ByVal dPostingStart As Date, _
                ByVal dPostingEnd As Date, _
                ByVal sNetIncomeLabel As String, _
                ByVal bShowAccountNumber As Boolean, ByVal URD As UserReportDefinition, _
                ByVal ccid As Integer, ByVal ccname As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementByCostCenter)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mURD = URD
        mArCCIDS = New ArrayList
        mArCCName = New ArrayList
        mArCCName.Add(ccname)
        mArCCIDS.Add(ccid)
    End Sub
    ''' <summary>
    ''' A fixed name returned for every instance, independent of the title given to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "IncomeStatementComparisonReport"
        End Get
    End Property
    ''' <summary>
    ''' Produces the full HTML page in mHTML. It returns False as soon as any data call returns
    ''' False, with erMsg as that call left it, and exceptions pass to the caller. A cost center
    ''' whose tables show no activity and no nonzero budget gets no section at all.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' The object from LogRunTime is disposed when the Using block exits, including on each
        ' early Return and on a rethrown exception.
        Using MethodTimeLogger.LogRunTime(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Report Execution")

            Dim sSQL As String
            Dim imaxYear As Integer = 1
            Try

                sSQL = ""


                ' Created here for the fiscal query and the cost-center load; each pass of the
                ' loop below replaces it.
                mDSBalances = New DataSet
                ' Saved before the loop changes ReportTitle for each cost center.
                mBaseReportName = Me.ReportTitle
                ' The client's fiscal start month drives both the year-to-date start and the
                ' budget year further down.
                sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
                If Not DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) Then
                    Return False
                End If
                'WE WANT MONTHS BASED ON ENDING PERIOD -- MIGHT NOT WRAP THE ENTIRE YEAR
                imaxYear = mPostingEnd.Year

                ' Finds the fiscal year that holds the posting end. With FYStartMonth 7 and an end
                ' in March of year Y, March comes before July, so imaxYear becomes Y-1 and the YTD
                ' range starts on July 1 of Y-1. An end in September of Y keeps Y.
                If mPostingEnd.Month < mFYMonth Then
                    imaxYear = imaxYear - 1
                End If

                'GET THE COST CENTERS
                sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(ClientID, 1, True)
                If Not (DT.SelectFill(sSQL, "CC", mDSBalances, erMsg)) Then
                    Return False
                End If

                ' First day of that fiscal year at midnight. It starts the current YTD range, and,
                ' moved back one year, the prior-year YTD range.
                Dim dPostingYearStart As Date = New Date(imaxYear, mFYMonth, 1, 0, 0, 0)
                ' Writes the page head and styles into mHTML before any section is appended. It
                ' runs once, before the loop, so in the mURD path the head's title holds the base
                ' title without a cost-center suffix.
                If Not Me.RunHTMLStyleSection(erMsg) Then
                    Return False
                End If
                'GET THE BALANCE
                For iCounter As Integer = 0 To mArCCIDS.Count - 1

                    ' Must be set before RunHTMLReport, which puts it in the net-income label.
                    mCurCCName = mArCCName(iCounter).ToString

                    ' A new DataSet for each cost center. ParseOutData calls Columns.Add for Used,
                    ' and adding a column that already exists raises an exception, so a reused
                    ' DataSet would make the second cost center fail.
                    mDSBalances = New DataSet


                    'GET THE BALANCE
                    Dim iCC As Integer = CInt(mArCCIDS(iCounter))
                    ' Built from mBaseReportName, not from the current title, so each cost
                    ' center's title carries exactly one suffix.
                    ReportTitle = mBaseReportName & " - " & mArCCName(iCounter).ToString

                    ' Year-to-date range, from the fiscal-year start through the posting end,
                    ' loaded as ytdBalances.
                    sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(dPostingYearStart, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True) & "," & xNullFunctions.iNull(iCC, 1, True)
                    If Not (DT.SelectFill(sSQL, "ytdBalances", mDSBalances, erMsg)) Then
                        Return False
                    End If


                    ' The requested period itself, loaded as Balances. ParseOutData walks its
                    ' top-level rows to decide which accounts the first pass lists.
                    sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(mPostingStart, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True) & "," & xNullFunctions.iNull(iCC, 1, True)
                    If Not (DT.SelectFill(sSQL, "Balances", mDSBalances, erMsg)) Then
                        Return False
                    End If


                    'GET THE PRIOR DATES
                    sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(dPostingYearStart.AddYears(-1), 1, True) & "," & xNullFunctions.dNull(mPostingEnd.AddYears(-1), 1, True) & "," & xNullFunctions.iNull(iCC, 1, True)
                    ' The same fiscal YTD range one year back, loaded as PRIORytdBalances. The
                    ' next call does the same for the requested period and loads it as
                    ' PRIORBalances.
                    If Not (DT.SelectFill(sSQL, "PRIORytdBalances", mDSBalances, erMsg)) Then
                        Return False
                    End If

                    sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(mPostingStart.AddYears(-1), 1, True) & "," & xNullFunctions.dNull(mPostingEnd.AddYears(-1), 1, True) & "," & xNullFunctions.iNull(iCC, 1, True)
                    If Not (DT.SelectFill(sSQL, "PRIORBalances", mDSBalances, erMsg)) Then
                        Return False
                    End If


                    'CURRENT YEAR
                    Dim icurrYear As Integer = mPostingStart.Year
                    ' Budget year, meaning the fiscal year that holds the posting start. With
                    ' FYStartMonth 7, a start in March of Y gives Y-1, and a start in July or
                    ' later of Y gives Y.
                    If mPostingStart.Month > mFYMonth Then
                        icurrYear = mPostingStart.Year
                    ElseIf mPostingStart.Month < mFYMonth Then
                        icurrYear = mPostingStart.AddYears(-1).Year
                    ElseIf mPostingStart.Month = mFYMonth Then
                        icurrYear = mPostingStart.Year
                    End If

                    ' The annual budget for that year and cost center becomes the AnnualBudget
                    ' table. CreateChildAccount and CreateYTDChildAccount sum it per account.
                    sSQL = "EXEC [LoadReportingAnnualBudgetCC] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.iNull(icurrYear, 1, True) & "," & xNullFunctions.iNull(iCC, 1, True)
                    If Not (DT.SelectFill(sSQL, "AnnualBudget", mDSBalances, erMsg)) Then
                        Return False
                    End If


                    ' Becomes True when any of the four balance tables has a row with
                    ' TransactionCount above zero, or when AnnualBudget has a nonzero
                    ' BudgetedAmount. The empty If branches leave it unchanged.
                    Dim bNoTransactionsFound As Boolean = False

                    If Not mDSBalances.Tables("ytdBalances").Select("TransactionCount > 0").Length > 0 Then

                    Else
                        bNoTransactionsFound = True
                    End If
                    If Not mDSBalances.Tables("Balances").Select("TransactionCount > 0").Length > 0 Then

                    Else
                        bNoTransactionsFound = True
                    End If

                    If Not mDSBalances.Tables("PRIORytdBalances").Select("TransactionCount > 0").Length > 0 Then

                    Else
                        bNoTransactionsFound = True
                    End If

                    If Not mDSBalances.Tables("PRIORBalances").Select("TransactionCount > 0").Length > 0 Then

                    Else
                        bNoTransactionsFound = True
                    End If

                    ' This check accepts any nonzero budget, including a negative one. The
                    ' per-account count in ParseOutData is raised only by positive budget rows.
                    If Not mDSBalances.Tables("AnnualBudget").Select("BudgetedAmount <> 0").Length > 0 Then

                    Else
                        bNoTransactionsFound = True
                    End If


                    ' Only a cost center with some activity or budget is parsed and rendered; the
                    ' others add nothing to mHTML.
                    If bNoTransactionsFound = True Then

                        'LETS PARSE THE DATA
                        If Not ParseOutData(mbShowAccountNumber, erMsg) Then
                            Return False
                        End If

                        'NOW RUN THE REPORT
                        If Not RunHTMLReport(erMsg) Then
                            Return False
                        End If

                        'ADD AN ENTER HERE
                        If iCounter <> mArCCIDS.Count - 1 Then
                            ' A page-break paragraph, styled by p.break in the built-in
                            ' stylesheet, goes after every index except the last.
                            mHTML &= "<p class=""break"">&nbsp;</p>"
                        End If
                    End If
                Next iCounter


                'CLOSE THE PAGE
                mHTML &= "</body></html>"

                ' By this point the body and html tags have been closed once, after all sections.
                Return True
            Catch ex As Exception

                ' Exceptions are not turned into erMsg here; they reach the caller as thrown.
                Throw


            End Try


        End Using
    End Function

    ''' <summary>
    ''' Folds the five tables into ReportAccount entries under the four groups. A first pass walks
    ''' the top-level accounts of the period table and sums each with its direct children across all
    ''' the tables. A second pass lists YTD rows the first pass did not reach. A Used column marks
    ''' rows already counted, so later selects with Used IS NULL skip them. On any exception it
    ''' returns False with the message in erMsg.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean

        ' Running sums per account. totBalance is the period actual in the first pass and the YTD
        ' actual in the second pass, and YTDTotBalance is the YTD actual.
        Dim totBalance As Decimal
        Dim YTDTotBalance As Decimal

        ' Counts transactions plus some extra marks; an account is listed only when this count
        ' ends above zero.
        Dim totCount As Integer

        ' New group objects drop any categories and accounts left from the previous cost center.
        Try


            'GET INCOME AND EXPENSES

            mIncome = New PrimaryType("Income")
            mExpense = New PrimaryType("Expense")

            mReserveIncome = New PrimaryType("Reserve Income")
            mReserveExpense = New PrimaryType("Reserve Expense")

            ' Used is added as an Integer column to the three tables that are read with Used IS
            ' NULL. Every row starts null, and setting it to 1 hides the row from later selects.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))
            mDSBalances.Tables("PRIORytdBalances").Columns.Add("Used", GetType(Integer))
            mDSBalances.Tables("PRIORBalances").Columns.Add("Used", GetType(Integer))

            Dim dRows As DataRow()
            ' Top-level accounts of the period table, where ParentID is 0 or null, ordered by
            ' SortOrder, then category name, then account number. This order decides the order in
            ' which accounts are added to their categories.
            dRows = mDSBalances.Tables("Balances").Select("ParentID = 0  OR ParentID IS NULL", "SortOrder,CategoryName, AccountNumber")


            For Each dr As DataRow In dRows
                ' Starts from the parent's own period balance; the next lines start from its own
                ' transaction count.
                totBalance = CDec(xNullFunctions.decNull(dr("Balance"), 0, True, Nothing))

                YTDTotBalance = 0
                totCount = xNullFunctions.iNull(dr("TransactionCount"), 0, True)
                ' currBalanceT collects prior-year period actuals and PriorYearTotal collects
                ' prior-year YTD actuals. They are passed on as the account's Budgeted and
                ' YTDBudgeted, which the report prints under the prior-year Actual and prior YTD
                ' columns.
                Dim currBalanceT As Decimal = 0
                Dim PriorYearTotal As Decimal = 0

                'NOW GET THE CHILDREN
                For Each drT2 As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                    ' Each child row in the period table adds its balance and count to the parent,
                    ' so a parent line shows itself plus its direct children. Only one level of
                    ' children is followed.
                    totBalance = totBalance + xNullFunctions.decNull(drT2("Balance"), 0, True, Nothing)
                    totCount = totCount + xNullFunctions.iNull(drT2("TransactionCount"), 0, True)
                    'GET THE PRIOR PERIODS
                    Dim drTempBalancePRIOR As DataRow() = mDSBalances.Tables!PRIORBalances.Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(drT2!AccountID, 0, True))
                    For Each dr2 As DataRow In drTempBalancePRIOR
                        ' The child's prior-period rows are added to the parent's prior sum.
                        ' Marking them Used keeps any later Used IS NULL select over PRIORBalances
                        ' from adding them again.
                        currBalanceT += xNullFunctions.decNull(dr2!Balance, 0, True, Nothing)
                        totCount = totCount + xNullFunctions.iNull(dr2!TransactionCount, 0, True)
                        dr2!Used = 1
                    Next dr2
                Next drT2

                'LETS FIND THE YTD COLUMN
                Dim drTempYTDBalance As DataRow() = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                ' The parent's own YTD rows. For each of them, every YTD child of the parent is
                ' added and marked, together with that child's unused prior-year YTD rows. When
                ' the parent has no YTD row, children that also have period rows are picked up by
                ' the later loop over the period children.
                For Each dr2 As DataRow In drTempYTDBalance
                    YTDTotBalance += xNullFunctions.decNull(dr2!Balance, 0, True, Nothing)
                    totCount = totCount + xNullFunctions.iNull(dr2!TransactionCount, 0, True)
                    dr2!Used = 1

                    'LETS FIND THE CHILDREN
                    Dim dr22 As DataRow() = mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))

                    For Each dr23 As DataRow In dr22
                        YTDTotBalance += xNullFunctions.decNull(dr23!Balance, 0, True, Nothing)
                        totCount = totCount + xNullFunctions.iNull(dr23!TransactionCount, 0, True)
                        dr23!Used = 1
                        'LETS FIND THE PRIOR COLUMN
                        Dim dr25 As DataRow() = mDSBalances.Tables("PRIORYTDBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(dr23!AccountID, 0, True))
                        ' The prior-YTD rows matched here belong to the child account (dr23).
                        ' Marking them Used keeps them from being added again.
                        For Each dr24 As DataRow In dr25
                            PriorYearTotal += xNullFunctions.decNull(dr24!Balance, 0, True, Nothing)
                            totCount = totCount + xNullFunctions.iNull(dr24!TransactionCount, 0, True)
                            dr24!Used = 1
                        Next dr24

                    Next dr23


                Next dr2


                'LETS FIND THE PRIOR COLUMN
                Dim drTempYTDPRIORBalance As DataRow() = mDSBalances.Tables("PRIORBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                ' The parent's own prior-year period rows. After each row, one more is added to
                ' the count if the running prior sum is positive, so a positive prior amount alone
                ' can list the account. For example, a single row of 250 with TransactionCount 0
                ' leaves the count at 1.
                For Each dr2 As DataRow In drTempYTDPRIORBalance
                    currBalanceT += xNullFunctions.decNull(dr2!Balance, 0, True, Nothing)
                    totCount = totCount + xNullFunctions.iNull(dr2!TransactionCount, 0, True)
                    dr2!Used = 1
                    If currBalanceT > 0 Then
                        totCount = totCount + 1
                    End If

                Next dr2


                'LETS FIND THE PRIOR COLUMN
                Dim drTempYTDPRIORBalanceYTD As DataRow() = mDSBalances.Tables("PRIORYTDBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                ' The same treatment for the parent's own prior-year YTD rows. A positive running
                ' PriorYearTotal adds one to the count after each row.
                For Each dr2 As DataRow In drTempYTDPRIORBalanceYTD
                    PriorYearTotal += xNullFunctions.decNull(dr2!Balance, 0, True, Nothing)
                    totCount = totCount + xNullFunctions.iNull(dr2!TransactionCount, 0, True)
                    dr2!Used = 1
                    If PriorYearTotal > 0 Then
                        totCount = totCount + 1
                    End If

                Next dr2

                'NOW GET THE CHILDREN'S UNUSED YTD AND PRIOR YTD ROWS
                For Each drT2 As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                    ' Children's YTD rows not yet marked Used are added to YTDTotBalance and
                    ' marked. Each such row also adds one to totCount, so the parent is shown.
                    Dim drTempBudgetBalanceYTD As DataRow() = mDSBalances.Tables("YTDBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(drT2!AccountID, 0, True))
                    For Each dr2 As DataRow In drTempBudgetBalanceYTD
                        YTDTotBalance += xNullFunctions.decNull(dr2!Balance, 0, True, Nothing)
                        totCount = totCount + xNullFunctions.iNull(dr2!TransactionCount, 0, True)
                        dr2!Used = 1
                        totCount = totCount + 1
                    Next dr2

                    'GET THE PRIOR PERIODS
                    Dim drTempBalancePRIOR As DataRow() = mDSBalances.Tables!PRIORYTDBalances.Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(drT2!AccountID, 0, True))
                    ' Children's prior-year YTD rows that are still unused, such as those of a
                    ' child whose parent had no YTD row, are added to PriorYearTotal. Each of them
                    ' also adds one to the count.
                    For Each dr25 As DataRow In drTempBalancePRIOR
                        PriorYearTotal += xNullFunctions.decNull(dr25!Balance, 0, True, Nothing)
                        totCount = totCount + xNullFunctions.iNull(dr25!TransactionCount, 0, True)
                        dr25!Used = 1
                        totCount = totCount + 1

                    Next dr25
                Next drT2


                'NOW GET THE BUDGET
                Dim drTempAnnualBudget As DataRow() = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                ' Each positive budget row for the parent adds one to the count, so a budgeted
                ' account with no activity is still listed. A zero or negative budget row adds
                ' nothing.
                For Each dr2 As DataRow In drTempAnnualBudget
                    If xNullFunctions.decNull(dr2("BudgetedAmount"), 0, True, Nothing) > 0 Then
                        totCount += 1
                    End If
                Next dr2


                ' Gate for listing: the count from transactions, the extra marks and positive
                ' budgets must be above zero.
                If totCount > 0 Then
                    ' Balance-sheet accounts are left out. The type tests run in the order Income,
                    ' Expense, Reserve Income, Reserve Expense, and the first match picks the
                    ' group. A type that matches none of them is dropped.
                    If IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True)) = False Then
                        Dim primObj As PrimaryType = Nothing

                        If (IsIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) = True) Then
                            primObj = mIncome
                        ElseIf (IsExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) = True) Then
                            primObj = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) = True Then
                            primObj = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) = True Then
                            primObj = mReserveExpense
                        End If

                        If Not primObj Is Nothing Then
                            ' GetCategory maps the row to a category of the chosen group; a
                            ' Nothing result drops the account.
                            Dim catObj As Category = primObj.GetCategory(dr)
                            If Not catObj Is Nothing Then
                                ' The argument order maps the sums onto ReportAccount: period
                                ' actual to Total, YTD actual to YTDTotal, prior period to
                                ' Budgeted, prior YTD to YTDBudgeted.
                                catObj.ChildAccounts.Add(CreateChildAccount(dr, totBalance, YTDTotBalance, currBalanceT, PriorYearTotal, bShowAccountNumber))
                            End If
                        End If
                    End If

                End If


            Next dr

            ' Second pass: YTD rows still unused after the first pass. These are accounts with YTD
            ' activity but no top-level row in the period table, ordered by category and account
            ' number.
            Dim drOtherYTD() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")

            For Each drYTD As DataRow In drOtherYTD
                ' The array was taken before the loop. A row marked Used as a child of an earlier
                ' row in this pass is still in it, and this re-check skips it.
                If Not IsDBNull(drYTD("Used")) Then Continue For
                drYTD("Used") = 1
                ' Here totBalance is a YTD amount: the row's own YTD balance plus its unused YTD
                ' children. The children are marked, so they are not listed on their own.
                totBalance = CDec(xNullFunctions.decNull(drYTD("Balance"), 0, True, Nothing))
                totCount = xNullFunctions.iNull(drYTD("TransactionCount"), 0, True)

                ' No prior-year figures are gathered for these accounts, so both sums stay zero
                ' and their prior columns show zero.
                Dim currBalanceT As Decimal = 0
                Dim PriorYearTotal As Decimal = 0

                'CHILDREN ARE UNUSED COLUMNS
                For Each drT2 As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(drYTD("AccountID"), 0, True))
                    totBalance = totBalance + xNullFunctions.decNull(drT2("Balance"), 0, True, Nothing)
                    totCount = totCount + xNullFunctions.iNull(drT2("TransactionCount"), 0, True)
                    drT2("Used") = 1
                Next drT2


                'NOW GET THE BUDGET
                Dim drTempAnnualBudget As DataRow() = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(drYTD("AccountID"), 0, True))
                ' Same budget rule as in the first pass: only positive budget rows raise the
                ' count.
                For Each dr2 As DataRow In drTempAnnualBudget
                    If xNullFunctions.decNull(dr2("BudgetedAmount"), 0, True, Nothing) > 0 Then
                        totCount += 1
                    End If
                Next dr2

                If totCount > 0 Then
                    If IsBalanceSheetItem(xNullFunctions.sNull(drYTD("AccountType"), 0, True)) = False Then
                        Dim primObj As PrimaryType = Nothing

                        If (IsIncome(xNullFunctions.sNull(drYTD("AccountType"), 0, True)) = True) Then
                            primObj = mIncome
                        ElseIf (IsExpense(xNullFunctions.sNull(drYTD("AccountType"), 0, True)) = True) Then
                            primObj = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(drYTD("AccountType"), 0, True)) = True Then
                            primObj = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(drYTD("AccountType"), 0, True)) = True Then
                            primObj = mReserveExpense
                        End If

                        If Not primObj Is Nothing Then
                            Dim catObj As Category = primObj.GetCategory(drYTD)
                            If Not catObj Is Nothing Then
                                ' totBalance lands in YTDTotal, and the period Total is not set
                                ' here. Budgeted and YTDBudgeted receive the zero prior amounts.
                                catObj.ChildAccounts.Add(CreateYTDChildAccount(drYTD, totBalance, currBalanceT, CInt(PriorYearTotal), bShowAccountNumber))
                            End If
                        End If
                    End If

                End If


            Next


        Catch ex As Exception

            ' Any exception ends parsing with False and its message in erMsg; the groups may be
            ' left partly filled.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Makes the ReportAccount for a first-pass account from the sums ParseOutData computed. It
    ''' totals the annual budget from the account's own budget rows plus the unused budget rows of
    ''' each child found in ytdBalances or Balances. Exceptions are rethrown.
    ''' </summary>
    Private Function CreateChildAccount( _
                                    ByVal dr As DataRow, _
                                    ByVal TotBalance As Decimal, _
                                    ByVal YTDTotBalance As Decimal, _
                                    ByVal budgetedBal As Decimal, _
                                    ByVal YTDBudgetedBal As Decimal, _
                                    ByVal bShowAccountNumber As Boolean) As ReportAccount

        Try
            Dim raObj As New ReportAccount(bShowAccountNumber)

            raObj.AccountID = CInt(xNullFunctions.iNull(dr("AccountID"), 0, True))

            raObj.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
            raObj.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)

            raObj.Total = TotBalance
            raObj.YTDTotal = YTDTotBalance
            raObj.Budgeted = budgetedBal
            raObj.YTDBudgeted = YTDBudgetedBal


            ' Added on the first call for each DataSet. It is typed String because rows are marked
            ' with X.
            If Not mDSBalances.Tables("AnnualBudget").Columns.Contains("Used") Then
                mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(String))
            End If

            ' The account's own budget rows are summed without the Used filter and are not marked.
            Dim drTempAnnualBudget As DataRow() = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(raObj.AccountID, 1, True))
            For Each dr2 As DataRow In drTempAnnualBudget
                raObj.AnnualBudget += xNullFunctions.decNull(dr2("BudgetedAmount"), 0, True, Nothing)
            Next

            'PARSE CHILDREN INTO THE ACCOUNT
            Dim drT As DataRow() = mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(raObj.AccountID, 0, True))
            ' Child budgets are looked up through both ytdBalances and Balances, because a child
            ' may appear in either table or in both. A child with a budget of 400 that appears in
            ' both adds 400 in this loop and is marked X, and the second loop then finds no unused
            ' row for it.
            For Each drT2 As DataRow In drT

                'GET THE BUDGET
                Dim drTempBudgetBalanceYTD As DataRow() = mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(drT2!AccountID, 0, True))
                For Each dr25 As DataRow In drTempBudgetBalanceYTD
                    raObj.AnnualBudget += xNullFunctions.decNull(dr25!BudgetedAmount, 0, True, Nothing)
                    dr25!Used = "X"
                Next dr25

            Next

            'PARSE CHILDREN INTO THE ACCOUNT
            Dim drT2Balance As DataRow() = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(raObj.AccountID, 0, True))
            ' Children that appear only in the period table get their budgets added here, under
            ' the same Used rule.
            For Each drT2 As DataRow In drT2Balance

                'GET THE BUDGET
                Dim drTempBudgetBalanceYTD As DataRow() = mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(drT2!AccountID, 0, True))
                For Each dr25 As DataRow In drTempBudgetBalanceYTD
                    raObj.AnnualBudget += xNullFunctions.decNull(dr25!BudgetedAmount, 0, True, Nothing)
                    dr25!Used = "X"
                Next dr25

            Next
            Return raObj
        Catch ex As Exception
            Throw
        End Try


    End Function


    ''' <summary>
    ''' Makes the ReportAccount for a second-pass account. It takes the YTD actual and the given
    ''' prior amounts, and its annual budget comes from the account's own budget rows only, without
    ''' looking at children or at the Used marks. Exceptions are rethrown.
    ''' </summary>
    Private Function CreateYTDChildAccount( _
                                    ByVal dr As DataRow, _
                                    ByVal totBalance As Decimal, _
                                    ByVal budgetedBal As Decimal, _
                                   ByVal YTDBudgetedBal As Integer, _
                                    ByVal bShowAccountNumber As Boolean) As ReportAccount

        Try
            Dim raObj As New ReportAccount(bShowAccountNumber)
            raObj.AccountID = CInt(xNullFunctions.iNull(dr("AccountID"), 0, True))
            raObj.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
            raObj.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)

            raObj.YTDTotal = totBalance
            raObj.Budgeted = budgetedBal
            ' The parameter is an Integer because the caller converts its value with CInt, and it
            ' is turned back to Decimal here. In this file's only call that value is zero.
            raObj.YTDBudgeted = CDec(YTDBudgetedBal)


            'NOW GET THE BUDGET
            Dim drTempAnnualBudget As DataRow() = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(raObj.AccountID, 1, True))
            ' Selected by account ID alone, so a budget row already marked X by CreateChildAccount
            ' is still included.
            For Each dr2 As DataRow In drTempAnnualBudget
                ' Summed: with several budget rows for the account, every row's amount is
                ' included.
                raObj.AnnualBudget += CDec(xNullFunctions.decNull(dr2("BudgetedAmount"), 0, True, Nothing))
            Next dr2

            Return raObj
        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Starts mHTML with the XHTML doctype, the head and the opening body tag, followed by a style
    ''' block. It assigns mHTML rather than appending to it, so it must run before any RunHTMLReport
    ''' call. It returns False, with erMsg set, only from the built-in branch's exception handler.
    ''' </summary>
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean
        ' With a user definition, the report title goes into the head, and the style block comes
        ' from BuildStyleSection for mURD.
        If Not mURD Is Nothing Then
            Dim sHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sHTML.Append("<head><title>")
            sHTML.Append(Me.ReportTitle)
            sHTML.Append("</title>")
            sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
            sHTML.Append("</script></head><body>")


            'WE WANT TO OVERRIDE THE STYLE SECTION
            sHTML.Append(BuildStyleSection(mURD, True, 0))

            mHTML = sHTML.ToString
        Else
            Try


                ' Built-in path: the head has an empty title, and a fixed stylesheet follows the
                ' opening body tag.
                Dim sHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sHTML.Append("<head><title></title>")
                sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                sHTML.Append("</script></head><body>")

                ' The classes here match the markup of the mURD-Nothing branches: bodyStyle for
                ' the table, its header, total and grand cells, BorderAround for the column-group
                ' captions, and break for the page breaks between cost centers.
                sHTML.Append("<style type=""text/css"">")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("table.headerStyle {")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("background-color: white;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("}")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("table.headerStyle th {")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
                sHTML.Append("}")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("table.headerStyle td {")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                sHTML.Append("}")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("table.bodyStyle {")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("background-color: white;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("}")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("table.bodyStyle th {")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sHTML.Append("cellpadding:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-bottom-width:2px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-top-width:0px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("table.bodyStyle td.header {")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sHTML.Append("}")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("table.bodyStyle td {")
                sHTML.Append("" & vbCrLf)
                ' mso-number-format is a property Microsoft Excel reads when it opens HTML; the
                ' value used here formats body cells as text.
                sHTML.Append("mso-number-format:\@;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt;}")

                ' When printing, the thead repeats at the top of each page, so the client, the
                ' title and the column headings stay above every printed page of a long table.
                sHTML.Append("@media print {")
                sHTML.Append("thead {display: table-header-group;}")
                sHTML.Append("}")


                sHTML.Append("" & vbCrLf)
                sHTML.Append("table.bodyStyle td.total {")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                sHTML.Append("cellpadding:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-bottom-width:0px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-top-width:1px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append("table.bodyStyle td.grand {")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("font-family:Arial;font-size:8pt;")
                sHTML.Append("cellpadding:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-bottom-width:0px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-top-width:1px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sHTML.Append("p.BorderAround {")
                sHTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
                sHTML.Append("border-style:groove;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-bottom-width:2px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-top-width:1px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-right-width:2px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-left-width:1px;}")
                sHTML.Append("p.underline {")
                sHTML.Append("cellpadding:0;")
                sHTML.Append("border-style:groove;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-bottom-width:2px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-top-width:0px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-right-width:0px;")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("border-left-width:0px;}")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("p.break { page-break-before: always; }")
                sHTML.Append("" & vbCrLf)
                sHTML.Append("</style>")
                sHTML.Append("" & vbCrLf)


                ' Replaces any earlier content, which is why a new RunReport run starts a fresh
                ' page.
                mHTML = sHTML.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Appends one cost center's table to mHTML from the groups ParseOutData filled. The ten
    ''' columns are: label, period actual for the start year, the same period a year earlier, their
    ''' variance, a spacer, the matching YTD pair and its variance, annual budget, and remaining
    ''' budget. Both branches write the same structure; only the built-in branch turns exceptions
    ''' into erMsg.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using MethodTimeLogger.LogRunTime(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Report Execution")

            Dim testincome As Boolean = True
            Dim testexpense As Boolean = True
            Dim testbudget As Boolean = True

            If Not mURD Is Nothing Then

                Dim rOut As New StringBuilder
                rOut.Append("<table width = ""100%"" border = ""0"">")
                rOut.Append(vbCrLf)
                rOut.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                ' colCount makes the title rows span all ten columns. The width strings carry
                ' their own quotes because they are dropped straight into attributes.
                Dim colCount As Integer = 10
                Dim col1Wid As String = """25%"""
                Dim col2Wid As String = """8%"""

                rOut.Append("<thead>")
                rOut.Append("<tr><td class=""header"" colspan=""" & colCount.ToString & """>" & ClientName & "</th></tr>")
                rOut.Append("<tr><td class=""header""  colspan=""" & colCount.ToString & """>" & ReportTitle & "</th></tr>")
                rOut.Append("<tr><td class=""header""  colspan=""" & colCount.ToString & """>" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</td></tr>")
                rOut.Append("<tr><td></td>")
                ' Two captions, each spanning three columns, sit over the period triple and the
                ' YTD triple, with empty cells above the label and spacer columns.
                rOut.Append("<td align=""center"" colspan=""" & 3 & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>")
                rOut.Append("<td></td>")
                rOut.Append("<td align=""center"" colspan=""" & 3 & """ ><p class=""BorderAround"">" & "Year To Date" & "</p></td>")
                rOut.Append("</tr>")

                rOut.Append("<tr>")
                rOut.Append("<td>&nbsp;</td>")
                ' Column years come from the posting start: a start in year Y labels the columns Y
                ' and Y-1.
                rOut.Append("<th align=""right"">" & mPostingStart.Year & " Actual</th>")
                rOut.Append("<th align=""right"">" & mPostingStart.AddYears(-1).Year & " Actual</th>")
                rOut.Append("<th align=""right"">" & "Variance" & "</th>")
                rOut.Append("<td>&nbsp;</td>")
                rOut.Append("<th align=""right"">YTD " & mPostingStart.Year & "</th>")
                rOut.Append("<th align=""right"">YTD " & mPostingStart.AddYears(-1).Year & "</th>")
                rOut.Append("<th align=""right"">" & "Variance" & "</th>")
                rOut.Append("<th align=""right"">Annual Budget</th>")
                rOut.Append("<th align=""right"">Remaining</th>")
                rOut.Append("</tr>")
                rOut.Append("</thead>")

                ' Income comes first, then Expense. Each call also stores the group's grand
                ' totals, which the net lines below read, so these calls must come first.
                If Not AddPrimaryObjSection(Me.mIncome, rOut, col1Wid, col2Wid, colCount, Nothing, Nothing, testbudget, testincome, testexpense, erMsg) Then
                    Return False
                End If

                If Not AddPrimaryObjSection(Me.mExpense, rOut, col1Wid, col2Wid, colCount, Nothing, Nothing, testbudget, testincome, testexpense, erMsg) Then
                    Return False
                End If

                ' The reserve groups are shown after a blank row, and only when either of them has
                ' items.
                If Me.mReserveIncome.HasItems Or Me.mReserveExpense.HasItems Then
                    rOut.Append("<tr><td>&nbsp;</td></tr>")
                    If Not AddPrimaryObjSection(Me.mReserveIncome, rOut, col1Wid, col2Wid, colCount, Nothing, Nothing, testbudget, testincome, testexpense, erMsg) Then
                        Return False
                    End If
                    If Not AddPrimaryObjSection(Me.mReserveExpense, rOut, col1Wid, col2Wid, colCount, Nothing, Nothing, testbudget, testincome, testexpense, erMsg) Then
                        Return False
                    End If
                End If

                ' The combined line is requested only when either reserve group's Total is
                ' nonzero. AddTotalNetIncomeLine and AddNetIncomeLine write nothing while mURD is
                ' set, so in this branch these calls add no rows.
                If Math.Abs(Me.mReserveExpense.Total) > 0 Or Math.Abs(Me.mReserveIncome.Total) > 0 Then
                    AddTotalNetIncomeLine(rOut, Me.mIncome, Me.mExpense, Me.mReserveIncome, Me.mReserveExpense, Nothing)
                End If

                ' Operating net: income minus expense, labelled with the current cost center's
                ' name.
                AddNetIncomeLine(rOut, Me.mIncome, Me.mExpense, "Total " & mCurCCName & " Net Income", Nothing)

                If Me.mReserveIncome.HasItems Or Me.mReserveExpense.HasItems Then
                    AddNetIncomeLine(rOut, Me.mReserveIncome, Me.mReserveExpense, "Reserve Net Income", Nothing)
                End If
                rOut.Append("<tr><td>&nbsp;</td></tr>")

                rOut.Append("</td></tr></table>")
                rOut.Append("</td></tr></table>")
                rOut.Append(vbCrLf)

                ' Appended, not assigned, so the sections for several cost centers follow the head
                ' in order.
                mHTML &= rOut.ToString
            Else
                ' Built-in branch: same layout as above, with any exception returned as False and
                ' its message in erMsg.
                Try
                    Dim rOut As New StringBuilder
                    rOut.Append("<table width = ""100%"" border = ""0"">")
                    rOut.Append(vbCrLf)
                    rOut.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                    Dim colCount As Integer = 10
                    Dim col1Wid As String = """25%"""
                    Dim col2Wid As String = """8%"""

                    rOut.Append("<thead>")
                    rOut.Append("<tr><td class=""header"" colspan=""" & colCount.ToString & """>" & ClientName & "</th></tr>")
                    rOut.Append("<tr><td class=""header""  colspan=""" & colCount.ToString & """>" & ReportTitle & "</th></tr>")
                    rOut.Append("<tr><td class=""header""  colspan=""" & colCount.ToString & """>" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</td></tr>")
                    rOut.Append("<tr><td></td>")
                    rOut.Append("<td align=""center"" colspan=""" & 3 & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>")
                    rOut.Append("<td></td>")
                    rOut.Append("<td align=""center"" colspan=""" & 3 & """ ><p class=""BorderAround"">" & "Year To Date" & "</p></td>")
                    rOut.Append("</tr>")

                    rOut.Append("<tr>")
                    rOut.Append("<td>&nbsp;</td>")
                    rOut.Append("<th align=""right"">" & mPostingStart.Year & " Actual</th>")
                    rOut.Append("<th align=""right"">" & mPostingStart.AddYears(-1).Year & " Actual</th>")
                    rOut.Append("<th align=""right"">" & "Variance" & "</th>")
                    rOut.Append("<td>&nbsp;</td>")
                    rOut.Append("<th align=""right"">YTD " & mPostingStart.Year & "</th>")
                    rOut.Append("<th align=""right"">YTD " & mPostingStart.AddYears(-1).Year & "</th>")
                    rOut.Append("<th align=""right"">" & "Variance" & "</th>")
                    rOut.Append("<th align=""right"">Annual Budget</th>")
                    rOut.Append("<th align=""right"">Remaining</th>")
                    rOut.Append("</tr>")
                    rOut.Append("</thead>")


                    If Not AddPrimaryObjSection(Me.mIncome, rOut, col1Wid, col2Wid, colCount, Nothing, Nothing, testbudget, testincome, testexpense, erMsg) Then
                        Return False
                    End If

                    If Not AddPrimaryObjSection(Me.mExpense, rOut, col1Wid, col2Wid, colCount, Nothing, Nothing, testbudget, testincome, testexpense, erMsg) Then
                        Return False
                    End If

                    If Me.mReserveIncome.HasItems Or Me.mReserveExpense.HasItems Then
                        rOut.Append("<tr><td>&nbsp;</td></tr>")
                        If Not AddPrimaryObjSection(Me.mReserveIncome, rOut, col1Wid, col2Wid, colCount, Nothing, Nothing, testbudget, testincome, testexpense, erMsg) Then
                            Return False
                        End If
                        If Not AddPrimaryObjSection(Me.mReserveExpense, rOut, col1Wid, col2Wid, colCount, Nothing, Nothing, testbudget, testincome, testexpense, erMsg) Then
                            Return False
                        End If
                    End If

                    If Math.Abs(Me.mReserveExpense.Total) > 0 Or Math.Abs(Me.mReserveIncome.Total) > 0 Then
                        AddTotalNetIncomeLine(rOut, Me.mIncome, Me.mExpense, Me.mReserveIncome, Me.mReserveExpense, Nothing)
                    End If

                    AddNetIncomeLine(rOut, Me.mIncome, Me.mExpense, "Total " & mCurCCName & " Net Income", Nothing)

                    If Me.mReserveIncome.HasItems Or Me.mReserveExpense.HasItems Then
                        AddNetIncomeLine(rOut, Me.mReserveIncome, Me.mReserveExpense, "Reserve Net Income", Nothing)
                    End If
                    rOut.Append("<tr><td>&nbsp;</td></tr>")

                    rOut.Append("</td></tr></table>")
                    rOut.Append("</td></tr></table>")
                    rOut.Append(vbCrLf)

                    mHTML &= rOut.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

            End If
            Return True
        End Using
    End Function


    ''' <summary>
    ''' Writes one group: a heading row, then for each category its accounts, a category total row
    ''' and a blank row, then a group total row. It also stores the group's grand actual, prior,
    ''' variance and annual-budget totals on PrimObj for the net-income lines. It returns False with
    ''' erMsg on an exception.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As PrimaryType, ByRef HTML As StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, _
    ByRef dt As DataTable, ByRef arColumns As ArrayList, _
    ByVal bContainsAccount As Boolean, _
             ByVal bContainsPeriod As Boolean, _
             ByVal bContainsYTD As Boolean, _
             ByRef erMsg As String) As Boolean

        If mURD IsNot Nothing Then
            Try
                Dim reverse As Boolean = False

                ' Groups whose name contains income, such as Income and Reserve Income, have their
                ' amounts multiplied by -1 for display. Expense groups print amounts as stored.
                If PrimObj.Name.Trim.ToLower.Contains("income") Then
                    reverse = True
                End If

                HTML.Append("<tr>")
                HTML.Append("<th class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ align=""left"" width=" & col1Width & ">" & PrimObj.Name & "</th>")
                HTML.Append("</tr>")

                ' The grand sums hold display-signed amounts. The category sums keep the stored
                ' sign until they are printed.
                Dim GrandTotBalance As Decimal = 0
                Dim GrandTotBudget As Decimal = 0
                Dim GrandTotVariance As Decimal = 0

                Dim YTDGrandTotBalance As Decimal = 0
                Dim YTDGrandTotBudget As Decimal = 0
                Dim YTDGrandTotVariance As Decimal = 0

                Dim YTDGrandAnnualBudgetTotal As Decimal = 0
                Dim YTDGrandVarianceTotal As Decimal = 0


                For Each cat As Category In PrimObj.Categories

                    Dim tempTotBalance As Decimal = 0
                    Dim tempTotBudgeted As Decimal = 0
                    Dim tempTotVariance As Decimal = 0

                    Dim tempYTDTotBalance As Decimal = 0
                    Dim tempYTDTotBudgeted As Decimal = 0
                    Dim tempYTDTotVariance As Decimal = 0

                    Dim tempAnnualBudget As Decimal = 0
                    Dim tempGrandYTDAnnualBudget As Decimal = 0

                    HTML.Append("<tr><td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ width=""" & col1Width & """>" & cat.CategoryName & "</td></tr>")


                    For Each raObj As ReportAccount In cat.ChildAccounts
                        HTML.Append("<tr>")
                        HTML.Append("<td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>" & raObj.ToString & "</td>")
                        Dim dVar As Decimal = 0
                        If reverse Then
                            dVar = (raObj.Total * -1) - raObj.Budgeted
                        Else
                            dVar = ((raObj.Total * -1) - (raObj.Budgeted * -1)) * -1
                        End If

                        tempTotBalance += raObj.Total
                        tempTotBudgeted += raObj.Budgeted
                        tempTotVariance += dVar


                        ' The two period cells are the current actual (Total) and last year's
                        ' actual (Budgeted), each multiplied by -1 for income groups.
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(raObj.Total * IIf(reverse = True, -1, 1), 2) & "</td>")
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(raObj.Budgeted * IIf(reverse = True, -1, 1), 2) & "</td>")

                        ' Variance is the shown current minus the shown prior, times 1 for income
                        ' and times -1 for expense, so a rise in income or a fall in expense is
                        ' positive. Income with Total -1500 and Budgeted -1200 shows 1500 and 1200
                        ' with a variance of 300. Expense of 800 against 1000 shows (800 - 1000) *
                        ' -1 = 200.
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(((CDec(raObj.Total * IIf(reverse = True, -1, 1))) - (CDec(raObj.Budgeted * IIf(reverse = True, -1, 1)))) * IIf(reverse = True, 1, -1), 2) & "</td>")
                        HTML.Append("<td>&nbsp;</td>")
                        If reverse Then
                            dVar = ((raObj.YTDTotal * -1) - raObj.YTDBudgeted)
                        Else
                            dVar = ((raObj.YTDTotal * -1) - (raObj.YTDBudgeted * -1)) * -1
                        End If
                        tempYTDTotBalance += raObj.YTDTotal
                        tempYTDTotBudgeted += raObj.YTDBudgeted
                        tempYTDTotVariance += dVar

                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(raObj.YTDTotal * IIf(reverse = True, -1, 1), 2) & "</td>")
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(raObj.YTDBudgeted * IIf(reverse = True, -1, 1), 2) & "</td>")
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(((CDec(raObj.YTDTotal * IIf(reverse = True, -1, 1))) - (CDec(raObj.YTDBudgeted * IIf(reverse = True, -1, 1)))) * IIf(reverse = True, 1, -1), 2) & "</td>")
                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(raObj.AnnualBudget, 2) & "</td>")
                        ' Remaining is AnnualBudget minus the shown YTD actual. A budget of 5000
                        ' with an income YTDTotal of -3000 leaves 5000 - 3000 = 2000. The budget
                        ' itself is printed without any sign change.
                        Dim budgetVar As Decimal = (raObj.AnnualBudget - (CDec(raObj.YTDTotal * IIf(reverse = True, -1, 1))))
                        tempGrandYTDAnnualBudget += budgetVar

                        HTML.Append("<td class=""Amount" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(budgetVar, 2) & "</td>")
                        tempAnnualBudget += raObj.AnnualBudget

                        HTML.Append("</tr>")
                    Next raObj


                    ' Category totals apply the same sign rules to the category's summed raw
                    ' amounts.
                    HTML.Append("<tr><td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>" & "Total " & cat.CategoryName & "</td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(tempTotBalance * IIf(reverse = True, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(tempTotBudgeted * IIf(reverse = True, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(((CDec(tempTotBalance * IIf(reverse = True, -1, 1))) - (CDec(tempTotBudgeted * IIf(reverse = True, -1, 1)))) * IIf(reverse = True, 1, -1), 2) & "</td>")
                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(tempYTDTotBalance * IIf(reverse = True, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(tempYTDTotBudgeted * IIf(reverse = True, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(((CDec(tempYTDTotBalance * IIf(reverse = True, -1, 1))) - (CDec(tempYTDTotBudgeted * IIf(reverse = True, -1, 1)))) * IIf(reverse = True, 1, -1), 2) & "</td>")


                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(tempAnnualBudget, 2) & "</td>")

                    HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(tempGrandYTDAnnualBudget, 2) & "</td>")
                    HTML.Append("</tr>")

                    HTML.Append("<tr><td>&nbsp;</td></tr>")


                    'DO THE GANDTOTALS
                    GrandTotBalance += tempTotBalance * IIf(reverse = True, -1, 1)
                    ' The grand sums add display-signed category totals. The running variance kept
                    ' here is replaced after the loop by grand actual minus grand prior.
                    GrandTotBudget += tempTotBudgeted * IIf(reverse = True, -1, 1)
                    GrandTotVariance += (GrandTotBalance - GrandTotBudget) * IIf(reverse = True, -1, 1)

                    YTDGrandTotBalance += tempYTDTotBalance * IIf(reverse = True, -1, 1)
                    YTDGrandTotBudget += tempYTDTotBudgeted * IIf(reverse = True, -1, 1)
                    YTDGrandTotVariance += (YTDGrandTotBalance - YTDGrandTotBudget) * IIf(reverse = True, -1, 1)

                    YTDGrandAnnualBudgetTotal += tempAnnualBudget
                    YTDGrandVarianceTotal += tempGrandYTDAnnualBudget


                Next cat

                'ADD TOTALS
                PrimObj.GrandActualTotal = GrandTotBalance
                PrimObj.GrandBudgetTotal = GrandTotBudget
                ' The stored variance is the shown actual minus the shown prior, without the
                ' display sign. For an expense group of 800 against 1000 it is -200, which is
                ' printed below as 200.
                GrandTotVariance = GrandTotBalance - GrandTotBudget
                PrimObj.GrandVarianceTotal = GrandTotVariance

                PrimObj.GrandYTDActualTotal = YTDGrandTotBalance
                PrimObj.GrandYTDBudgetTotal = YTDGrandTotBudget
                YTDGrandTotVariance = YTDGrandTotBalance - YTDGrandTotBudget
                PrimObj.GrandYTDVarianceTotal = YTDGrandTotVariance

                ' PrimObj now carries the totals that AddNetIncomeLine and AddTotalNetIncomeLine
                ' subtract across groups.
                PrimObj.GrandAnnualBudgetTotal = YTDGrandAnnualBudgetTotal

                HTML.Append("<tr>")
                HTML.Append("<td><b>Total " & PrimObj.Name & "</b></td>")
                ' The grand values are already display-signed, so only the variance cells take the
                ' income or expense sign.
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(GrandTotBalance, 2) & "</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(GrandTotBudget, 2) & "</td>")

                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(GrandTotVariance * IIf(reverse = True, 1, -1), 2) & "</td>")


                HTML.Append("<td>&nbsp;</td>")


                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(YTDGrandTotBalance, 2) & "</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(YTDGrandTotBudget, 2) & "</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(YTDGrandTotVariance * IIf(reverse = True, 1, -1), 2) & "</td>")


                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(YTDGrandAnnualBudgetTotal, 2) & "</td>")
                HTML.Append("<td class=""amounttotal" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """  align=""right"">" & FormatCurrency(YTDGrandVarianceTotal, 2) & "</td>")
                HTML.Append("</tr>")

                HTML.Append("<tr><td colspan=""" & totColumnCount & """>&nbsp;</td></tr>")


            Catch ex As Exception
                erMsg = ex.Message
                Return False

            End Try
        Else
            ' Built-in branch: the same figures and totals with plain cells, underlined category
            ' names, and the total and grandtotal cell classes.
            Try
                Dim reverse As Boolean = False

                If PrimObj.Name.Trim.ToLower.Contains("income") Then
                    reverse = True
                End If

                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" colspan=""" & totColumnCount & """><b>" & PrimObj.Name & "</b></td>")
                HTML.Append("</tr>")

                Dim GrandTotBalance As Decimal = 0
                Dim GrandTotBudget As Decimal = 0
                Dim GrandTotVariance As Decimal = 0

                Dim YTDGrandTotBalance As Decimal = 0
                Dim YTDGrandTotBudget As Decimal = 0
                Dim YTDGrandTotVariance As Decimal = 0

                Dim YTDGrandAnnualBudgetTotal As Decimal = 0
                Dim YTDGrandVarianceTotal As Decimal = 0

                For Each cat As Category In PrimObj.Categories

                    Dim tempTotBalance As Decimal = 0
                    Dim tempTotBudgeted As Decimal = 0
                    Dim tempTotVariance As Decimal = 0

                    Dim tempYTDTotBalance As Decimal = 0
                    Dim tempYTDTotBudgeted As Decimal = 0
                    Dim tempYTDTotVariance As Decimal = 0

                    Dim tempAnnualBudget As Decimal = 0
                    Dim tempGrandYTDAnnualBudget As Decimal = 0

                    HTML.Append("<tr><td colspan=""" & totColumnCount & """><u>" & cat.CategoryName & "</u></td></tr>")

                    For Each raObj As ReportAccount In cat.ChildAccounts
                        HTML.Append("<tr>")
                        HTML.Append("<td>" & raObj.ToString & "</td>")

                        Dim dVar As Decimal = 0
                        If reverse Then
                            dVar = (raObj.Total * -1) - raObj.Budgeted
                        Else
                            dVar = ((raObj.Total * -1) - (raObj.Budgeted * -1)) * -1
                        End If

                        tempTotBalance += raObj.Total
                        tempTotBudgeted += raObj.Budgeted
                        tempTotVariance += dVar


                        ' Plain cells carry the same values and sign rules as the mURD branch
                        ' above.
                        HTML.Append("<td align=""right"">" & FormatCurrency(raObj.Total * IIf(reverse = True, -1, 1), 2) & "</td>")
                        HTML.Append("<td align=""right"">" & FormatCurrency(raObj.Budgeted * IIf(reverse = True, -1, 1), 2) & "</td>")

                        HTML.Append("<td align=""right"">" & FormatCurrency(((CDec(raObj.Total * IIf(reverse = True, -1, 1))) - (CDec(raObj.Budgeted * IIf(reverse = True, -1, 1)))) * IIf(reverse = True, 1, -1), 2) & "</td>")

                        HTML.Append("<td>&nbsp;</td>")

                        If reverse Then
                            dVar = ((raObj.YTDTotal * -1) - raObj.YTDBudgeted)
                        Else
                            dVar = ((raObj.YTDTotal * -1) - (raObj.YTDBudgeted * -1)) * -1
                        End If

                        tempYTDTotBalance += raObj.YTDTotal
                        tempYTDTotBudgeted += raObj.YTDBudgeted
                        tempYTDTotVariance += dVar

                        HTML.Append("<td align=""right"">" & FormatCurrency(raObj.YTDTotal * IIf(reverse = True, -1, 1), 2) & "</td>")
                        HTML.Append("<td align=""right"">" & FormatCurrency(raObj.YTDBudgeted * IIf(reverse = True, -1, 1), 2) & "</td>")
                        HTML.Append("<td align=""right"">" & FormatCurrency(((CDec(raObj.YTDTotal * IIf(reverse = True, -1, 1))) - (CDec(raObj.YTDBudgeted * IIf(reverse = True, -1, 1)))) * IIf(reverse = True, 1, -1), 2) & "</td>")


                        HTML.Append("<td align=""right"">" & FormatCurrency(raObj.AnnualBudget, 2) & "</td>")
                        ' Same remaining-budget rule as the other branch: the budget minus the
                        ' display-signed YTD actual.
                        Dim budgetVar As Decimal = raObj.AnnualBudget - CDec(raObj.YTDTotal * IIf(reverse = True, -1, 1))
                        tempGrandYTDAnnualBudget += budgetVar
                        HTML.Append("<td align=""right"">" & FormatCurrency(budgetVar, 2) & "</td>")
                        tempAnnualBudget += raObj.AnnualBudget

                        HTML.Append("</tr>")
                    Next raObj


                    HTML.Append("<tr><td class=""total"">" & "<u>Total " & cat.CategoryName & "</u></td>")
                    HTML.Append(vbCrLf)
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(tempTotBalance * IIf(reverse = True, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(tempTotBudgeted * IIf(reverse = True, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(((CDec(tempTotBalance * IIf(reverse = True, -1, 1))) - (CDec(tempTotBudgeted * IIf(reverse = True, -1, 1)))) * IIf(reverse = True, 1, -1), 2) & "</td>")

                    HTML.Append("<td>&nbsp;</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(tempYTDTotBalance * IIf(reverse = True, -1, 1), 2) & "</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(tempYTDTotBudgeted * IIf(reverse = True, -1, 1), 2) & "</td>")


                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(((CDec(tempYTDTotBalance * IIf(reverse = True, -1, 1))) - (CDec(tempYTDTotBudgeted * IIf(reverse = True, -1, 1)))) * IIf(reverse = True, 1, -1), 2) & "</td>")
                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(tempAnnualBudget, 2) & "</td>")

                    HTML.Append("<td class=""total"" align=""right"">" & FormatCurrency(tempGrandYTDAnnualBudget, 2) & "</td>")
                    HTML.Append("</tr>")

                    HTML.Append("<tr><td>&nbsp;</td></tr>")

                    'DO THE GANDTOTALS
                    GrandTotBalance += tempTotBalance * IIf(reverse = True, -1, 1)
                    GrandTotBudget += tempTotBudgeted * IIf(reverse = True, -1, 1)
                    GrandTotVariance += (GrandTotBalance - GrandTotBudget) * IIf(reverse = True, -1, 1)

                    YTDGrandTotBalance += tempYTDTotBalance * IIf(reverse = True, -1, 1)
                    YTDGrandTotBudget += tempYTDTotBudgeted * IIf(reverse = True, -1, 1)
                    YTDGrandTotVariance += (YTDGrandTotBalance - YTDGrandTotBudget) * IIf(reverse = True, -1, 1)

                    YTDGrandAnnualBudgetTotal += tempAnnualBudget
                    YTDGrandVarianceTotal += tempGrandYTDAnnualBudget


                Next cat

                'ADD TOTALS
                PrimObj.GrandActualTotal = GrandTotBalance
                PrimObj.GrandBudgetTotal = GrandTotBudget
                ' Overwrites the running variance with grand actual minus grand prior, as the
                ' other branch does.
                GrandTotVariance = GrandTotBalance - GrandTotBudget

                PrimObj.GrandVarianceTotal = GrandTotVariance

                PrimObj.GrandYTDActualTotal = YTDGrandTotBalance
                PrimObj.GrandYTDBudgetTotal = YTDGrandTotBudget
                YTDGrandTotVariance = YTDGrandTotBalance - YTDGrandTotBudget
                PrimObj.GrandYTDVarianceTotal = YTDGrandTotVariance
                PrimObj.GrandAnnualBudgetTotal = YTDGrandAnnualBudgetTotal


                HTML.Append("<tr>")
                HTML.Append("<td><b>" & "Total " & PrimObj.Name & "</b></td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(GrandTotBalance, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(GrandTotBudget, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(GrandTotVariance * IIf(reverse = True, 1, -1), 2) & "</td>")
                HTML.Append("<td>&nbsp;</td>")

                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(YTDGrandTotBalance, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(YTDGrandTotBudget, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(YTDGrandTotVariance * IIf(reverse = True, 1, -1), 2) & "</td>")


                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(YTDGrandAnnualBudgetTotal, 2) & "</td>")
                HTML.Append("<td class=""grandtotal"" align=""right"">" & FormatCurrency(YTDGrandVarianceTotal, 2) & "</td>")
                HTML.Append("</tr>")

                HTML.Append("<tr><td colspan=""" & totColumnCount & """>" & "&nbsp;" & "</td></tr>")


            Catch ex As Exception
                erMsg = ex.Message
                Return False

            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes a net row that subtracts the second group's stored grand totals from the first
    ''' group's, in the built-in layout only; with mURD set it writes nothing. It serves the
    ''' operating net (Income minus Expense) and the reserve net. The variance cells are recomputed
    ''' from the two nets rather than taken from the stored variances.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As PrimaryType, ByVal PrimObjExpense As PrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)
        If mURD Is Nothing Then
            HTML.Append("<tr>")
            HTML.Append("<td>" & NetLabel & "</td>")

            ' With grand actuals of 1500 for income and 800 for expense, the cell shows 700.
            HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, 2) & "</td>")
            HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, 2) & "</td>")
            ' The variance is the actual net minus the prior net. With priors of 1200 and 1000 the
            ' prior net is 200, so 700 - 200 = 500.
            HTML.Append("<td align=""right"">" & FormatCurrency((PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) - (PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal), 2) & "</td>")
            HTML.Append("<td></td>")

            HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, 2) & "</td>")
            HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, 2) & "</td>")
            HTML.Append("<td align=""right"">" & FormatCurrency((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) - (PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal), 2) & "</td>")

            ' The row ends with the annual-budget net cell.
            HTML.Append("<td align=""right"">" & FormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, 2) & "</td>")
            HTML.Append("</tr>")
        End If
    End Sub

    ''' <summary>
    ''' Combined net row for the built-in layout: Income - Expense + Reserve Income - Reserve
    ''' Expense for each column, labelled with mNetIncomeLabel. Unlike AddNetIncomeLine, its
    ''' variance cells combine each group's stored variance. It writes nothing while mURD is set.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As PrimaryType, ByVal PrimObjExpense As PrimaryType, ByVal PrimObjResIncome As PrimaryType, ByVal PrimObjResExpense As PrimaryType, ByRef dt As DataTable)
        If mURD Is Nothing Then
            HTML.Append("<tr>")
            HTML.Append("<td>" & mNetIncomeLabel & "</td>")
            ' With grand actuals of 1500, 800, 300 and 100 for the four groups, this cell shows
            ' 1500 - 800 + 300 - 100 = 900.
            HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, 2) & "</td>")
            HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, 2) & "</td>")
            ' Each group's stored variance is its shown actual minus its shown prior, and the four
            ' are combined with the same signs as the actuals.
            HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, 2) & "</td>")

            HTML.Append("<td></td>")

            HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, 2) & "</td>")
            HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, 2) & "</td>")
            HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, 2) & "</td>")

            HTML.Append("<td class=""grand"" align=""right"">" & FormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, 2) & "</td>")
            HTML.Append("</tr>")
        End If
    End Sub

End Class
