' Produces an HTML income statement that compares fiscal year-to-date actual balances across a run
' of years, with one budget column for the fiscal year that contains the end date. RunReport
' drives everything: it reads the client's fiscal start month, loads cost centers, writes the
' style header, builds one DateRangeIncomeObject per compared year, loads each window's balances
' and merges them into one ytdBalances table with a column per start year, then loads the budget.
' ParseOutData sorts the merged accounts into income, expense and two reserve groups, and
' RunHTMLReport renders them through AddPrimaryObjSection and the net income writers. The position
' of each window in mArDateRanges is the shared index into every per-year list.
' RunHTMLStyleSection must start mHTML before RunHTMLReport appends to it.
Imports AlmeVo

''' <summary>
''' All intermediate data lives in instance fields filled by RunReport, so the rendering methods
''' depend on RunReport having run first.
''' </summary>
Public Class IncomeStatementYearlyComparison
    Inherits CommonClasses.ReportBase

    'Overriding MustInherit Property from CommonClasses.ReportBase
    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' Fixed key returned to the base class; the title shown in the output comes from
            ' ReportTitle instead.
            Return "IncomeStatementYearlyComparison"
        End Get
    End Property

#Region " Class Members"
    ''' <summary>
    ''' Working dataset that holds the cost-center table CC, the merged ytdBalances table with one
    ''' column per compared year, and the AnnualBudget table.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' The four primary types are rebuilt by ParseOutData on each run; each collects categories and
    ''' accounts for one group of account types, and AddPrimaryObjSection later stores its
    ''' GrandTotals and GrandBudgetTotal on it.
    ''' </summary>
    Private mIncome As Common_Objects.PrimaryType
    Private mExpense As Common_Objects.PrimaryType
    Private mReserveIncome As Common_Objects.PrimaryType
    Private mReserveExpense As Common_Objects.PrimaryType
    ''' <summary>
    ''' Fiscal year start month, 1 to 12, read from the client record; the default of 1 stands for a
    ''' calendar fiscal year until the query replaces it.
    ''' </summary>
    Private mFYMonth As Integer = 1
    ''' <summary>
    ''' First day of the fiscal year that contains the end date; its year labels the budget column.
    ''' </summary>
    Private mFYStart As Date
    ''' <summary>
    ''' Copy of ReportTitle taken at the start of RunReport.
    ''' </summary>
    Private mBaseReportName As String = ""
    ''' <summary>
    ''' Posting range after time normalization in the constructors; the end keeps 23:59:59 so a
    ''' posting at any time on the last day falls inside it, and windows derived from it by AddYears
    ''' keep that time.
    ''' </summary>
    Private mPostingStart As DateTime
    Private mPostingEnd As DateTime
    ''' <summary>
    ''' Passed to ParseOutData as its bShowAccountNumber argument.
    ''' </summary>
    Private mbShowAccountNumber As Boolean = False

    ''' <summary>
    ''' Label used in the overall net income row written by AddTotalNetIncomeLine.
    ''' </summary>
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' When set, each HTML method skips its output, since each writes only when this is Nothing.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Parallel lists: the cost-center ID at index i in mArCCS belongs to the name at index i in
    ''' mArCCNames, and both end with the catch-all entry 0, Other.
    ''' </summary>
    Private mArCCS As ArrayList
    Private mArCCNames As ArrayList
    Private mCurCCName As String = ""
    ''' <summary>
    ''' First fiscal year to compare, supplied by the caller; defaults to the current calendar year.
    ''' </summary>
    Private mPriorStartYear As Integer = Date.Today.Year
#End Region


    ''' <summary>
    ''' Creates the report without a user report definition, so the HTML methods produce output.
    ''' StartingPriorYear sets the first year column; a column is made for each year from it through
    ''' the end date's year whose fiscal start is not after the end date.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, _
                   ByVal iClientID As Integer, _
                   ByVal sClientName As String, _
                   ByVal sReportName As String, _
                   ByVal dPostingStart As DateTime, _
                   ByVal dPostingEnd As DateTime, _
                   ByVal sNetIncomeLabel As String, _
                   ByVal bShowAccountNumber As Boolean, _
                   ByVal StartingPriorYear As Integer)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementYearlyComparison)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0) 'zero out time for date comparisons
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)    'set time to one second before midnight
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mPriorStartYear = StartingPriorYear
    End Sub

    ''' <summary>
    ''' Same as the other constructor but also stores a user report definition, which turns off the
    ''' built-in HTML output in every rendering method.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, _
                   ByVal iClientID As Integer, _
                   ByVal sClientName As String, _
                   ByVal sReportName As String, _
                   ByVal dPostingStart As DateTime, _
                   ByVal dPostingEnd As DateTime, _
                   ByVal sNetIncomeLabel As String, _
                   ByVal bShowAccountNumber As Boolean, _
                   ByVal StartingPriorYear As Integer, _
                   ByVal URD As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementYearlyComparison)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0) 'zero out time for date comparisons
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)    'set time to one second before midnight
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
        mPriorStartYear = StartingPriorYear
        mURD = URD
    End Sub

    ''' <summary>
    ''' One compared fiscal year-to-date window and the dataset loaded for it. Its position in
    ''' mArDateRanges is the slot index for that year in YTDItems, GrandTotals and the per-range
    ''' total lists, and StartDate.Year names its column in the merged table.
    ''' </summary>
    Private Class DateRangeIncomeObject
        Private mStartDate As Date
        Private mEndDAte As Date
        Private mDS As DataSet

        Public Property StartDate() As Date
            Get
                Return mStartDate
            End Get
            Set(ByVal value As Date)
                mStartDate = value
            End Set
        End Property

        Public Property EndDate() As Date
            Get
                Return mEndDAte
            End Get
            Set(ByVal value As Date)
                mEndDAte = value
            End Set
        End Property

        Public Property DS() As DataSet
            Get
                Return mDS
            End Get
            Set(ByVal value As DataSet)
                mDS = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Built in RunReport in ascending start-year order; that order fixes the left-to-right order
    ''' of the year columns.
    ''' </summary>
    Private mArDateRanges As List(Of DateRangeIncomeObject)
    '  REPORT
    '' Override MustInherit Method from CommonClasses.ReportBase
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        ' Drives the whole report: returns False with erMsg set when a query or step reports
        ' failure, and logs then rethrows any exception. The steps must run in this order because
        ' each later step reads fields that the earlier ones fill.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim traceTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim e As String
            Dim dr As DataRow
            Dim iYear As Integer
            Dim stopYear As Integer
            Dim dby As Integer
            Dim drtemp As DateRangeIncomeObject
            Dim DROW As DateRangeIncomeObject
            Dim sdy As Integer
            Dim bFound As Boolean
            Dim row As DataRow
            Dim addrs As DataRow()
            Dim addr As DataRow

            Try
                mDSBalances = New DataSet
                mBaseReportName = ReportTitle
                '   get the fiscal year starting month
                '   the fiscal year start month is used to compute the 
                '   adjusted fiscal start year (which compensates for the fiscal year 
                '   start month being different from 1)
                e = ""
                ' The query result replaces the default fiscal start month of 1 in mFYMonth.
                e = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & _
                    xNullFunctions.iNull(ClientID, 1, True)

                If Not DT.SelectScalarInteger(e, mFYMonth, erMsg) Then
                    Return False
                End If

                iYear = mPostingEnd.Year

                ' Shifts to the fiscal year that contains the end date: with a fiscal start of
                ' July and an end date of 15 March 2024, the end falls in the fiscal year that
                ' began in July 2023, so iYear becomes 2023.
                If mPostingEnd.Month < mFYMonth Then iYear = iYear - 1

                ' Cost centers are loaded into the CC table of mDSBalances.
                e = "EXEC LoadCostCenters " & xNullFunctions.iNull(ClientID, 1, True)

                If Not DT.SelectFill(e, "CC", mDSBalances, erMsg) Then
                    Return False
                End If
                mArCCS = New ArrayList
                mArCCNames = New ArrayList
                ' Duplicate cost-center IDs are skipped, so each ID appears once and the two lists
                ' stay aligned by index.
                For Each dr In mDSBalances.Tables("CC").Rows
                    If Not mArCCS.Contains(xNullFunctions.iNull(dr("CostCenterID"), UNDEFINED, True)) Then
                        mArCCS.Add(xNullFunctions.iNull(dr("CostCenterID"), UNDEFINED, True))
                        mArCCNames.Add(xNullFunctions.sNull(dr("CostCenterName"), UNDEFINED, True))
                    End If
                Next

                ' A final entry with ID 0 named Other is always appended after the loaded cost
                ' centers.
                mArCCS.Add(0)
                mArCCNames.Add("Other")

                ' With the example above this is 1 July 2023.
                mFYStart = New Date(iYear, mFYMonth, 1, 0, 0, 0)

                ' The style section assigns mHTML outright, so it must run before RunHTMLReport,
                ' which appends to mHTML.
                If Not RunHTMLStyleSection(erMsg) Then
                    Return False
                End If
                '------------------------------------------------------
                'Caliber - 1066: Create date ranges for prior years when users select starting year

                mArDateRanges = New List(Of DateRangeIncomeObject)()
                ' One window per year from the chosen start year up to the end date's year. Each
                ' starts on the first of the fiscal start month and ends on the end date's month
                ' and day, in a year shifted back by the year difference.
                For sdy = mPriorStartYear To mPostingEnd.Year
                    drtemp = New DateRangeIncomeObject()
                    drtemp.StartDate = New Date(sdy, mFYMonth, 1)
                    ' Example: fiscal start July, end 15 March 2024 and year 2022 give a start of
                    ' 1 July 2022 and a first end of 15 March 2022.
                    drtemp.EndDate = mPostingEnd.AddYears(-1 * (mPostingEnd.Year - sdy))
                    'For leap year
                    If (drtemp.EndDate <= drtemp.StartDate) Then   'indicates prior fiscal year
                        ' An end on or before the start means the shifted date fell in the
                        ' previous fiscal year, so it moves forward a year: 15 March 2022 becomes
                        ' 15 March 2023, giving the window 1 July 2022 to 15 March 2023.
                        drtemp.EndDate = drtemp.EndDate.AddYears(1)
                        ' AddYears turns 29 February into 28 February in a non-leap year. With a
                        ' fiscal start of March and an end of 29 February 2024, year 2023 gives an
                        ' end of 28 February 2023, which moves to 28 February 2024 and is then
                        ' reset to 29 February 2024 so the last day is not lost.
                        If mPostingEnd.Month = 2 And mPostingEnd.Day = 29 And drtemp.EndDate.Year = mPostingEnd.Year Then
                            drtemp.EndDate = mPostingEnd
                        End If
                    End If
                    'handle the last year to ensure we end at the end date user has selected
                    If (drtemp.EndDate > mPostingEnd) And (drtemp.StartDate < mPostingEnd) Then
                        ' Keeps a window that starts before the end date from running past it.
                        drtemp.EndDate = mPostingEnd
                    End If
                    ' A window whose fiscal start is after the end date is dropped; in the July
                    ' example, year 2024 starts 1 July 2024 and gets no column, so the columns are
                    ' 2022 and 2023.
                    If drtemp.StartDate <= mPostingEnd Then
                        drtemp.DS = New DataSet()
                        mArDateRanges.Add(drtemp)
                    End If
                Next
                For Each DROW In mArDateRanges
                    ' One balance query per window, each filling the ytdBalances table of that
                    ' window's own dataset; any failure stops the report.
                    e = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(DROW.StartDate, 1, True) & "," & xNullFunctions.dNull(DROW.EndDate, 1, True)
                    If Not DT.SelectFill(e, "ytdBalances", DROW.DS, erMsg) Then
                        Return False
                    End If
                Next

                'add column names so this will not fail when none of the report date ranges contain data for that column
                'create enough columns to hold our data list
                If (mArDateRanges.Count > 0) Then
                    ' The last window's table gives the merged table its schema with no rows; with
                    ' no windows, no merged table is created.
                    mDSBalances.Tables.Add(mArDateRanges(mArDateRanges.Count - 1).DS.Tables("ytdBalances").Clone)
                End If
                ' For each window, adds its year column to the merged table when missing, then
                ' merges that window's rows into it.
                For Each DROW In mArDateRanges
                    'check to see if column exists, if not, add it 
                    If Not mDSBalances.Tables("ytdBalances").Columns.Contains(DROW.StartDate.Year.ToString()) Then
                        ' Columns added by name only are string columns; each one holds the raw
                        ' Balance for its year.
                        mDSBalances.Tables("ytdBalances").Columns.Add(DROW.StartDate.Year.ToString())
                    End If

                    ' Adds this window's year column to its own table as well, so its rows carry
                    ' the same column name as the merged table.
                    For Each otherRange As DateRangeIncomeObject In mArDateRanges
                        If Not DROW.DS.Tables("ytdBalances").Columns.Contains(DROW.StartDate.Year.ToString()) Then
                            DROW.DS.Tables("ytdBalances").Columns.Add(DROW.StartDate.Year.ToString())
                        End If
                    Next

                    'merge the two resultsets into one.
                    For Each row In DROW.DS.Tables("ytdBalances").Rows
                        ' Rows are matched on AccountID, so one merged row per account collects
                        ' the balance of every year.
                        bFound = False
                        'first try and find by account id
                        addrs = mDSBalances.Tables("ytdBalances").Select("AccountID = " & xNullFunctions.iNull(row("AccountID"), 1, True))

                        For Each addr In addrs
                            bFound = True
                            'merge values into new row from addrs.
                            addr(DROW.StartDate.Year.ToString()) = row("Balance")
                            ' TransactionCount is summed across windows, so the merged count
                            ' reflects activity in all compared years, not just one.
                            addr("TransactionCount") = xNullFunctions.iNull(addr("TransactionCount"), UNDEFINED, True) + _
                                                            xNullFunctions.iNull(row("TransactionCount"), UNDEFINED, True)
                        Next

                        If bFound = False Then
                            ' A new account row is copied in whole, which brings its own
                            ' TransactionCount, and the lookup then finds the copy so that this
                            ' year's column can be set from Balance.
                            mDSBalances.Tables("ytdBalances").Rows.Add(row.ItemArray)
                            addrs = mDSBalances.Tables("ytdBalances").Select("AccountID = " & _
                                                                                  xNullFunctions.iNull(row("AccountID"), 1, True))

                            For Each addr In addrs
                                bFound = True
                                'merge values into new row from addrs.
                                addr(DROW.StartDate.Year.ToString()) = row("Balance")
                            Next

                        End If

                    Next
                Next

                '----------------------------------------------------------
                stopYear = iYear

                '   compute the month index for the end date within the fiscal year
                If mPostingEnd.Month > mFYMonth Then
                    ' Zero-based month position of the end date within the fiscal year: with a
                    ' July fiscal start, an end in March gives 12 - 7 + 3 = 8, an end in September
                    ' gives 9 - 7 = 2, and an end in July gives 0.
                    dby = mPostingEnd.Month - mFYMonth
                ElseIf mPostingEnd.Month < mFYMonth Then
                    dby = 12 - mFYMonth + mPostingEnd.Month
                ElseIf mPostingEnd.Month = mFYMonth Then
                    dby = 0
                End If

                ' Budget rows are loaded for the fiscal year that contains the end date, using the
                ' month position just computed.
                e = "EXEC [LoadReportingAccountBudgetedByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.iNull(stopYear, 1, True) & "," & xNullFunctions.iNull(0, 1, True) & "," & xNullFunctions.iNull(dby, 1, True)

                If Not DT.SelectFill(e, "AnnualBudget", mDSBalances, erMsg) Then
                    Return False
                End If
                ' ParseOutData reads both ytdBalances and AnnualBudget, so it runs after both are
                ' loaded and before rendering.
                If Not ParseOutData(mbShowAccountNumber, erMsg) Then
                    Return False
                End If

                If Not RunHTMLReport(erMsg) Then
                    Return False
                End If

                Return True
            Catch ex As Exception
                ' Exceptions are logged and rethrown; only failures reported through return values
                ' become False with erMsg.
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            End Try
        Finally
            ' The Finally block logs the elapsed time on every exit, including early False returns
            ' and exceptions.
            traceTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), traceTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Sorts the merged rows into the four primary types as accounts with one value per window, and
    ''' returns False with the exception message in erMsg on any error. The outer loop walks windows
    ''' and the inner loop walks top-level accounts, so the same account object is found again on
    ''' later passes and each pass fills only its own slot.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
        Try
            ' New objects on each run, so categories and totals from an earlier run are not
            ' carried over.
            mIncome = New Common_Objects.PrimaryType("Income")
            mExpense = New Common_Objects.PrimaryType("Expense")
            mReserveIncome = New Common_Objects.PrimaryType("Reserve Income")
            mReserveExpense = New Common_Objects.PrimaryType("Reserve Expense")
            'for each source dataset (each year being compared) 
            'push the account into our target dataset so it can be sorted later after processing
            For Each dr In mArDateRanges

                ' Only top-level rows, with ParentID 0 or null, become report lines, in SortOrder,
                ' CategoryName, AccountNumber order; their direct children are folded into them
                ' below.
                For Each drYTD_Daterange As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = 0 " & _
                                    " OR ParentID IS NULL", "SortOrder, CategoryName, AccountNumber")
                    Dim totBalance As Decimal = xNullFunctions.decNull(drYTD_Daterange(dr.StartDate.Year.ToString()), UNDEFINED, True)
                    Dim transCount As Integer = xNullFunctions.iNull(drYTD_Daterange("TransactionCount"), UNDEFINED, True)

                    ' Adds the year value and transaction count of each row whose ParentID is this
                    ' account, one level down only; a parent of 100 with children of 40 and 60
                    ' gives 200.
                    For Each drYTD_Leaf As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(drYTD_Daterange("AccountID"), UNDEFINED, True))
                        totBalance = totBalance + xNullFunctions.decNull(drYTD_Leaf(dr.StartDate.Year.ToString), UNDEFINED, True)
                        transCount = transCount + xNullFunctions.iNull(drYTD_Leaf("TransactionCount"), UNDEFINED, True)
                    Next

                    ' Each budget row for the account with a positive amount counts as one more
                    ' transaction, so a budgeted account still shows when it has no postings.
                    For Each BrowBudget As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(drYTD_Daterange("AccountID"), UNDEFINED, True))
                        If (xNullFunctions.decNull(BrowBudget("BudgetedAmount"), UNDEFINED, True) > 0) Then
                            transCount = transCount + 1
                        End If
                    Next

                    ' An account shows when it has any merged transactions or a positive balance
                    ' in this window; one with a balance of -50, no transactions and no positive
                    ' budget is left out. Because the count is merged across windows, an account
                    ' active in any year passes in every window.
                    If (transCount > 0 Or totBalance > 0) Then 'should eliminate new zero-ed out accounts
                        ' Balance sheet account types are skipped; among the rest, the first
                        ' matching check picks the target group, and types matching none are
                        ' dropped.
                        If Not IsBalanceSheetItem(xNullFunctions.sNull(drYTD_Daterange("AccountType"), UNDEFINED, True)) Then
                            Dim prmObj As Common_Objects.PrimaryType = Nothing
                            If IsIncome(xNullFunctions.sNull(drYTD_Daterange("AccountType"), UNDEFINED, True)) Then
                                prmObj = mIncome
                            ElseIf IsExpense(xNullFunctions.sNull(drYTD_Daterange("AccountType"), UNDEFINED, True)) Then
                                prmObj = mExpense
                            ElseIf IsReserveIncome(xNullFunctions.sNull(drYTD_Daterange("AccountType"), UNDEFINED, True)) Then
                                prmObj = mReserveIncome
                            ElseIf IsReserveExpense(xNullFunctions.sNull(drYTD_Daterange("AccountType"), UNDEFINED, True)) Then
                                prmObj = mReserveExpense
                            End If

                            If Not prmObj Is Nothing Then
                                ' The primary type supplies the category for this row; a Nothing
                                ' result drops the account.
                                Dim catOBJ As Common_Objects.Category = prmObj.GetCategory(drYTD_Daterange)

                                If Not catOBJ Is Nothing Then
                                    'combine duplicate positive and negative balanced accounts
                                    Dim tmpAccountYTD As Common_Objects.IncomeComparisonAccount = Nothing
                                    ' Looks for an account already added on an earlier window
                                    ' pass, matched by AccountID.
                                    For Each act As Common_Objects.IncomeComparisonAccount In catOBJ.ChildAccounts
                                        If (act.AccountID = xNullFunctions.iNull(drYTD_Daterange("AccountID"), UNDEFINED, True)) Then
                                            tmpAccountYTD = act
                                            Exit For
                                        End If
                                    Next
                                    'when accounts were combined, some balances went negative and couldn't show.
                                    If (tmpAccountYTD Is Nothing) Then
                                        ' On first sighting the account is created with a zero
                                        ' slot per window, so the index assignment below stays in
                                        ' range.
                                        tmpAccountYTD = CreateChildAccount(drYTD_Daterange, totBalance)
                                        catOBJ.ChildAccounts.Add(tmpAccountYTD)
                                    End If
                                    ' Stores this window's raw, unreversed total in the slot that
                                    ' matches the window's position; sign flipping for income
                                    ' happens only when rendering.
                                    tmpAccountYTD.YTDItems(mArDateRanges.IndexOf(dr)) = totBalance
                                End If
                            End If
                        End If
                    End If
                Next

            Next

        Catch ex As Exception
            ' The error is returned through erMsg instead of being thrown, unlike RunReport.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Creates an account with one zero slot per date range; ParseOutData fills in the year values
    ''' afterwards. The budget is the sum of every budget row for the account. Any exception is
    ''' passed on to the caller.
    ''' </summary>
    Private Function CreateChildAccount(ByVal dr As DataRow, _
                  ByVal TotBalance As Decimal) As Common_Objects.IncomeComparisonAccount
        Try
            '   instantiate new child account object
            Dim tmpParentAccount As New Common_Objects.IncomeComparisonAccount
            tmpParentAccount.AccountID = xNullFunctions.iNull(dr("AccountID"), UNDEFINED, True)
            tmpParentAccount.AccountName = xNullFunctions.sNull(dr("AccountName"), UNDEFINED, True)
            tmpParentAccount.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), UNDEFINED, True)

            tmpParentAccount.YTDItems = New ArrayList
            For Each drange In mArDateRanges
                tmpParentAccount.YTDItems.Add(CDec(0.0#))
            Next

            ' The filter uses the AccountID already stored on the account; budget rows add up, so
            ' two rows of 600 give 1,200.
            For Each brow As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(tmpParentAccount.AccountID, 1, True))
                tmpParentAccount.YTDBudget += xNullFunctions.decNull(brow("BudgetedAmount"), UNDEFINED, True)  '  accumulate the YTD budget
            Next

            Return tmpParentAccount
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds an account with ID, name and number like CreateChildAccount but without YTDItems
    ''' slots; YTDBudget ends as the amount of the last matching budget row rather than a sum, and
    ''' any exception yields Nothing.
    ''' </summary>
    Private Function CreateYTDChildAccount(ByVal dr As DataRow, _
                  ByVal totBalance As Decimal, ByVal budgetedBal As Decimal _
                  , ByVal YTDBudgetedBal As Integer, ByVal bShowAccountNumber As Boolean) As Common_Objects.IncomeComparisonAccount
        Try
            '   instantiate new child account object
            Dim tmpParentAccount As New Common_Objects.IncomeComparisonAccount
            tmpParentAccount.AccountID = xNullFunctions.iNull(dr("AccountID"), UNDEFINED, True)
            tmpParentAccount.AccountName = xNullFunctions.sNull(dr("AccountName"), UNDEFINED, True)
            tmpParentAccount.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), UNDEFINED, True)
            '  loop for the budget amount 
            '  use the account id to do so
            For Each brow As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(tmpParentAccount.AccountID, 1, True))
                tmpParentAccount.YTDBudget = xNullFunctions.decNull(brow("BudgetedAmount"), UNDEFINED, True)
            Next

            Return tmpParentAccount
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region " Period Portion of Income Statement"

    'basic css style placed in output (instead of HTML style tags per cell)
    Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean
        ' Starts mHTML with the document prologue and one style block; every later HTML piece is
        ' appended to it. Writes nothing and returns True when a user report definition is set,
        ' and returns False with erMsg on an exception.
        Dim objStringBuilder As System.Text.StringBuilder

        If mURD Is Nothing Then
            Try

                ' The doctype and html element declare XHTML 1.0 Transitional; the head holds an
                ' empty title and an empty script block, and the style block is written just after
                ' body opens.
                objStringBuilder = New System.Text.StringBuilder("<!DOCTYPE html PUBLIC " & _
                                                QUOTE & "-//W3C//DTD XHTML 1.0 Transitional//EN" & QUOTE & " " & _
                                                QUOTE & "http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd" & QUOTE & ">")
                objStringBuilder.Append("<html xmlns=" & QUOTE & "http://www.w3.org/1999/xhtml" & QUOTE & ">")
                objStringBuilder.Append("<head><title></title>")
                objStringBuilder.Append("<script language=" & QUOTE & "javascript" & QUOTE & " type=" & QUOTE & "text/javascript" & QUOTE & "> ")
                objStringBuilder.Append("</script></head><body>")
                objStringBuilder.Append("<style type=" & QUOTE & "text/css" & QUOTE & ">")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("table.headerStyle {")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("background-color: white;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("}")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("table.headerStyle th {")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
                objStringBuilder.Append("}")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("table.headerStyle td {")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                objStringBuilder.Append("}")
                objStringBuilder.Append("" & vbCrLf)

                ' Body table styles: th cells get a bottom border only, td.header centers the
                ' title rows, and plain cells use 8pt text.
                objStringBuilder.Append("table.bodyStyle {")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("background-color: white;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("}")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("table.bodyStyle th {")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                objStringBuilder.Append("cellpadding:0;")
                objStringBuilder.Append("border-style:groove;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-bottom-width:2px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-top-width:0px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-right-width:0px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-left-width:0px;}")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("table.bodyStyle td.header {")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                objStringBuilder.Append("}")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("table.bodyStyle td {")
                objStringBuilder.Append("" & vbCrLf)
                ' mso-number-format with \@ asks spreadsheet programs that open this HTML to keep
                ' cell contents as text.
                objStringBuilder.Append("mso-number-format:\@;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("font-family:Arial;font-size:8pt;}")
                'print fix
                objStringBuilder.Append("@media print {")
                ' Repeats the thead rows at the top of each printed page.
                objStringBuilder.Append("thead {display: table-header-group;}")
                objStringBuilder.Append("}")
                objStringBuilder.Append("" & vbCrLf)

                ' td.total and td.grand are styled alike, with a thin top border that sets total
                ' rows apart; the category total rows and the overall net income row use them.
                objStringBuilder.Append("table.bodyStyle td.total {")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("font-family:Arial;font-size:8pt;")
                objStringBuilder.Append("cellpadding:0;")
                objStringBuilder.Append("border-style:groove;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-bottom-width:0px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-top-width:1px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-right-width:0px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-left-width:0px;}")

                objStringBuilder.Append("table.bodyStyle td.grand {")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("font-family:Arial;font-size:8pt;")
                objStringBuilder.Append("cellpadding:0;")
                objStringBuilder.Append("border-style:groove;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-bottom-width:0px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-top-width:1px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-right-width:0px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-left-width:0px;}")

                ' Paragraph classes for boxed, underlined and page-break text; p.break starts a
                ' new printed page.
                objStringBuilder.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                objStringBuilder.Append("p.BorderAround {")
                objStringBuilder.Append("font-family:Arial;font-size:8pt;text-align:center;")
                objStringBuilder.Append("border-style:groove;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-bottom-width:2px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-top-width:1px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-right-width:2px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-left-width:1px;}")
                objStringBuilder.Append("p.underline {")

                objStringBuilder.Append("cellpadding:0;")
                objStringBuilder.Append("border-style:groove;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-bottom-width:2px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-top-width:0px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-right-width:0px;")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("border-left-width:0px;}")

                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("p.break { page-break-before: always; }")
                objStringBuilder.Append("" & vbCrLf)
                objStringBuilder.Append("</style>")
                objStringBuilder.Append("" & vbCrLf)

                ' Assignment rather than append, so this section must be the first text placed in
                ' mHTML.
                mHTML = objStringBuilder.ToString

            Catch ex As Exception
                erMsg = ex.Message
                Return False

            End Try
        End If

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Appends the comparison table to mHTML: a header block, one Actual column per window and one
    ''' Budget column, then the income, expense and reserve sections and the net income rows.
    ''' Returns False with erMsg when a section fails or an exception occurs inside the build, and
    ''' logs and rethrows exceptions from outside it.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim traceTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim objHTML As Text.StringBuilder
            Dim totalColumnCount As Integer
            Dim standardColWid As String
            Dim col1Width As String
            ' All three flags stay True and are only passed on to AddPrimaryObjSection.
            Dim showFYComparisons As Boolean = True
            Dim showYTDBudget As Boolean = True
            Dim showYTDBalance As Boolean = True
            Dim drtmp As DateRangeIncomeObject
            Try
                If mURD Is Nothing Then
                    Try

                        objHTML = New Text.StringBuilder
                        objHTML.Append("<table width = " & QUOTE & "100%" & QUOTE & " border = " & QUOTE & "0" & QUOTE & ">")
                        objHTML.Append("" & vbCrLf)

                        objHTML.Append("<tr><td><table width=" & QUOTE & "100%" & QUOTE & " class=" & QUOTE & "bodyStyle" & QUOTE & " border=" & QUOTE & "0" & QUOTE & " cellspacing=" & QUOTE & "0" & QUOTE & " cellpadding=" & QUOTE & "2" & QUOTE & ">")
                        'create column header row
                        totalColumnCount = 2 + mArDateRanges.Count
                        ' totalColumnCount counts the label column, one column per window and the
                        ' budget column; two windows give 4, the colspan used for full-width rows.
                        col1Width = QUOTE & "25%" & QUOTE
                        standardColWid = QUOTE & "8%" & QUOTE
                        objHTML.Append("<thead>")
                        ' Client name and title are HTML-encoded; the end date is written in the
                        ' short date format of the current culture.
                        objHTML.Append("<tr><td class=" & QUOTE & "header" & QUOTE & " colspan=" & QUOTE)
                        objHTML.Append(totalColumnCount.ToString)
                        objHTML.Append(QUOTE & ">")
                        objHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                        objHTML.Append("</th></tr>")
                        objHTML.Append("<tr><td class=" & QUOTE & "header" & QUOTE & "  colspan=" & QUOTE)
                        objHTML.Append(totalColumnCount.ToString)
                        objHTML.Append(QUOTE & ">")
                        objHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                        objHTML.Append("</th></tr>")
                        objHTML.Append("<tr><td class=" & QUOTE & "header" & QUOTE & "  colspan=" & QUOTE)
                        objHTML.Append(totalColumnCount.ToString)
                        objHTML.Append(QUOTE & ">")
                        objHTML.Append(mPostingEnd.ToShortDateString)
                        objHTML.Append("</td></tr>")

                        objHTML.Append("<tr>") 'Row where the year headings are added.
                        objHTML.Append("<td>&nbsp;</td>")
                        ' Each Actual heading uses the window's start year, the fiscal year it
                        ' begins in, so the July example shows 2022 Actual and 2023 Actual.
                        For Each drtmp In mArDateRanges
                            objHTML.Append("<td align=" & QUOTE & "right" & QUOTE & "><b>")
                            objHTML.Append(drtmp.StartDate.Year.ToString())
                            objHTML.Append(" Actual</b></td>")
                        Next

                        ' The single budget column is labeled with the year of mFYStart, the
                        ' fiscal year that contains the end date.
                        objHTML.Append("<td align=" & QUOTE & "right" & QUOTE & "><b>")
                        objHTML.Append(mFYStart.Year.ToString())
                        objHTML.Append(" Budget</b></td>")
                        objHTML.Append("</tr>")


                        objHTML.Append("<tr>")
                        objHTML.Append("<th >&nbsp;</th>")
                        For Each drtmp In mArDateRanges
                            objHTML.Append("<th align=" & QUOTE & "right" & QUOTE & ">Year to Date</th>")
                        Next

                        objHTML.Append("<th align=" & QUOTE & "right" & QUOTE & ">Year to Date</th>")
                        objHTML.Append("</tr>")
                        objHTML.Append("</thead>") 'print thead on every page

                        ' The Income and Expense sections always render, even when empty, and they
                        ' set the GrandTotals that AddNetIncomeLine reads, so they must come
                        ' before the net income rows.
                        If Not AddPrimaryObjSection(mIncome, objHTML, col1Width, standardColWid, totalColumnCount, Nothing, Nothing, showYTDBudget, showFYComparisons, showYTDBalance, erMsg) Then
                            Return False
                        End If

                        If Not AddPrimaryObjSection(mExpense, objHTML, col1Width, standardColWid, totalColumnCount, Nothing, Nothing, showYTDBudget, showFYComparisons, showYTDBalance, erMsg) Then
                            Return False
                        End If


                        ' Both reserve sections are written only when either reserve type has items,
                        ' and only then do their GrandTotals exist.
                        If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                            objHTML.Append("<tr><td>&nbsp;</td></tr>")
                            If Not AddPrimaryObjSection(mReserveIncome, objHTML, col1Width, standardColWid, totalColumnCount, Nothing, Nothing, showYTDBudget, showFYComparisons, showYTDBalance, erMsg) Then
                                Return False
                            End If
                            If Not AddPrimaryObjSection(mReserveExpense, objHTML, col1Width, standardColWid, totalColumnCount, Nothing, Nothing, showYTDBudget, showFYComparisons, showYTDBalance, erMsg) Then
                                Return False
                            End If
                        End If

                        ' Operating net income is income minus expense per window, read from the
                        ' GrandTotals set by the sections above.
                        AddNetIncomeLine(objHTML, mIncome, mExpense, "Operating Net Income", Nothing)
                        If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                            AddNetIncomeLine(objHTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                        End If
                        objHTML.Append("<tr><td>&nbsp;</td></tr>")
                        If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                            ' The overall line appears only when reserves are present; without
                            ' them the operating line is the last figure.
                            AddTotalNetIncomeLine(objHTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
                        End If

                        objHTML.Append("<tr><td>&nbsp;</td></tr>")

                        ' Closes the inner and outer tables.
                        objHTML.Append("</td></tr></table>")
                        objHTML.Append("</td></tr></table>")
                        objHTML.Append("" & vbCrLf)

                        ' Appended, so the style section written earlier stays in front.
                        mHTML += objHTML.ToString
                    Catch ex As Exception
                        erMsg = ex.Message
                        Return False
                    End Try
                End If

                Return True

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
                Throw
            End Try
        Finally
            traceTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), traceTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes one primary type's block: a bold title row, then for each category an underlined
    ''' heading, one row per account with a value per window and its budget, and a category total
    ''' row, then a bold total row for the type. Resets GrandTotals to zeros and adds the type
    ''' totals into it and into GrandBudgetTotal for the net income rows. Returns False with erMsg
    ''' on an exception and writes nothing when a user report definition is set.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As Common_Objects.PrimaryType, _
                                          ByRef HTML As System.Text.StringBuilder, ByVal col1Width As String, _
                                          ByVal standardColWid As String, _
                                          ByVal totColumnCount As Integer, _
                                          ByRef dt As DataTable, _
                                          ByRef arColumns As ArrayList, _
                                          ByVal bContainsAccount As Boolean, _
                                          ByVal bContainsPeriod As Boolean, _
                                          ByVal bContainsYTD As Boolean, _
                                          ByRef erMsg As String) As Boolean
        Dim acc As Common_Objects.IncomeComparisonAccount
        'income balances are negative and need to be reversed
        Dim arDateRangeTotals As ArrayList
        Dim arCurCategoryTotals As ArrayList


        If mURD Is Nothing Then
            Try
                Dim bReverse As Boolean = False
                ' Any type whose name contains income, ignoring case and surrounding spaces, is
                ' reversed; that covers Income and Reserve Income, while Expense and Reserve
                ' Expense keep their sign.
                If PrimObj.Name.Trim().ToLower().Contains("income") Then
                    bReverse = True
                End If
                'initialize a grand total balance that will accumulate over all ccs
                PrimObj.GrandTotals = New ArrayList()
                ' One zero per window; any earlier GrandTotals on this object is replaced.
                For Each drange In mArDateRanges
                    PrimObj.GrandTotals.Add(CDec(0.0#))
                Next

                'create a header for the primary account

                HTML.Append("<tr>")
                HTML.Append("<td align=" & QUOTE & "left" & QUOTE & " colspan=" & QUOTE)
                HTML.Append(totColumnCount)
                HTML.Append(QUOTE & "><b>")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b></td>")
                HTML.Append("</tr>")
                'initialize a subtotal balance that will accumulate over the accounts in a category.
                arDateRangeTotals = New ArrayList
                ' Type-level totals per window, kept in displayed sign.
                For Each drange In mArDateRanges
                    arDateRangeTotals.Add(CDec(0.0#))
                Next

                Dim GrandBudgetBal As Decimal = 0.0#    '  for budget details

                For Each cat As Common_Objects.Category In PrimObj.Categories

                    'create a subtotal for the category
                    arCurCategoryTotals = New ArrayList
                    For Each daterange In mArDateRanges
                        arCurCategoryTotals.Add(CDec(0.0#))
                    Next
                    ' Budget sum for the current category, never sign-reversed.
                    Dim curBudget As Decimal = CDec(0.0#)

                    HTML.Append("<tr><td colspan=" & QUOTE)
                    HTML.Append(totColumnCount)
                    HTML.Append(QUOTE & "><u>")
                    'write category header. 
                    HTML.Append(System.Net.WebUtility.HtmlEncode(cat.CategoryName))
                    HTML.Append("</u></td></tr>")
                    'write the child account detail and increment the category total
                    For Each acc In cat.ChildAccounts
                        '   Write the detail.

                        HTML.Append("<tr>")
                        HTML.Append("<td>")

                        ' The account's ToString supplies the row label, encoded for HTML.
                        HTML.Append(System.Net.WebUtility.HtmlEncode(acc.ToString))
                        HTML.Append("</td>")

                        'write a set of YTD items and increment the category totals

                        For Each drange In mArDateRanges '  loop over the dates

                            HTML.Append("<td align=" & QUOTE & "right" & QUOTE & ">")
                            ' Stored income values are flipped for display only: a stored
                            ' -1,200.00 shows as 1,200.00.
                            HTML.Append(FormatCurrency(acc.YTDItems(mArDateRanges.IndexOf(drange)) * IIf(bReverse, -1, 1), 2))
                            HTML.Append("</td>")
                            ' Category totals gather the raw, unflipped values; the flip is
                            ' applied when they are shown and when they join the type totals.
                            arCurCategoryTotals(mArDateRanges.IndexOf(drange)) += acc.YTDItems(mArDateRanges.IndexOf(drange))
                        Next


                        HTML.Append("<td align=" & QUOTE & "right" & QUOTE & ">")
                        HTML.Append(FormatCurrency(acc.YTDBudget, 2))
                        HTML.Append("</td>")
                        ' Budgets are shown and summed as stored, with no reversal.
                        curBudget = curBudget + acc.YTDBudget
                        HTML.Append("</tr>")
                    Next

                    'write the category total row
                    HTML.Append("<tr><td class=" & QUOTE & "total" & QUOTE & "><u>Total ")
                    HTML.Append(System.Net.WebUtility.HtmlEncode(cat.CategoryName))
                    HTML.Append("</u></td>")
                    HTML.Append(vbCrLf)
                    For Each daterange In mArDateRanges '  loop over the dates
                        HTML.Append("<td class=" & QUOTE & "total" & QUOTE & " align=" & QUOTE & "right" & QUOTE & ">")
                        ' Example: income accounts stored as -1,200 and -300 give a raw category
                        ' total of -1,500, shown as 1,500.
                        HTML.Append(FormatCurrency(arCurCategoryTotals(mArDateRanges.IndexOf(daterange)) * IIf(bReverse, -1, 1), 2))
                        HTML.Append("</td>")
                    Next

                    '   Write the budgeted column
                    HTML.Append("<td class=" & QUOTE & "total" & QUOTE & " align=" & QUOTE & "right" & QUOTE & ">")
                    HTML.Append(FormatCurrency(curBudget, 2))
                    HTML.Append("</td>")

                    HTML.Append("<tr><td>&nbsp;</td></tr>")

                    'at this point update the total balance and increment the grand total
                    For int_i = 0 To arDateRangeTotals.Count - 1
                        ' Flipped here, so type totals hold displayed values and the -1,500
                        ' category adds 1,500; net income can then subtract expense totals from
                        ' income totals directly.
                        arDateRangeTotals(int_i) += arCurCategoryTotals(int_i) * IIf(bReverse, -1, 1)
                    Next

                    GrandBudgetBal += curBudget
                Next

                'This total(s) is at the end of the PROGRAM before reserves
                For int_i = 0 To arDateRangeTotals.Count - 1
                    ' GrandTotals was zeroed at the top of this method, so after this loop it
                    ' equals the type totals.
                    PrimObj.GrandTotals(int_i) += arDateRangeTotals(int_i)
                Next
                ' GrandBudgetTotal is added to rather than reset, so it counts on the new objects
                ' ParseOutData creates on each run.
                PrimObj.GrandBudgetTotal = PrimObj.GrandBudgetTotal + GrandBudgetBal

                HTML.Append("<tr>")
                HTML.Append("<td><b>Total ")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b></td>")

                For int_i = 0 To arDateRangeTotals.Count - 1
                    HTML.Append("<td class=" & QUOTE & "grandtotal" & QUOTE & " align=" & QUOTE & "right" & QUOTE & ">")
                    ' Type totals are already in displayed sign, so no reversal happens here.
                    HTML.Append(FormatCurrency(arDateRangeTotals(int_i), 2))
                    HTML.Append("</td>")
                Next
                'maintain sign
                HTML.Append("<td class=" & QUOTE & "grandtotal" & QUOTE & " align=" & QUOTE & "right" & QUOTE & ">")
                HTML.Append(FormatCurrency(GrandBudgetBal, 2))
                HTML.Append("</td>")

                '  end budget
                HTML.Append("</tr>")
                'write a blank line
                HTML.Append("<tr><td colspan=" & QUOTE)
                ' A blank spacer row spanning all columns closes the section.
                HTML.Append(totColumnCount)
                HTML.Append(QUOTE & ">&nbsp;</td></tr>")

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Writes one net row: for each window, the income type's GrandTotals minus the expense type's,
    ''' then the difference of their budget totals. Both types' sections must be rendered first,
    ''' since they set GrandTotals. Writes nothing when a user report definition is set.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As System.Text.StringBuilder, _
                        ByVal PrimObjIncome As Common_Objects.PrimaryType, _
                        ByVal PrimObjExpense As Common_Objects.PrimaryType, _
                        ByVal NetLabel As String, _
                        ByRef dt As DataTable)

        If mURD Is Nothing Then
            HTML.Append("<tr>")
            HTML.Append("<td>")
            HTML.Append(NetLabel)
            HTML.Append("</td>")
            ''go over each date range and show totals by revenue and expense
            For Each drange In mArDateRanges
                HTML.Append("<td align=" & QUOTE & "right" & QUOTE & ">")
                ' Example: income shown as 5,000 and expense as 3,000 for a window give 2,000.
                HTML.Append(FormatCurrency(PrimObjIncome.GrandTotals(mArDateRanges.IndexOf(drange)) - PrimObjExpense.GrandTotals(mArDateRanges.IndexOf(drange)), 2))
                HTML.Append("</td>")
            Next
            '   Write the budgeted column
            HTML.Append("<td align=" & QUOTE & "right" & QUOTE & ">")
            ' Budgets are unreversed on both sides, so this is the income budget minus the expense
            ' budget as stored.
            HTML.Append(FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If

    End Sub

    ''' <summary>
    ''' Writes the overall net row, which combines operating and reserve results for each window and
    ''' for the budget.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As System.Text.StringBuilder, _
                        ByVal PrimObjIncome As Common_Objects.PrimaryType, _
                        ByVal PrimObjExpense As Common_Objects.PrimaryType, _
                        ByVal PrimObjResIncome As Common_Objects.PrimaryType, _
                        ByVal PrimObjResExpense As Common_Objects.PrimaryType, _
                        ByRef dt As DataTable)

        ' A type whose section did not run has no GrandTotals yet; it gets one zero per window so
        ' the sums below have a value at every index.
        If PrimObjExpense.GrandTotals Is Nothing Then
            PrimObjExpense.GrandTotals = New ArrayList
            For int_i = 0 To mArDateRanges.Count - 1
                PrimObjExpense.GrandTotals.Add(CDec(0.0#))
            Next
        End If
        If PrimObjIncome.GrandTotals Is Nothing Then
            PrimObjIncome.GrandTotals = New ArrayList
            For int_i = 0 To mArDateRanges.Count - 1
                PrimObjIncome.GrandTotals.Add(CDec(0.0#))
            Next
        End If

        If PrimObjResExpense.GrandTotals Is Nothing Then
            PrimObjResExpense.GrandTotals = New ArrayList
            For int_i = 0 To mArDateRanges.Count - 1
                PrimObjResExpense.GrandTotals.Add(CDec(0.0#))
            Next
        End If

        If PrimObjResIncome.GrandTotals Is Nothing Then
            PrimObjResIncome.GrandTotals = New ArrayList
            For int_i = 0 To mArDateRanges.Count - 1
                PrimObjResIncome.GrandTotals.Add(CDec(0.0#))
            Next
        End If

        ' The row is written only when there is no user report definition; the zero filling above
        ' happens either way.
        If mURD Is Nothing Then
            HTML.Append("<tr>")
            HTML.Append("<td>Total ")
            HTML.Append(System.Net.WebUtility.HtmlEncode(mNetIncomeLabel))
            HTML.Append("</td>")
            For Each drange In mArDateRanges
                HTML.Append("<td class=" & QUOTE & "grand" & QUOTE & " align=" & QUOTE & "right" & QUOTE & ">")
                ' Income minus expense plus reserve income minus reserve expense, all in displayed
                ' sign: 2,000 operating with reserve income of 500 and reserve expense of 200
                ' gives 2,300.
                HTML.Append(FormatCurrency(PrimObjIncome.GrandTotals(mArDateRanges.IndexOf(drange)) - PrimObjExpense.GrandTotals(mArDateRanges.IndexOf(drange)) + PrimObjResIncome.GrandTotals(mArDateRanges.IndexOf(drange)) - PrimObjResExpense.GrandTotals(mArDateRanges.IndexOf(drange)), 2))
                HTML.Append("</td>")
            Next
            '   Write the budgeted column
            HTML.Append("<td class=" & QUOTE & "grand" & QUOTE & " align=" & QUOTE & "right" & QUOTE & ">")
            ' The budget total uses the same formula over each type's GrandBudgetTotal.
            HTML.Append(FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, 2))
            HTML.Append("</td>")
            HTML.Append("</tr>")
        End If

    End Sub

End Class
