' Builds an HTML income statement that sets each period's account balances beside the same period
' one year earlier, with one section for each cost center that has activity. RunReport reads the
' client's fiscal-year start month and its cost centers, writes the page head through
' RunHTMLStyleSection, then for each cost center loads five tables into a fresh mDSBalances. When
' any table shows activity, it calls ParseOutData and then RunHTMLReport. ParseOutData rolls the
' rows into four PrimaryType groups held in fields, and RunHTMLReport renders them through
' AddPrimaryObjSection and the net-income lines. Page text accumulates in mHTML across passes and
' is closed after the last one.
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports AlmeVo
Imports System.Text
Imports System.Web
Imports SharedObjects

''' <summary>
''' Instances keep all run state in fields, so one instance runs one report at a time. RunReport
''' rebuilds the data set, the cost-center lists and the four groups on every call.
''' </summary>
Public Class IncomeStatementComparisonReport
  Inherits ReportBase


#Region "Private Declaration"


  ''' <summary>
  ''' Holds the cost-center table CC at first. It is then replaced by a new DataSet for each cost
  ''' center, holding ytdBalances, Balances, PRIORytdBalances, PRIORBalances and AnnualBudget.
  ''' ParseOutData and CreateChildAccount mark rows in these tables through added Used columns.
  ''' </summary>
  Private mDSBalances As DataSet
  ''' <summary>
  ''' ParseOutData recreates these four groups for each cost center and fills them with categories
  ''' of accounts. AddPrimaryObjSection then sets the grand totals on them, and the net-income lines
  ''' read those totals.
  ''' </summary>
  Private mIncome As PrimaryType
  Private mExpense As PrimaryType
  Private mReserveIncome As PrimaryType
  Private mReserveExpense As PrimaryType
  ''' <summary>
  ''' Fiscal-year start month taken from the Clients table. It sets both the start of the YTD range
  ''' and the budget year, and it must be 1 to 12 or the DateTime built from it throws
  ''' ArgumentOutOfRangeException.
  ''' </summary>
  Private mFYMonth As Integer = 1
  ''' <summary>
  ''' Copy of the title taken at the start of RunReport, so each cost-center pass starts from the
  ''' same ReportTitle.
  ''' </summary>
  Private mBaseReportName As String = ""
  ''' <summary>
  ''' Posting range, with the times forced to the start and the end of the day by both constructors.
  ''' </summary>
  Private mPostingStart As DateTime
  Private mPostingEnd As DateTime
  ''' <summary>
  ''' Passed through ParseOutData into every ReportAccount constructor call.
  ''' </summary>
  Private mbShowAccountNumber As Boolean = False
  ''' <summary>
  ''' Caption for the combined operating-plus-reserve row written by AddTotalNetIncomeLine.
  ''' </summary>
  Private mNetIncomeLabel As String = ""
  ''' <summary>
  ''' When set, the page uses the user-defined style section and class-tagged cells, and no
  ''' net-income rows are written. When Nothing, the built-in style block and the plain markup with
  ''' net-income rows are used.
  ''' </summary>
  Private mURD As UserReportDefinition = Nothing

  'for cost centers
  Private mArCCS As ArrayList
  ''' <summary>
  ''' Parallel to mArCCS: the name at index i belongs to the cost center whose ID sits at index i of
  ''' mArCCS.
  ''' </summary>
  Private mArCCNames As ArrayList
  ''' <summary>
  ''' Name of the cost center being rendered, placed into the net income caption. For the catch-all
  ''' entry this gives Total Other Net Income.
  ''' </summary>
  Private mCurCCName As String = ""

#End Region

#Region "Constructor"

  ''' <summary>
  ''' Leaves mURD as Nothing, so this overload always takes the built-in styling and markup path.
  ''' The start time is cut to 00:00:00 and the end raised to 23:59:59, so a range given as two
  ''' calendar days covers both whole days whatever times the caller passes in.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As DateTime, ByVal dPostingEnd As DateTime, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementComp)

    ClientID = iClientID
    ClientName = sClientName
    ReportTitle = sReportName
    mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
    mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
    mbShowAccountNumber = bShowAccountNumber
    mNetIncomeLabel = sNetIncomeLabel
  End Sub

  ''' <summary>
  ''' Same as the first overload, but it also keeps a user report definition. That switches
  ''' RunHTMLStyleSection, RunHTMLReport and AddPrimaryObjSection to their user-definition branches
  ''' and stops the net-income rows from being written.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As DateTime, ByVal dPostingEnd As DateTime, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal URD As UserReportDefinition)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementComp)

    ClientID = iClientID
    ClientName = sClientName
    ReportTitle = sReportName
    mPostingStart = New DateTime(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
    mPostingEnd = New DateTime(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
    mbShowAccountNumber = bShowAccountNumber
    mNetIncomeLabel = sNetIncomeLabel
    mURD = URD
  End Sub

#End Region

#Region "Run Report"

  ''' <summary>
  ''' Fixed identifier, independent of ReportTitle, which is rewritten during a run.
  ''' </summary>
  Public Overrides ReadOnly Property ReportName As String
    Get
      Return "IncomeStatementComparisonReport"
    End Get
  End Property

  ''' <summary>
  ''' Returns False with erMsg from the first failed load, parse or render, and stops processing any
  ''' later cost centers. Any exception is logged as a fault and rethrown. The elapsed time is
  ''' logged in Finally on every exit path, including the early Return False statements.
  ''' </summary>
  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
    Dim sw = Stopwatch.StartNew
    Try
      mDSBalances = New DataSet
      ' ReportTitle is saved here and restored at the top of each cost-center pass.
      mBaseReportName = ReportTitle

      Dim sSQL As String = ""
      Dim iStartYear As Integer
      Dim iEndMonth As Integer

      'get FY_YTD
      sSQL = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
      ' The month read here feeds mFYMonth. A failure ends the report with False before any HTML
      ' is written.
      If DT.SelectScalarInteger(sSQL, mFYMonth, erMsg) = False Then Return False

      ' The YTD range begins at the start of the fiscal year that contains the posting end.
      ' Example: FYStartMonth 7 and a posting end in month 3 of year Y give 3 < 7, so the start
      ' year is Y-1 and the range opens on day 1 of month 7 of Y-1. A posting end in month 9 keeps
      ' year Y.
      iStartYear = mPostingEnd.Year
      iEndMonth = mPostingEnd.Month

      If iEndMonth < mFYMonth Then
        iStartYear = iStartYear - 1
      End If

      ' The cost-center rows are read from the table CC of this first mDSBalances. That DataSet is
      ' dropped once the ID and name lists below are built.
      sSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True)
      If DT.SelectFill(sSQL, "CC", mDSBalances, erMsg) = False Then Return False

      mArCCS = New ArrayList
      mArCCNames = New ArrayList

      Dim row As DataRow

      ' Duplicate cost-center IDs are dropped and the first name seen is kept. ArrayList.Contains
      ' compares the boxed integers by value, so equal IDs match.
      For Each row In mDSBalances.Tables("CC").Rows
        If mArCCS.Contains(AlmeVo.xNullFunctions.iNull(row("CostCenterID"), 0, True)) = False Then
          mArCCS.Add(AlmeVo.xNullFunctions.iNull(row("CostCenterID"), 0, True))
          mArCCNames.Add(AlmeVo.xNullFunctions.sNull(row("CostCenterName"), 0, True))
        End If
      Next

      'Cost Center Nothing.
      mArCCS.Add(0)
      ' ID 0 named Other is always appended last. Postings without a cost center therefore get
      ' their own final section, and the page-break test below treats it as the last index.
      mArCCNames.Add("Other")

      'get 1st of fy start date
      Dim sDateStart As New DateTime(iStartYear, mFYMonth, 1, 0, 0, 0)

      ' Must run before the loop, because it assigns mHTML outright and discards any earlier text.
      ' RunHTMLReport and the page breaks only append to mHTML.
      If RunHTMLStyleSection(erMsg) = False Then
        Return False
      End If

      ' One pass per cost center. Each pass starts from a new DataSet, so tables and Used flags
      ' from the previous pass cannot carry over, and ParseOutData can add its Used columns again
      ' without a duplicate-name error.
      For i As Integer = 0 To mArCCS.Count - 1
        ' Set before rendering, so the net income caption names this cost center.
        mCurCCName = mArCCNames(i).ToString
        mDSBalances = New DataSet

        ' The ArrayList element is an Object, and the assignment converts it to Integer
        ' late-bound.
        Dim iCostCenter As Integer = mArCCS(i)
        ' Restored on every pass to the title saved before the loop.
        ReportTitle = mBaseReportName

        '=======================================================================================================
        '================================================ YEAR END =============================================
        '=======================================================================================================

        'get all accounts at ending period
        sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(sDateStart, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPostingEnd, 1, True) & "," & AlmeVo.xNullFunctions.iNull(iCostCenter, 1, True)
        ' YTD range, from the fiscal-year start to the posting end, loaded under the name
        ' ytdBalances.
        If DT.SelectFill(sSQL, "ytdBalances", mDSBalances, erMsg) = False Then Return False

        '=======================================================================================================
        '================================================ MONTH ENDING =========================================
        '=======================================================================================================

        'get all accounts at ending period
        sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPostingStart, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPostingEnd, 1, True) & "," & AlmeVo.xNullFunctions.iNull(iCostCenter, 1, True)
        ' Current period: the posting range itself, loaded as Balances. This table supplies the
        ' root accounts that ParseOutData walks.
        If DT.SelectFill(sSQL, "Balances", mDSBalances, erMsg) = False Then Return False

        '=======================================================================================================
        '================================================ PRIOR YEAR END =======================================
        '=======================================================================================================

        'get all accounts at ending period
        sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(sDateStart.AddYears(-1), 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPostingEnd.AddYears(-1), 1, True) & "," & AlmeVo.xNullFunctions.iNull(iCostCenter, 1, True)
        ' Prior YTD: both ends of the YTD range moved back one year. AddYears keeps the 23:59:59
        ' end time, and from the 29th of February it lands on the 28th.
        If DT.SelectFill(sSQL, "PRIORytdBalances", mDSBalances, erMsg) = False Then Return False

        '=======================================================================================================
        '================================================ PRIOR MONTH ENDING ===================================
        '=======================================================================================================

        'get all accounts at ending period
        sSQL = "EXEC [LoadReportingAccountBalancesByRangeCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPostingStart.AddYears(-1), 1, True) & "," & AlmeVo.xNullFunctions.dNull(mPostingEnd.AddYears(-1), 1, True) & "," & AlmeVo.xNullFunctions.iNull(iCostCenter, 1, True)
        ' Prior period: the posting range moved back one year, loaded as PRIORBalances.
        If DT.SelectFill(sSQL, "PRIORBalances", mDSBalances, erMsg) = False Then Return False

        '=======================================================================================================
        '==================================== Get Budget Data =================================================
        '=======================================================================================================
        Dim iBudgetYear As Integer = mPostingStart.Year

        ' The budget year is the fiscal year that holds the posting start: the same calendar year
        ' when its month is at or after FYStartMonth, otherwise the year before. Example:
        ' FYStartMonth 7 with a posting start in month 3 of Y gives Y-1, while month 7 or 9 gives
        ' Y. The YTD start above is based on the posting end instead.
        If mPostingStart.Month > mFYMonth Then
          iBudgetYear = mPostingStart.Year
        ElseIf mPostingStart.Month < mFYMonth Then
          iBudgetYear = mPostingStart.AddYears(-1).Year
        ElseIf mPostingStart.Month = mFYMonth Then
          iBudgetYear = mPostingStart.Year
        End If

        'get budget data
        'this gets budget data based upon year and fiscal year
        sSQL = "EXEC [LoadReportingAnnualBudgetCC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(iBudgetYear, 1, True) & "," & AlmeVo.xNullFunctions.iNull(iCostCenter, 1, True)
        ' AnnualBudget holds the budget rows for that year and cost center. ParseOutData and
        ' CreateChildAccount match them to accounts by AccountID.
        If DT.SelectFill(sSQL, "AnnualBudget", mDSBalances, erMsg) = False Then Return False

        '========================================================================================
        '================================== END ACCOUNT LOADS ===================================
        '========================================================================================

        Dim bHasData As Boolean = False
        ' A cost center is rendered only if one of the four balance tables has a row with
        ' TransactionCount above 0, or the budget table has a nonzero BudgetedAmount. Otherwise it
        ' gets no section and no page break. DataTable.Select throws if a named column is missing,
        ' so each table must carry these columns.
        If mDSBalances.Tables("ytdBalances").Select("TransactionCount > 0").Length > 0 Then
          bHasData = True
        End If

        If mDSBalances.Tables("Balances").Select("TransactionCount > 0").Length > 0 Then
          bHasData = True
        End If

        If mDSBalances.Tables("PRIORytdBalances").Select("TransactionCount > 0").Length > 0 Then
          bHasData = True
        End If

        If mDSBalances.Tables("PRIORBalances").Select("TransactionCount > 0").Length > 0 Then
          bHasData = True
        End If

        If mDSBalances.Tables("AnnualBudget").Select("BudgetedAmount <> 0").Length > 0 Then
          bHasData = True
        End If

        If bHasData Then

          ' Parsing must come before rendering, because RunHTMLReport reads the four groups that
          ' ParseOutData rebuilds for this cost center.
          If ParseOutData(mbShowAccountNumber, erMsg) = False Then Return False

          If RunHTMLReport(erMsg) = False Then Return False

          ' A page-break paragraph follows each rendered section unless the index is the last one,
          ' which is always the Other entry.
          If i <> mArCCS.Count - 1 Then
            mHTML += "<p class=""break"">&nbsp;</p>"
          End If
        End If
      Next

      ' Closes the body and html elements opened by RunHTMLStyleSection.
      mHTML += "</body></html>"

      Return True
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
      ' The exception is rethrown unchanged after logging, so callers receive exceptions rather
      ' than a False result for unexpected failures.
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function

  ''' <summary>
  ''' Rolls the five tables into ReportAccount entries under the four groups. Pass one walks the
  ''' root accounts of the current-period table and sums each root with its direct children across
  ''' all four periods. Pass two emits YTD-only accounts for YTD rows that no earlier step took. A
  ''' row in the YTD or prior tables is counted once, because it is flagged Used when taken and
  ''' later selects filter on Used IS NULL. Any exception is caught and returned as False with its
  ''' message.
  ''' </summary>
  Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
    Try
      ' New groups for each cost center, so categories and totals from a previous pass are not
      ' carried over.
      mIncome = New PrimaryType("Income")
      mExpense = New PrimaryType("Expense")
      mReserveIncome = New PrimaryType("Reserve Income")
      mReserveExpense = New PrimaryType("Reserve Expense")

      ' Used flags exist on these three tables only. Balances is never flagged, and AnnualBudget
      ' gets its own text column later in CreateChildAccount. Adding the same column twice to one
      ' table throws, so this method runs once per loaded DataSet.
      mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))
      mDSBalances.Tables("PRIORytdBalances").Columns.Add("Used", GetType(Integer))
      mDSBalances.Tables("PRIORBalances").Columns.Add("Used", GetType(Integer))

      'we loop table by table, because we can't order them completely within the data, 
      'as the simple ordering (categoryname, and children account Name) causes all children
      'of the first category to be first

      'first get base Accounts
      Dim arRows As DataRow() = mDSBalances.Tables("Balances").Select("ParentID = 0  OR ParentID IS NULL", "SortOrder,CategoryName, AccountNumber")

      ' Roots are rows with ParentID 0 or null, sorted by SortOrder, then CategoryName, then
      ' AccountNumber. This order decides the order in which categories and accounts are added to
      ' the groups.
      For Each rowAccounts As DataRow In arRows

        'get month ending balance
        Dim TotBalance As Decimal = xNullFunctions.decNull(rowAccounts("Balance"), 0, True, Nothing)

        'get prior month ending balance
        Dim lastTotBalance As Decimal = 0

        'get transaction count
        Dim iTransCount As Integer = xNullFunctions.iNull(rowAccounts("TransactionCount"), 0, True)

        'get ytd balance
        Dim YTDTotBalance As Decimal = 0

        'get prior ytd balance
        Dim lastYTDTotBalance As Decimal = 0

        'if this item has children
        Dim rowChildrenAccounts() As DataRow = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(rowAccounts("AccountID"), 0, True))
        ' Reused below for the prior-period and prior-YTD selections of several accounts in turn.
        Dim rowChildrenPriorAccounts() As DataRow

        ' Each direct child in the current-period table adds its balance and transaction count to
        ' the root. Its prior-period rows are pulled and flagged here, so the root-level prior
        ' pass below does not see them again. Children are folded into the root and never emitted
        ' on their own from this pass.
        For Each rowChild As DataRow In rowChildrenAccounts

          'get month ending balance
          TotBalance = TotBalance + xNullFunctions.decNull(rowChild("Balance"), 0, True, Nothing)

          'get transaction count
          iTransCount = iTransCount + xNullFunctions.iNull(rowChild("TransactionCount"), 0, True)

          'get childs prior month balance
          rowChildrenPriorAccounts = mDSBalances.Tables("PRIORBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowChild("AccountID"), 0, True))

          For Each rowPriorChild As DataRow In rowChildrenPriorAccounts
            lastTotBalance = lastTotBalance + xNullFunctions.decNull(rowPriorChild("Balance"), 0, True, Nothing)

            'get transaction count
            iTransCount = iTransCount + xNullFunctions.iNull(rowPriorChild("TransactionCount"), 0, True)

            'flag child as used
            rowPriorChild("Used") = 1
          Next

        Next

        ' The root's own YTD rows that are not yet taken. Example: root 10 with balance 100 and
        ' child 11 with balance 40 in ytdBalances gives YTDTotBalance 140. Both rows are flagged,
        ' so pass two skips them.
        Dim rowChildrenYTDAccounts() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowAccounts("AccountID"), 0, True))

        For Each rowChild As DataRow In rowChildrenYTDAccounts

          'get ytd balance
          YTDTotBalance = YTDTotBalance + xNullFunctions.decNull(rowChild("Balance"), 0, True, Nothing)

          'get transaction count
          iTransCount = iTransCount + xNullFunctions.iNull(rowChild("TransactionCount"), 0, True)

          ' Flagging the root's own YTD row keeps both the later child sweep and pass two from
          ' adding it again.
          rowChild("Used") = 1

          'if this item has children
          Dim rowAccountChildYTD() As DataRow = mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(rowAccounts("AccountID"), 0, True))

          ' The root's YTD children are gathered inside the loop over the root's own YTD rows, so
          ' they are added here only when the root has a YTD row of its own. Each child's
          ' prior-year YTD rows are pulled and flagged in the same step.
          For Each rowChildInnerYTD As DataRow In rowAccountChildYTD
            'get ytd balance
            YTDTotBalance = YTDTotBalance + xNullFunctions.decNull(rowChildInnerYTD("Balance"), 0, True, Nothing)

            'get transaction count
            iTransCount = iTransCount + xNullFunctions.iNull(rowChildInnerYTD("TransactionCount"), 0, True)

            rowChildInnerYTD("Used") = 1

            'get childs prior year balance
            Dim rowChildrenYTDPriorAccounts() As DataRow = mDSBalances.Tables("PRIORYTDBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowChildInnerYTD("AccountID"), 0, True))

            ' The lookup name differs from PRIORytdBalances only in case. DataSet table lookup
            ' falls back to a case-insensitive match, so it resolves to that table.
            For Each rowYTDPriorChild As DataRow In rowChildrenYTDPriorAccounts
              lastYTDTotBalance = lastYTDTotBalance + xNullFunctions.decNull(rowYTDPriorChild("Balance"), 0, True, Nothing)

              'get transaction count
              iTransCount = iTransCount + xNullFunctions.iNull(rowYTDPriorChild("TransactionCount"), 0, True)

              'flag child as used
              rowYTDPriorChild("Used") = 1
            Next

          Next

        Next

        'get prior month balance
        rowChildrenPriorAccounts = mDSBalances.Tables("PRIORBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowAccounts("AccountID"), 0, True))

        ' The root's own prior-period rows. Each row also adds 1 to the count while the running
        ' prior total is above zero, so a positive prior balance keeps the account visible with no
        ' transactions. Example: starting from zero, rows of 50 then -80 add 1 for the first row
        ' and nothing for the second, because the total falls to -30.
        For Each rowPriorChild As DataRow In rowChildrenPriorAccounts
          lastTotBalance = lastTotBalance + xNullFunctions.decNull(rowPriorChild("Balance"), 0, True, Nothing)

          'get transaction count
          iTransCount = iTransCount + xNullFunctions.iNull(rowPriorChild("TransactionCount"), 0, True)

          'flag child as used
          rowPriorChild("Used") = 1

          If lastTotBalance > 0 Then
            iTransCount = iTransCount + 1
          End If
        Next

        'get childs prior year balance
        rowChildrenPriorAccounts = mDSBalances.Tables("PRIORYTDBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowAccounts("AccountID"), 0, True))

        ' The root's own prior-YTD rows, flagged like the others, with the same positive-total
        ' increase to the count.
        For Each rowPriorChild As DataRow In rowChildrenPriorAccounts
          lastYTDTotBalance = lastYTDTotBalance + xNullFunctions.decNull(rowPriorChild("Balance"), 0, True, Nothing)

          'get transaction count
          iTransCount = iTransCount + xNullFunctions.iNull(rowPriorChild("TransactionCount"), 0, True)

          'flag child as used
          rowPriorChild("Used") = 1

          If lastYTDTotBalance > 0 Then
            iTransCount = iTransCount + 1
          End If
        Next

        'if this item has children, loop over children and query the more specific accounts
        Dim arRowBalanceChildren As DataRow()
        ' Second sweep over the current-period children. It picks up any still-unflagged YTD and
        ' prior-YTD rows, such as when the root had no YTD row of its own to trigger the earlier
        ' child loop.
        Dim arYTDAccounts As DataRow()

        arRowBalanceChildren = mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(rowAccounts("AccountID"), 0, True))

        For Each rowChild As DataRow In arRowBalanceChildren

          'get childs ytd values
          arYTDAccounts = mDSBalances.Tables("YTDBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowChild("AccountID"), 0, True))

          For Each rowYTDChild As DataRow In arYTDAccounts
            'get ytd balance
            YTDTotBalance = YTDTotBalance + xNullFunctions.decNull(rowYTDChild("Balance"), 0, True, Nothing)

            'get transaction count
            iTransCount = iTransCount + xNullFunctions.iNull(rowYTDChild("TransactionCount"), 0, True)

            ' Each row found in this sweep adds 1 beyond its own transaction count, so a child
            ' with a zero count still marks the root as active.
            rowYTDChild("Used") = 1

            '+1 because it has children, but we shouldn't display it
            iTransCount = iTransCount + 1
          Next

          'get childs prior year ytd
          arYTDAccounts = mDSBalances.Tables("PRIORYTDBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowChild("AccountID"), 0, True))

          For Each rowYTDChild As DataRow In arYTDAccounts
            lastYTDTotBalance = lastYTDTotBalance + xNullFunctions.decNull(rowYTDChild("Balance"), 0, True, Nothing)

            'get transaction count
            iTransCount = iTransCount + xNullFunctions.iNull(rowYTDChild("TransactionCount"), 0, True)

            'flag child as used
            rowYTDChild("Used") = 1

            '+1 because it has children, but we shouldn't display it
            iTransCount = iTransCount + 1
          Next
        Next

        ' A positive budget row for the root counts as activity, so a budgeted account with no
        ' postings still appears. Zero or negative budgets do not count.
        Dim arBudgetRows As DataRow() = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(rowAccounts("AccountID"), 0, True))
        For Each rowBudget As DataRow In arBudgetRows
          If xNullFunctions.decNull(rowBudget("BudgetedAmount"), 0, True, Nothing) > 0 Then
            iTransCount = iTransCount + 1
          End If
        Next

        'only absolute last check.  every item should have data here.  
        If iTransCount > 0 Then
          ' The rolled-up account is placed only if the count is positive, the balance-sheet test
          ' rejects its type, one type test accepts it and GetCategory returns a category. In
          ' every other case its sums are discarded.
          If IsBalanceSheetItem(xNullFunctions.sNull(rowAccounts("AccountType"), 0, True)) = False Then
            'this data is common
            Dim PrimObj As PrimaryType = Nothing

            If IsIncome(xNullFunctions.sNull(rowAccounts("AccountType"), 0, True)) Then
              PrimObj = mIncome
            ElseIf IsExpense(xNullFunctions.sNull(rowAccounts("AccountType"), 0, True)) Then
              PrimObj = mExpense
            ElseIf IsReserveIncome(xNullFunctions.sNull(rowAccounts("AccountType"), 0, True)) Then
              PrimObj = mReserveIncome
            ElseIf IsReserveExpense(xNullFunctions.sNull(rowAccounts("AccountType"), 0, True)) Then
              PrimObj = mReserveExpense
            End If

            ' The type tests run in the order income, expense, reserve income, reserve expense,
            ' and the first match wins. A type that none accepts leaves PrimObj as Nothing and the
            ' account is dropped.
            If PrimObj Is Nothing = False Then

              'get appropriate category and add account
              Dim objCat As Category = PrimObj.GetCategory(rowAccounts)

              ' The prior-period total goes into the Budgeted slot and the prior-YTD total into
              ' YTDBudgeted. AddPrimaryObjSection renders those slots under the previous year's
              ' Actual and YTD headers.
              If objCat Is Nothing = False Then
                'load monthly columns
                objCat.ChildAccounts.Add(CreateChildAccount(rowAccounts, TotBalance, YTDTotBalance, lastTotBalance, lastYTDTotBalance, bShowAccountNumber))
              End If
            End If
          End If
        End If
      Next

      ' Pass two emits accounts that appear only in the YTD table, for example accounts with
      ' activity earlier in the fiscal year but none in the posting range, plus any YTD rows that
      ' pass one never reached.
      Dim arAccounts As DataRow()

      'get any child accounts from the ytd report which have children but are not tagged as used
      arAccounts = mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")

      ' The row array is fixed when it is selected, so rows flagged as children later in this loop
      ' are still in it, and the IsDBNull check skips them. Rows are visited by CategoryName then
      ' AccountNumber, so a child visited before its parent is emitted on its own. The parent's
      ' child select then excludes that child.
      For Each rowAccount As DataRow In arAccounts
        If Not IsDBNull(rowAccount("Used")) Then Continue For
        ' Flagged first, so this row cannot be taken again as another row's child.
        rowAccount("Used") = 1

        'get ytd balance
        Dim YTDtotBalance As Decimal = xNullFunctions.decNull(rowAccount("Balance"), 0, True, Nothing)

        'get transaction count
        Dim iTransCount As Integer = xNullFunctions.iNull(rowAccount("TransactionCount"), 0, True)

        'init prior totals, because they act as defaults and aren't parts of anythign else, as we only get ytd information for prior periods lead ytd calcs
        Dim PriorYTDTotal As Decimal = 0
        Dim PriorBudget As Decimal = 0

        'if this item has children
        Dim rowChildrenAccounts() As DataRow = mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND ParentID = " & xNullFunctions.iNull(rowAccount("AccountID"), 0, True))

        ' Only unflagged direct children of this YTD row are summed and flagged, one level deep.
        For Each rowChild As DataRow In rowChildrenAccounts
          'get ytd balance
          YTDtotBalance = YTDtotBalance + xNullFunctions.decNull(rowChild("Balance"), 0, True, Nothing)

          'get transaction count
          iTransCount = iTransCount + xNullFunctions.iNull(rowChild("TransactionCount"), 0, True)

          rowChild("Used") = 1
        Next

        ' Same budget rule as pass one: each positive budget row adds 1, so a budgeted YTD-only
        ' account still appears.
        Dim arBudgetRows As DataRow() = mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(rowAccount("AccountID"), 0, True))
        For Each rowBudget As DataRow In arBudgetRows
          If xNullFunctions.decNull(rowBudget("BudgetedAmount"), 0, True, Nothing) > 0 Then
            iTransCount = iTransCount + 1
          End If
        Next

        ' Same placement rules as pass one, but the account is built by CreateYTDChildAccount. Its
        ' prior values are zero and it carries only YTD figures and the annual budget.
        If iTransCount > 0 Then
          If IsBalanceSheetItem(xNullFunctions.sNull(rowAccount("AccountType"), 0, True)) = False Then
            'this data is common
            Dim PrimObj As PrimaryType = Nothing

            If IsIncome(xNullFunctions.sNull(rowAccount("AccountType"), 0, True)) Then
              PrimObj = mIncome
            ElseIf IsExpense(xNullFunctions.sNull(rowAccount("AccountType"), 0, True)) Then
              PrimObj = mExpense
            ElseIf IsReserveIncome(xNullFunctions.sNull(rowAccount("AccountType"), 0, True)) Then
              PrimObj = mReserveIncome
            ElseIf IsReserveExpense(xNullFunctions.sNull(rowAccount("AccountType"), 0, True)) Then
              PrimObj = mReserveExpense
            End If

            If PrimObj Is Nothing = False Then

              'get appropriate category and add account
              Dim objCat As Category = PrimObj.GetCategory(rowAccount)

              If objCat Is Nothing = False Then
                'load YTD columns
                objCat.ChildAccounts.Add(CreateYTDChildAccount(rowAccount, YTDtotBalance, PriorYTDTotal, CInt(PriorBudget), bShowAccountNumber))
              End If
            End If
          End If
        End If
      Next

    Catch ex As Exception
      ' The message becomes erMsg. RunReport then returns False without rendering this cost center
      ' or any after it.
      erMsg = ex.Message
      Return False
    End Try

    Return True
  End Function

  ''' <summary>
  ''' Builds a ReportAccount from a root row and its rolled-up totals. ParseOutData passes the
  ''' prior-period and prior-YTD balances as the third and fourth arguments, and they are stored in
  ''' Budgeted and YTDBudgeted. AnnualBudget is the sum of the root's own budget rows plus its
  ''' direct children's budget rows not yet marked.
  ''' </summary>
  Private Function CreateChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Decimal, ByVal bShowAccountNumber As Boolean) As ReportAccount
    Try
      Dim curAccount As New ReportAccount(bShowAccountNumber)

      curAccount.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True)
      curAccount.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
      curAccount.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)

      curAccount.Total = TotBalance
      curAccount.YTDTotal = YTDTotBalance
      curAccount.Budgeted = budgetedBal
      curAccount.YTDBudgeted = YTDBudgetedBal

      'make sure all budgeted rows have been marked as used. this way we can find which ones have not been used later.
      'this can happen if the annual budget is for something that is not being used.  if they aren't used, then the header information will never be correct.
      If mDSBalances.Tables("AnnualBudget").Columns.Contains("Used") = False Then
        mDSBalances.Tables("AnnualBudget").Columns.Add("Used", GetType(System.String))
      End If

      ' The root's own budget rows are summed without a Used filter and are not marked.
      For Each rowChild As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(curAccount.AccountID, 1, True))
        curAccount.AnnualBudget += xNullFunctions.decNull(rowChild("BudgetedAmount"), 0, True, Nothing)
      Next

      'we'll only handle relative depth of 1.  so a parent at -2000 with children at -2101 will be handled, but a -2101 with a child of -210101 , the -210101 will be excluded,
      'because its hard to implement codnitionally in html
      For Each rowChild As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(curAccount.AccountID, 0, True))

        'load budgets of children, still only within the account its related to.
        Dim rowChildYTDBudget() As DataRow = mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowChild("AccountID"), 0, True))

        ' Children's budgets are taken from both the YTD and current-period tables. Marking each
        ' taken row X stops a child listed in both tables from being counted twice. Example: child
        ' 11 with a budget of 100 in both tables adds 100 in this loop and is filtered out of the
        ' next, so AnnualBudget rises by 100, not 200.
        For Each rowBudget As DataRow In rowChildYTDBudget
          curAccount.AnnualBudget += xNullFunctions.decNull(rowBudget("BudgetedAmount"), 0, True, Nothing)
          rowBudget("Used") = "X"
        Next
      Next

      'also get budget for children of a balance report"s account parent,  we'll only handle relative depth of 1.  so a parent at -2000 with children at -2101 will be handled, but
      'a -2101 with a child of -210101 , the -210101 will be excluded, because its hard to implement codnitionally in html
      For Each rowChild As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(curAccount.AccountID, 0, True))
        'load budgets of children, still only within the account its related to.
        Dim rowChildYTDBudget() As DataRow = mDSBalances.Tables("AnnualBudget").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(rowChild("AccountID"), 0, True))

        For Each rowBudget As DataRow In rowChildYTDBudget
          curAccount.AnnualBudget += xNullFunctions.decNull(rowBudget("BudgetedAmount"), 0, True, Nothing)
          rowBudget("Used") = "X"
        Next
      Next

      Return curAccount
    Catch ex As Exception
      Throw
    End Try
  End Function

  ''' <summary>
  ''' Builds the account for pass two. The YTD total goes into YTDTotal, the prior YTD into Budgeted
  ''' and the integer argument into YTDBudgeted, and Total is left at whatever ReportAccount starts
  ''' with. Its annual budget sums every budget row for the account and neither reads nor sets Used.
  ''' </summary>
  Private Function CreateYTDChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal budgetedBal As Decimal, ByVal YTDBudgetedBal As Integer, ByVal bShowAccountNumber As Boolean) As ReportAccount
    Try
      Dim curAccount As New ReportAccount(bShowAccountNumber)

      curAccount.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True)
      curAccount.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
      curAccount.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)


      curAccount.YTDTotal = totBalance
      curAccount.Budgeted = budgetedBal
      curAccount.YTDBudgeted = YTDBudgetedBal

      For Each rowChild As DataRow In mDSBalances.Tables("AnnualBudget").Select("AccountID = " & xNullFunctions.iNull(curAccount.AccountID, 1, True))
        curAccount.AnnualBudget += xNullFunctions.decNull(rowChild("BudgetedAmount"), 0, True, Nothing)
      Next

      Return curAccount
    Catch ex As Exception
      Throw
    End Try
  End Function

#End Region

#Region "User Generated"

  ''' <summary>
  ''' Starts mHTML with the doctype, head and opening body for the whole page, replacing any
  ''' existing content. With a user definition, the title is the current ReportTitle and the styles
  ''' come from Functions.BuildStyleSection. Without one, the title is empty and a fixed style block
  ''' follows the body tag.
  ''' </summary>
  Public Function RunHTMLStyleSection(ByRef erMsg As String) As Boolean
    'load style section

    If mURD Is Nothing = False Then

      'call to the function that will generate user def style
      Dim sbHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

      sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
      sbHTML.Append("<head><title>")
      sbHTML.Append(ReportTitle)
      sbHTML.Append("</title>")
      sbHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
      sbHTML.Append("</script></head><body>")
      ' Style rules come from the user definition here instead of the fixed block in the other
      ' branch.
      sbHTML.Append(Functions.BuildStyleSection(mURD, True, 0))
      mHTML = sbHTML.ToString

    Else
      Try
        'Merge HTML Head and MetaData Information
        Dim sbHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

        sbHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
        ' The head title stays empty in this branch; the report title appears in each section's
        ' table header instead.
        sbHTML.Append("<head><title></title>")
        sbHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
        sbHTML.Append("</script></head><body>")
        ' These class names match the markup written when mURD is Nothing: bodyStyle tables,
        ' header and total cells, the grand cells of the combined net row, the BorderAround group
        ' captions and the break paragraph between cost centers.
        sbHTML.Append("<style type=""text/css"">")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("table.headerStyle {")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("background-color: white;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("}")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("table.headerStyle th {")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
        sbHTML.Append("}")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("table.headerStyle td {")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
        sbHTML.Append("}")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("table.bodyStyle {")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("background-color: white;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("}")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("table.bodyStyle th {")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
        sbHTML.Append("cellpadding:0;")
        sbHTML.Append("border-style:groove;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-bottom-width:2px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-top-width:0px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-right-width:0px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-left-width:0px;}")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("table.bodyStyle td.header {")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
        sbHTML.Append("}")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("table.bodyStyle td {")
        sbHTML.Append(ControlChars.CrLf)
        ' mso-number-format with @ asks Excel to treat the cell contents as text when this HTML is
        ' opened there.
        sbHTML.Append("mso-number-format:\@;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("font-family:Arial;font-size:8pt;}")
        ' When printing, the thead rows repeat at the top of every page.
        sbHTML.Append("@media print {")
        sbHTML.Append("thead {display: table-header-group;}")
        sbHTML.Append("}")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("table.bodyStyle td.total {")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("font-family:Arial;font-size:8pt;")
        sbHTML.Append("cellpadding:0;")
        sbHTML.Append("border-style:groove;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-bottom-width:0px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-top-width:1px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-right-width:0px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-left-width:0px;}")
        sbHTML.Append("table.bodyStyle td.grand {")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("font-family:Arial;font-size:8pt;")
        sbHTML.Append("cellpadding:0;")
        sbHTML.Append("border-style:groove;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-bottom-width:0px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-top-width:1px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-right-width:0px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-left-width:0px;}")
        sbHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
        sbHTML.Append("p.BorderAround {")
        sbHTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
        sbHTML.Append("border-style:groove;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-bottom-width:2px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-top-width:1px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-right-width:2px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-left-width:1px;}")
        sbHTML.Append("p.underline {")
        sbHTML.Append("cellpadding:0;")
        sbHTML.Append("border-style:groove;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-bottom-width:2px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-top-width:0px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-right-width:0px;")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("border-left-width:0px;}")
        sbHTML.Append(ControlChars.CrLf)
        ' Gives each cost-center section after the first its own printed page, through the
        ' paragraph RunReport inserts between sections.
        sbHTML.Append("p.break { page-break-before: always; }")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("</style>")
        sbHTML.Append(ControlChars.CrLf)

        mHTML = sbHTML.ToString

      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
    End If

    Return True
  End Function

#End Region

#Region "HTML"

  ''' <summary>
  ''' Appends one cost center's table to mHTML. Both branches write the same frame and header rows.
  ''' They differ in how AddPrimaryObjSection marks up cells and in the net-income rows, which the
  ''' helpers write only when mURD is Nothing.
  ''' </summary>
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
    Dim sw = Stopwatch.StartNew
    Try
      Dim bGetVariance As Boolean = True
      Dim bGetInThisYear As Boolean = True
      Dim bGetInLastYear As Boolean = True

      Dim sbHTML As New StringBuilder

      If mURD Is Nothing = False Then
        sbHTML.Append("<table width = ""100%"" border = ""0"">")
        sbHTML.Append(ControlChars.CrLf)
        sbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

        Dim totColumnCount As Integer
        Dim col1Width As String
        Dim standardColWid As String

        ' Ten columns: the account label, three period columns, a spacer, three YTD columns,
        ' annual budget and remaining.
        totColumnCount = 10

        col1Width = """25%"""
        standardColWid = """8%"""

        ' The header rows sit in thead, so the print rule in the built-in style block repeats them
        ' on each page.
        sbHTML.Append("<thead>")

        'header
        sbHTML.Append("<tr><td class=""header"" colspan=""")
        sbHTML.Append(totColumnCount.ToString)
        sbHTML.Append(""">")
        sbHTML.Append(ClientName)
        sbHTML.Append("</th></tr>")
        sbHTML.Append("<tr><td class=""header""  colspan=""")
        sbHTML.Append(totColumnCount.ToString)
        sbHTML.Append(""">")
        sbHTML.Append(ReportTitle)
        sbHTML.Append("</th></tr>")
        sbHTML.Append("<tr><td class=""header""  colspan=""")
        sbHTML.Append(totColumnCount.ToString)
        sbHTML.Append(""">")
        sbHTML.Append(mPostingStart.ToShortDateString)
        sbHTML.Append(" - ")
        sbHTML.Append(mPostingEnd.ToShortDateString)
        sbHTML.Append("</td></tr>")
        'grouping header
        sbHTML.Append("<tr><td></td>")
        ' The group captions span columns 2 to 4 and 6 to 8. The first cell and the spacer column
        ' stay blank.
        sbHTML.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">")
        sbHTML.Append(mPostingStart.ToShortDateString)
        sbHTML.Append(" - ")
        sbHTML.Append(mPostingEnd.ToShortDateString)
        sbHTML.Append("</p></td>")
        sbHTML.Append("<td></td>")
        sbHTML.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">Year To Date</p></td>")
        sbHTML.Append("</tr>")
        'basic column information
        sbHTML.Append("<tr>")
        sbHTML.Append("<td>&nbsp;</td>")
        sbHTML.Append("<th align=""right"">")
        ' Year labels use the posting start's year and the year before it, for both the period and
        ' the YTD groups. The second column of each group shows the amounts loaded from the
        ' prior-year tables.
        sbHTML.Append(mPostingStart.Year.ToString)
        sbHTML.Append(" Actual</th>")
        sbHTML.Append("<th align=""right"">")
        sbHTML.Append(mPostingStart.AddYears(-1).Year.ToString)
        sbHTML.Append(" Actual</th>")
        sbHTML.Append("<th align=""right"">Variance</th>")
        sbHTML.Append("<td>&nbsp;</td>")
        sbHTML.Append("<th align=""right"">YTD ")
        sbHTML.Append(mPostingStart.Year.ToString)
        sbHTML.Append("</th>")
        sbHTML.Append("<th align=""right"">YTD ")
        sbHTML.Append(mPostingStart.AddYears(-1).Year.ToString)
        sbHTML.Append("</th>")
        sbHTML.Append("<th align=""right"">Variance</th>")
        sbHTML.Append("<th align=""right"">Annual Budget</th>")
        sbHTML.Append("<th align=""right"">Remaining</th>")
        sbHTML.Append("</tr>")
        sbHTML.Append("</thead>")

        'income
        If AddPrimaryObjSection(mIncome, sbHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bGetInLastYear, bGetVariance, bGetInThisYear, erMsg) = False Then Return False

        'expense
        If AddPrimaryObjSection(mExpense, sbHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bGetInLastYear, bGetVariance, bGetInThisYear, erMsg) = False Then Return False

        'only display reserves if we have reserve accounts.  then we put a spacer.
        If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
          ' A spacer row separates the reserve sections, which are drawn only when either reserve
          ' group has items.
          sbHTML.Append("<tr><td>&nbsp;</td></tr>")

          'reserve income
          If AddPrimaryObjSection(mReserveIncome, sbHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bGetInLastYear, bGetVariance, bGetInThisYear, erMsg) = False Then Return False

          'reserve expense
          If AddPrimaryObjSection(mReserveExpense, sbHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bGetInLastYear, bGetVariance, bGetInThisYear, erMsg) = False Then Return False
        End If

        ' The combined line appears only when a reserve group's Total is nonzero. It must come
        ' after the reserve sections, because it reads the grand totals that AddPrimaryObjSection
        ' sets on all four groups.
        If Math.Abs(mReserveExpense.Total) > 0 Or Math.Abs(mReserveIncome.Total) > 0 Then
          'total net income
          AddTotalNetIncomeLine(sbHTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
        End If

        'net income
        AddNetIncomeLine(sbHTML, mIncome, mExpense, "Total " + mCurCCName + " Net Income", Nothing)

        ' The reserve net row is written only when there are reserve items. Like the operating net
        ' row above, it must follow the sections whose grand totals it subtracts.
        If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
          'reserve net income
          AddNetIncomeLine(sbHTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
        End If

        sbHTML.Append("<tr><td>&nbsp;</td></tr>")

        sbHTML.Append("</td></tr></table>")

        sbHTML.Append("</td></tr></table>")
        sbHTML.Append(ControlChars.CrLf)
        ' Appended rather than assigned, so the sections of earlier cost centers stay in mHTML.
        mHTML += sbHTML.ToString
      Else
        ' Unlike the user-definition branch, errors here return False with the message and never
        ' reach the outer logging handler.
        Try
          sbHTML.Append("<table width = ""100%"" border = ""0"">")
          sbHTML.Append(ControlChars.CrLf)
          sbHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

          Dim totColumnCount As Integer
          Dim col1Width As String
          Dim standardColWid As String

          totColumnCount = 10

          col1Width = """25%"""
          standardColWid = """8%"""

          sbHTML.Append("<thead>")

          'header
          sbHTML.Append("<tr><td class=""header"" colspan=""")
          sbHTML.Append(totColumnCount.ToString)
          sbHTML.Append(""">")
          sbHTML.Append(ClientName)
          sbHTML.Append("</th></tr>")
          sbHTML.Append("<tr><td class=""header""  colspan=""")
          sbHTML.Append(totColumnCount.ToString)
          sbHTML.Append(""">")
          sbHTML.Append(ReportTitle)
          sbHTML.Append("</th></tr>")
          sbHTML.Append("<tr><td class=""header""  colspan=""")
          sbHTML.Append(totColumnCount.ToString)
          sbHTML.Append(""">")
          sbHTML.Append(mPostingStart.ToShortDateString)
          sbHTML.Append(" - ")
          sbHTML.Append(mPostingEnd.ToShortDateString)
          sbHTML.Append("</td></tr>")
          'grouping header
          sbHTML.Append("<tr><td></td>")
          sbHTML.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">")
          sbHTML.Append(mPostingStart.ToShortDateString)
          sbHTML.Append(" - ")
          sbHTML.Append(mPostingEnd.ToShortDateString)
          sbHTML.Append("</p></td>")
          sbHTML.Append("<td></td>")
          sbHTML.Append("<td align=""center"" colspan=""3"" ><p class=""BorderAround"">Year To Date</p></td>")
          sbHTML.Append("</tr>")
          'basic column information
          sbHTML.Append("<tr>")
          sbHTML.Append("<td>&nbsp;</td>")
          sbHTML.Append("<th align=""right"">")
          sbHTML.Append(mPostingStart.Year.ToString)
          sbHTML.Append(" Actual</th>")
          sbHTML.Append("<th align=""right"">")
          sbHTML.Append(mPostingStart.AddYears(-1).Year.ToString)
          sbHTML.Append(" Actual</th>")
          sbHTML.Append("<th align=""right"">Variance</th>")
          sbHTML.Append("<td>&nbsp;</td>")
          sbHTML.Append("<th align=""right"">YTD ")
          sbHTML.Append(mPostingStart.Year.ToString)
          sbHTML.Append("</th>")
          sbHTML.Append("<th align=""right"">YTD ")
          sbHTML.Append(mPostingStart.AddYears(-1).Year.ToString)
          sbHTML.Append("</th>")
          sbHTML.Append("<th align=""right"">Variance</th>")
          sbHTML.Append("<th align=""right"">Annual Budget</th>")
          sbHTML.Append("<th align=""right"">Remaining</th>")
          sbHTML.Append("</tr>")
          sbHTML.Append("</thead>")

          'income
          If AddPrimaryObjSection(mIncome, sbHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bGetInLastYear, bGetVariance, bGetInThisYear, erMsg) = False Then Return False

          'expense
          If AddPrimaryObjSection(mExpense, sbHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bGetInLastYear, bGetVariance, bGetInThisYear, erMsg) = False Then Return False

          'only display reserves if we have reserve accounts.  then we put a spacer.
          If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
            sbHTML.Append("<tr><td>&nbsp;</td></tr>")

            'reserve income
            If AddPrimaryObjSection(mReserveIncome, sbHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bGetInLastYear, bGetVariance, bGetInThisYear, erMsg) = False Then Return False

            'reserve expense
            If AddPrimaryObjSection(mReserveExpense, sbHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bGetInLastYear, bGetVariance, bGetInThisYear, erMsg) = False Then Return False
          End If

          If Math.Abs(mReserveExpense.Total) > 0 Or Math.Abs(mReserveIncome.Total) > 0 Then
            'total net income
            AddTotalNetIncomeLine(sbHTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
          End If

          'net income
          AddNetIncomeLine(sbHTML, mIncome, mExpense, "Total " + mCurCCName + " Net Income", Nothing)

          If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
            'reserve net income
            AddNetIncomeLine(sbHTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
          End If

          sbHTML.Append("<tr><td>&nbsp;</td></tr>")

          sbHTML.Append("</td></tr></table>")

          sbHTML.Append("</td></tr></table>")
          sbHTML.Append(ControlChars.CrLf)
          mHTML += sbHTML.ToString
        Catch ex As Exception
          erMsg = ex.Message
          Return False
        End Try
      End If

      Return True
    Catch ex As Exception
      LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
      Throw
    Finally
      sw.Stop()
      LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function

  'this outputs html for the primary object
  Private Function AddPrimaryObjSection(ByRef PrimObj As PrimaryType, ByRef HTML As StringBuilder, ByVal col1Width As String, ByVal standardColWid As String, ByVal totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, ByVal bContainsAccount As Boolean, ByVal bContainsPeriod As Boolean, ByVal bContainsYTD As Boolean, ByRef erMsg As String) As Boolean
    ' Writes one group's rows and sets its grand totals, which the net-income lines read
    ' afterwards, so a group must pass through here before any net line uses it. Any exception in
    ' either branch returns False with its message.
    If mURD Is Nothing = False Then
      Try
        Dim bIsIncome As Boolean = False

        ' Any group whose name contains income in any case, including Reserve Income, uses income
        ' signs. Its amounts are negated for display, so a stored -500 shows as 500.
        If PrimObj.Name.Trim.ToLower.Contains("income") Then
          bIsIncome = True
        End If

        'show primary object name
        HTML.Append("<tr>")
        ' Cells carry class names built from ColumnTypes member names: labels and headers use
        ' IncomeAccounts, amounts use IncomePeriods and the group total row uses IncomeYTD. The
        ' same names are used for expense groups too.
        HTML.Append("<th class=""")
        HTML.Append(UserReportDefinition.ColumnTypes.IncomeAccounts.ToString)
        HTML.Append(""" align=""left"" width=")
        HTML.Append(col1Width)
        HTML.Append(">")
        HTML.Append(PrimObj.Name)
        HTML.Append("</th>")
        HTML.Append("</tr>")

        ' Group-level totals are kept in display sign, because each category total is
        ' sign-adjusted before it is added.
        Dim actualMonTotal As Decimal = 0, budgetMonTotal As Decimal = 0, varianceMonTotal As Decimal = 0
        Dim actualYTDTotal As Decimal = 0, budgetYTDTotal As Decimal = 0, varianceYTDTotal As Decimal = 0
        Dim ActualAnnBudgetTotal As Decimal = 0
        Dim varianceAnnBudTotal As Decimal = 0

        'show each category and details
        For Each objCat As Category In PrimObj.Categories
          ' Category totals accumulate the raw stored values and are sign-adjusted only when
          ' printed and rolled up.
          Dim actualMonCatTotal As Decimal = 0
          Dim budgetMonCatTotal As Decimal = 0
          Dim varianceMonCatTotal As Decimal = 0
          Dim actualYTDCatTotal As Decimal = 0
          Dim budgetYTDCatTotal As Decimal = 0
          Dim varianceYTDCatTotal As Decimal = 0
          Dim varianceAnnBudCatTotal As Decimal = 0
          Dim ActualAnnBudgetCatTotal As Decimal = 0

          'show category
          HTML.Append("<tr><td class=""")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomeAccounts.ToString)
          HTML.Append(""" width=""")
          HTML.Append(col1Width)
          HTML.Append(""">")
          HTML.Append(objCat.CategoryName)
          HTML.Append("</td></tr>")


          'order by account #
          For Each reportAccount As ReportAccount In objCat.ChildAccounts

            'show each account
            HTML.Append("<tr>")

            'monthly columns total
            HTML.Append("<td class=""")
            HTML.Append(UserReportDefinition.ColumnTypes.IncomeAccounts.ToString)
            HTML.Append(""">")
            HTML.Append(reportAccount.ToString())
            HTML.Append("</td>")

            Dim varianceDec As Decimal = 0

            If bIsIncome Then
              varianceDec = reportAccount.Total * -1 - reportAccount.Budgeted
            Else
              varianceDec = (reportAccount.Total * -1 - reportAccount.Budgeted * -1) * -1
            End If

            actualMonCatTotal = actualMonCatTotal + reportAccount.Total
            budgetMonCatTotal = budgetMonCatTotal + reportAccount.Budgeted
            varianceMonCatTotal = varianceMonCatTotal + varianceDec

            'actual
            HTML.Append("<td class=""Amount")
            HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
            HTML.Append(""" align=""right"">")
            ' Current-period actual, negated for income groups.
            HTML.Append(FormatCurrency(reportAccount.Total * IIf(bIsIncome, -1, 1), 2))
            HTML.Append("</td>")

            'budget
            HTML.Append("<td class=""Amount")
            HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
            HTML.Append(""" align=""right"">")
            ' Budgeted holds the prior-year period balance, shown under last year's Actual
            ' heading.
            HTML.Append(FormatCurrency(reportAccount.Budgeted * IIf(bIsIncome, -1, 1), 2))
            HTML.Append("</td>")

            'variance
            HTML.Append("<td class=""Amount")
            HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
            HTML.Append(""" align=""right"">")
            ' Variance is current minus prior in display sign, then negated for non-income groups,
            ' so a rise in income reads positive and a rise in cost reads negative. Example:
            ' income stored as -500 and -400 gives 500 - 400 = 100. Expense of 300 and 250 gives
            ' (300 - 250) × -1 = -50.
            HTML.Append(FormatCurrency(((reportAccount.Total * IIf(bIsIncome, -1, 1)) - (reportAccount.Budgeted * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, 1, -1), 2))
            HTML.Append("</td>")

            HTML.Append("<td>&nbsp;</td>")

            varianceDec = (IIf(bIsIncome, reportAccount.Total * -1, reportAccount.YTDTotal) - (reportAccount.YTDBudgeted * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, -1, 1)

            If bIsIncome Then
              varianceDec = reportAccount.YTDTotal * -1 - reportAccount.YTDBudgeted
            Else
              varianceDec = (reportAccount.YTDTotal * -1 - reportAccount.YTDBudgeted * -1) * -1
            End If

            ' YTD category sums use the raw YTDTotal and YTDBudgeted, where YTDBudgeted carries
            ' the prior-year YTD balance.
            actualYTDCatTotal = actualYTDCatTotal + reportAccount.YTDTotal
            budgetYTDCatTotal = budgetYTDCatTotal + reportAccount.YTDBudgeted
            varianceYTDCatTotal = varianceYTDCatTotal + varianceDec

            'actual
            HTML.Append("<td class=""Amount")
            HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
            HTML.Append(""" align=""right"">")
            HTML.Append(FormatCurrency(reportAccount.YTDTotal * IIf(bIsIncome, -1, 1), 2))
            HTML.Append("</td>")

            'budget
            HTML.Append("<td class=""Amount")
            HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
            HTML.Append(""" align=""right"">")
            ' Prior-year YTD balance, under the YTD heading for the year before.
            HTML.Append(FormatCurrency(reportAccount.YTDBudgeted * IIf(bIsIncome, -1, 1), 2))
            HTML.Append("</td>")

            'variance
            HTML.Append("<td class=""Amount")
            HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
            HTML.Append(""" align=""right"">")
            ' YTD variance follows the same sign rule as the period variance.
            HTML.Append(FormatCurrency(((reportAccount.YTDTotal * IIf(bIsIncome, -1, 1)) - (reportAccount.YTDBudgeted * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, 1, -1), 2))
            HTML.Append("</td>")

            'annual budget
            HTML.Append("<td class=""Amount")
            HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
            HTML.Append(""" align=""right"">")
            ' The annual budget is printed as stored, with no sign change for income.
            HTML.Append(FormatCurrency(reportAccount.AnnualBudget, 2))
            HTML.Append("</td>")

            'annual budget variance
            Dim annBudVariance As Decimal = (reportAccount.AnnualBudget - (IIf(bIsIncome, reportAccount.YTDTotal * -1, reportAccount.YTDTotal)))

            ' Remaining is the annual budget minus the YTD actual in display sign. Example: income
            ' with budget 1000 and YTD -600 leaves 1000 - 600 = 400. Expense with budget 1000 and
            ' YTD 700 leaves 300.
            varianceAnnBudCatTotal += annBudVariance

            'actual
            HTML.Append("<td class=""Amount")
            HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
            HTML.Append(""" align=""right"">")
            HTML.Append(FormatCurrency(annBudVariance, 2))
            HTML.Append("</td>")

            ActualAnnBudgetCatTotal += reportAccount.AnnualBudget

            HTML.Append("</tr>")

          Next

          ' The category total row applies the per-account formulas to the summed raw values.
          ' Since each formula is linear, its variance equals the sum of the account variances
          ' shown above.
          HTML.Append("<tr><td class=""amounttotal")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomeAccounts.ToString)
          HTML.Append(""">Total ")
          HTML.Append(objCat.CategoryName)
          HTML.Append("</td>")
          HTML.Append(ControlChars.CrLf)

          HTML.Append("<td class=""amounttotal")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
          HTML.Append(""" align=""right"">")
          HTML.Append(FormatCurrency(actualMonCatTotal * IIf(bIsIncome, -1, 1), 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""amounttotal")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
          HTML.Append(""" align=""right"">")
          HTML.Append(FormatCurrency(budgetMonCatTotal * IIf(bIsIncome, -1, 1), 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""amounttotal")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
          HTML.Append(""" align=""right"">")
          HTML.Append(FormatCurrency(((actualMonCatTotal * IIf(bIsIncome, -1, 1)) - (budgetMonCatTotal * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, 1, -1), 2))
          HTML.Append("</td>")

          HTML.Append("<td>&nbsp;</td>")
          HTML.Append("<td class=""amounttotal")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
          HTML.Append(""" align=""right"">")
          HTML.Append(FormatCurrency(actualYTDCatTotal * IIf(bIsIncome, -1, 1), 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""amounttotal")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
          HTML.Append(""" align=""right"">")
          HTML.Append(FormatCurrency(budgetYTDCatTotal * IIf(bIsIncome, -1, 1), 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""amounttotal")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
          HTML.Append(""" align=""right"">")
          HTML.Append(FormatCurrency(((actualYTDCatTotal * IIf(bIsIncome, -1, 1)) - (budgetYTDCatTotal * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, 1, -1), 2))
          HTML.Append("</td>")

          HTML.Append("<td class=""amounttotal")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
          HTML.Append(""" align=""right"">")
          HTML.Append(FormatCurrency(ActualAnnBudgetCatTotal, 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""amounttotal")
          HTML.Append(UserReportDefinition.ColumnTypes.IncomePeriods.ToString)
          HTML.Append(""" align=""right"">")
          HTML.Append(FormatCurrency(varianceAnnBudCatTotal, 2))
          HTML.Append("</td>")

          HTML.Append("</tr>")
          HTML.Append("<tr><td>&nbsp;</td></tr>")

          'if a primary level total, base the total off the site category.
          actualMonTotal = actualMonTotal + (actualMonCatTotal * IIf(bIsIncome, -1, 1))
          ' Group sums add the sign-adjusted category totals, so for income groups they are
          ' positive display values.
          budgetMonTotal = budgetMonTotal + (budgetMonCatTotal * IIf(bIsIncome, -1, 1))
          varianceMonTotal += (actualMonTotal - budgetMonTotal) * IIf(bIsIncome, -1, 1)

          actualYTDTotal = actualYTDTotal + (actualYTDCatTotal * IIf(bIsIncome, -1, 1))
          budgetYTDTotal = budgetYTDTotal + (budgetYTDCatTotal * IIf(bIsIncome, -1, 1))
          varianceYTDTotal += (actualYTDTotal - budgetYTDTotal) * IIf(bIsIncome, -1, 1)

          ' Annual budget and remaining roll up unchanged, because they were never sign-adjusted.
          ActualAnnBudgetTotal = ActualAnnBudgetTotal + ActualAnnBudgetCatTotal
          varianceAnnBudTotal = varianceAnnBudTotal + varianceAnnBudCatTotal
        Next

        ' These grand totals are the values that AddNetIncomeLine and AddTotalNetIncomeLine
        ' subtract.
        PrimObj.GrandActualTotal = actualMonTotal
        PrimObj.GrandBudgetTotal = budgetMonTotal

        ' The group variance is recomputed from the final display-sign totals. GrandVarianceTotal
        ' stores actual minus prior, and only the printed cell gets the non-income negation.
        varianceMonTotal = actualMonTotal - budgetMonTotal
        PrimObj.GrandVarianceTotal = varianceMonTotal
        PrimObj.GrandYTDActualTotal = actualYTDTotal
        PrimObj.GrandYTDBudgetTotal = budgetYTDTotal

        varianceYTDTotal = actualYTDTotal - budgetYTDTotal
        PrimObj.GrandYTDVarianceTotal = varianceYTDTotal
        PrimObj.GrandAnnualBudgetTotal = ActualAnnBudgetTotal

        'add total Primary line
        HTML.Append("<tr>")


        HTML.Append("<td><b>Total ")
        HTML.Append(PrimObj.Name)
        HTML.Append("</b></td>")
        HTML.Append("<td class=""amounttotal")
        HTML.Append(UserReportDefinition.ColumnTypes.IncomeYTD.ToString)
        HTML.Append("""  align=""right"">")
        HTML.Append(FormatCurrency(actualMonTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""amounttotal")
        HTML.Append(UserReportDefinition.ColumnTypes.IncomeYTD.ToString)
        HTML.Append("""  align=""right"">")
        HTML.Append(FormatCurrency(budgetMonTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""amounttotal")
        HTML.Append(UserReportDefinition.ColumnTypes.IncomeYTD.ToString)
        HTML.Append("""  align=""right"">")
        HTML.Append(FormatCurrency(varianceMonTotal * IIf(bIsIncome, 1, -1), 2))
        HTML.Append("</td>")

        HTML.Append("<td>&nbsp;</td>")
        HTML.Append("<td class=""amounttotal")
        HTML.Append(UserReportDefinition.ColumnTypes.IncomeYTD.ToString)
        HTML.Append("""  align=""right"">")
        HTML.Append(FormatCurrency(actualYTDTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""amounttotal")
        HTML.Append(UserReportDefinition.ColumnTypes.IncomeYTD.ToString)
        HTML.Append("""  align=""right"">")
        HTML.Append(FormatCurrency(budgetYTDTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""amounttotal")
        HTML.Append(UserReportDefinition.ColumnTypes.IncomeYTD.ToString)
        HTML.Append("""  align=""right"">")
        HTML.Append(FormatCurrency(varianceYTDTotal * IIf(bIsIncome, 1, -1), 2))
        HTML.Append("</td>")

        HTML.Append("<td class=""amounttotal")
        HTML.Append(UserReportDefinition.ColumnTypes.IncomeYTD.ToString)
        HTML.Append("""  align=""right"">")
        HTML.Append(FormatCurrency(ActualAnnBudgetTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""amounttotal")
        HTML.Append(UserReportDefinition.ColumnTypes.IncomeYTD.ToString)
        HTML.Append("""  align=""right"">")
        HTML.Append(FormatCurrency(varianceAnnBudTotal, 2))
        HTML.Append("</td>")

        HTML.Append("</tr>")
        ' A blank row spanning all ten columns closes the group.
        HTML.Append("<tr><td colspan=""")
        HTML.Append(totColumnCount.ToString)
        HTML.Append(""">&nbsp;</td></tr>")
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
    Else
      ' Plain-markup branch: the same figures and sign rules, with bold and underlined captions
      ' and total or grandtotal classes instead of ColumnTypes class names.
      Try
        Dim bIsIncome As Boolean = False

        If PrimObj.Name.Trim.ToLower.Contains("income") Then
          bIsIncome = True
        End If

        'show primary object name
        HTML.Append("<tr>")
        ' The group caption spans all ten columns.
        HTML.Append("<td align=""left"" colspan=""")
        HTML.Append(totColumnCount.ToString)
        HTML.Append("""><b>")
        HTML.Append(PrimObj.Name)
        HTML.Append("</b></td>")
        HTML.Append("</tr>")

        Dim actualMonTotal As Decimal = 0, budgetMonTotal As Decimal = 0, varianceMonTotal As Decimal = 0
        Dim actualYTDTotal As Decimal = 0, budgetYTDTotal As Decimal = 0, varianceYTDTotal As Decimal = 0
        Dim ActualAnnBudgetTotal As Decimal = 0
        Dim varianceAnnBudTotal As Decimal = 0

        'show each category and details
        For Each objCat As Category In PrimObj.Categories
          Dim actualMonCatTotal As Decimal = 0
          Dim budgetMonCatTotal As Decimal = 0
          Dim varianceMonCatTotal As Decimal = 0
          Dim actualYTDCatTotal As Decimal = 0
          Dim budgetYTDCatTotal As Decimal = 0
          Dim varianceYTDCatTotal As Decimal = 0
          Dim varianceAnnBudCatTotal As Decimal = 0
          Dim ActualAnnBudgetCatTotal As Decimal = 0

          'show category
          HTML.Append("<tr><td colspan=""")
          HTML.Append(totColumnCount.ToString)
          HTML.Append("""><u>")
          HTML.Append(objCat.CategoryName)
          HTML.Append("</u></td></tr>")


          'order by account #
          For Each reportAccount As ReportAccount In objCat.ChildAccounts

            'show each account
            HTML.Append("<tr>")

            'monthly columns total
            HTML.Append("<td>")

            HTML.Append(reportAccount.ToString())

            HTML.Append("</td>")

            Dim varianceDec As Decimal = 0

            If bIsIncome Then
              varianceDec = reportAccount.Total * -1 - reportAccount.Budgeted
            Else
              varianceDec = (reportAccount.Total * -1 - reportAccount.Budgeted * -1) * -1
            End If

            actualMonCatTotal = actualMonCatTotal + reportAccount.Total
            budgetMonCatTotal = budgetMonCatTotal + reportAccount.Budgeted
            varianceMonCatTotal = varianceMonCatTotal + varianceDec

            'actual
            HTML.Append("<td align=""right"">")
            HTML.Append(FormatCurrency(reportAccount.Total * IIf(bIsIncome, -1, 1), 2))
            HTML.Append("</td>")

            'budget
            HTML.Append("<td align=""right"">")
            HTML.Append(FormatCurrency(reportAccount.Budgeted * IIf(bIsIncome, -1, 1), 2))
            HTML.Append("</td>")

            'variance
            HTML.Append("<td align=""right"">")
            ' Same variance rule as the class-tagged branch: current minus prior in display sign,
            ' negated for non-income groups.
            HTML.Append(FormatCurrency(((reportAccount.Total * IIf(bIsIncome, -1, 1)) - (reportAccount.Budgeted * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, 1, -1), 2))
            HTML.Append("</td>")

            HTML.Append("<td>&nbsp;</td>")

            varianceDec = (IIf(bIsIncome, reportAccount.Total * -1, reportAccount.YTDTotal) - (reportAccount.YTDBudgeted * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, -1, 1)

            If bIsIncome Then
              varianceDec = reportAccount.YTDTotal * -1 - reportAccount.YTDBudgeted
            Else
              varianceDec = (reportAccount.YTDTotal * -1 - reportAccount.YTDBudgeted * -1) * -1
            End If

            actualYTDCatTotal = actualYTDCatTotal + reportAccount.YTDTotal
            budgetYTDCatTotal = budgetYTDCatTotal + reportAccount.YTDBudgeted
            varianceYTDCatTotal = varianceYTDCatTotal + varianceDec

            'actual
            HTML.Append("<td align=""right"">")
            HTML.Append(FormatCurrency(reportAccount.YTDTotal * IIf(bIsIncome, -1, 1), 2))
            HTML.Append("</td>")

            'budget
            HTML.Append("<td align=""right"">")
            HTML.Append(FormatCurrency(reportAccount.YTDBudgeted * IIf(bIsIncome, -1, 1), 2))
            HTML.Append("</td>")

            'variance
            HTML.Append("<td align=""right"">")
            HTML.Append(FormatCurrency(((reportAccount.YTDTotal * IIf(bIsIncome, -1, 1)) - (reportAccount.YTDBudgeted * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, 1, -1), 2))
            HTML.Append("</td>")

            'annual budget
            HTML.Append("<td align=""right"">")
            HTML.Append(FormatCurrency(reportAccount.AnnualBudget, 2))
            HTML.Append("</td>")

            'annual budget variance
            Dim annBudVariance As Decimal = (reportAccount.AnnualBudget - (IIf(bIsIncome, reportAccount.YTDTotal * -1, reportAccount.YTDTotal)))

            varianceAnnBudCatTotal += annBudVariance

            'actual
            HTML.Append("<td align=""right"">")
            HTML.Append(FormatCurrency(annBudVariance, 2))
            HTML.Append("</td>")

            ActualAnnBudgetCatTotal += reportAccount.AnnualBudget

            HTML.Append("</tr>")

          Next

          ' The total class picks up the top-border rule from the built-in style block.
          HTML.Append("<tr><td class=""total""><u>Total ")
          HTML.Append(objCat.CategoryName)
          HTML.Append("</u></td>")
          HTML.Append(ControlChars.CrLf)

          HTML.Append("<td class=""total"" align=""right"">")
          HTML.Append(FormatCurrency(actualMonCatTotal * IIf(bIsIncome, -1, 1), 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""total"" align=""right"">")
          HTML.Append(FormatCurrency(budgetMonCatTotal * IIf(bIsIncome, -1, 1), 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""total"" align=""right"">")
          HTML.Append(FormatCurrency(((actualMonCatTotal * IIf(bIsIncome, -1, 1)) - (budgetMonCatTotal * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, 1, -1), 2))
          HTML.Append("</td>")

          HTML.Append("<td>&nbsp;</td>")
          HTML.Append("<td class=""total"" align=""right"">")
          HTML.Append(FormatCurrency(actualYTDCatTotal * IIf(bIsIncome, -1, 1), 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""total"" align=""right"">")
          HTML.Append(FormatCurrency(budgetYTDCatTotal * IIf(bIsIncome, -1, 1), 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""total"" align=""right"">")
          HTML.Append(FormatCurrency(((actualYTDCatTotal * IIf(bIsIncome, -1, 1)) - (budgetYTDCatTotal * IIf(bIsIncome, -1, 1))) * IIf(bIsIncome, 1, -1), 2))
          HTML.Append("</td>")

          HTML.Append("<td class=""total"" align=""right"">")
          HTML.Append(FormatCurrency(ActualAnnBudgetCatTotal, 2))
          HTML.Append("</td>")
          HTML.Append("<td class=""total"" align=""right"">")
          HTML.Append(FormatCurrency(varianceAnnBudCatTotal, 2))
          HTML.Append("</td>")

          HTML.Append("</tr>")
          HTML.Append("<tr><td>&nbsp;</td></tr>")

          'if a primary level total, base the total off the site category.
          actualMonTotal = actualMonTotal + (actualMonCatTotal * IIf(bIsIncome, -1, 1))
          budgetMonTotal = budgetMonTotal + (budgetMonCatTotal * IIf(bIsIncome, -1, 1))
          varianceMonTotal += (actualMonTotal - budgetMonTotal) * IIf(bIsIncome, -1, 1)

          actualYTDTotal = actualYTDTotal + (actualYTDCatTotal * IIf(bIsIncome, -1, 1))
          budgetYTDTotal = budgetYTDTotal + (budgetYTDCatTotal * IIf(bIsIncome, -1, 1))
          varianceYTDTotal += (actualYTDTotal - budgetYTDTotal) * IIf(bIsIncome, -1, 1)

          ActualAnnBudgetTotal = ActualAnnBudgetTotal + ActualAnnBudgetCatTotal
          varianceAnnBudTotal = varianceAnnBudTotal + varianceAnnBudCatTotal
        Next

        PrimObj.GrandActualTotal = actualMonTotal
        PrimObj.GrandBudgetTotal = budgetMonTotal

        varianceMonTotal = actualMonTotal - budgetMonTotal
        PrimObj.GrandVarianceTotal = varianceMonTotal
        PrimObj.GrandYTDActualTotal = actualYTDTotal
        PrimObj.GrandYTDBudgetTotal = budgetYTDTotal

        varianceYTDTotal = actualYTDTotal - budgetYTDTotal
        PrimObj.GrandYTDVarianceTotal = varianceYTDTotal
        PrimObj.GrandAnnualBudgetTotal = ActualAnnBudgetTotal

        'add total Primary line
        HTML.Append("<tr>")
        HTML.Append("<td><b>Total ")
        HTML.Append(PrimObj.Name)
        HTML.Append("</b></td>")
        ' The group total row prints the display-sign grand totals directly, with no further sign
        ' change except on the variance cells.
        HTML.Append("<td class=""grandtotal"" align=""right"">")
        HTML.Append(FormatCurrency(actualMonTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""grandtotal"" align=""right"">")
        HTML.Append(FormatCurrency(budgetMonTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""grandtotal"" align=""right"">")
        HTML.Append(FormatCurrency(varianceMonTotal * IIf(bIsIncome, 1, -1), 2))
        HTML.Append("</td>")

        HTML.Append("<td>&nbsp;</td>")
        HTML.Append("<td class=""grandtotal"" align=""right"">")
        HTML.Append(FormatCurrency(actualYTDTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""grandtotal"" align=""right"">")
        HTML.Append(FormatCurrency(budgetYTDTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""grandtotal"" align=""right"">")
        HTML.Append(FormatCurrency(varianceYTDTotal * IIf(bIsIncome, 1, -1), 2))
        HTML.Append("</td>")

        HTML.Append("<td class=""grandtotal"" align=""right"">")
        HTML.Append(FormatCurrency(ActualAnnBudgetTotal, 2))
        HTML.Append("</td>")
        HTML.Append("<td class=""grandtotal"" align=""right"">")
        HTML.Append(FormatCurrency(varianceAnnBudTotal, 2))
        HTML.Append("</td>")

        HTML.Append("</tr>")
        HTML.Append("<tr><td colspan=""")
        HTML.Append(totColumnCount.ToString)
        HTML.Append(""">&nbsp;</td></tr>")
      Catch ex As Exception
        erMsg = ex.Message
        Return False
      End Try
    End If
    Return True
  End Function

  ''' <summary>
  ''' Writes one net row from two groups' grand totals, first group minus second, in display sign,
  ''' so both groups must already have passed through AddPrimaryObjSection. It writes nine cells,
  ''' ending at the annual budget column, and nothing at all when a user definition is set. Example:
  ''' actuals of 5000 and 3200 give 1800; with priors of 4500 and 3000 the variance cell is 1800 -
  ''' 1500 = 300.
  ''' </summary>
  Private Sub AddNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As PrimaryType, ByVal PrimObjExpense As PrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)
    If mURD Is Nothing Then
      HTML.Append("<tr>")
      HTML.Append("<td>")
      HTML.Append(NetLabel)
      HTML.Append("</td>")
      HTML.Append("<td align=""right"">")
      HTML.Append(FormatCurrency(PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal, 2))
      HTML.Append("</td>")
      HTML.Append("<td align=""right"">")
      HTML.Append(FormatCurrency(PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal, 2))
      HTML.Append("</td>")
      HTML.Append("<td align=""right"">")
      HTML.Append(FormatCurrency((PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) - (PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal), 2))
      HTML.Append("</td>")

      HTML.Append("<td></td>")
      HTML.Append("<td align=""right"">")
      HTML.Append(FormatCurrency(PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal, 2))
      HTML.Append("</td>")
      HTML.Append("<td align=""right"">")
      HTML.Append(FormatCurrency(PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal, 2))
      HTML.Append("</td>")
      HTML.Append("<td align=""right"">")
      HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) - (PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal), 2))
      HTML.Append("</td>")

      HTML.Append("<td align=""right"">")
      HTML.Append(FormatCurrency(PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal, 2))
      HTML.Append("</td>")
      HTML.Append("</tr>")
    End If
  End Sub

  ''' <summary>
  ''' Combined net of the operating and reserve groups, computed as (income - expense) + reserve
  ''' income - reserve expense for each column, captioned with mNetIncomeLabel. The variance columns
  ''' combine GrandVarianceTotal values, which are actual minus prior without the expense negation.
  ''' Example: 5000, 3200, 400 and 100 give 1800 + 400 - 100 = 2100. Nothing is written when a user
  ''' definition is set.
  ''' </summary>
  Private Sub AddTotalNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As PrimaryType, ByVal PrimObjExpense As PrimaryType, ByVal PrimObjResIncome As PrimaryType, ByVal PrimObjResExpense As PrimaryType, ByRef dt As DataTable)
    If mURD Is Nothing Then
      HTML.Append("<tr>")
      HTML.Append("<td>")
      HTML.Append(mNetIncomeLabel)
      HTML.Append("</td>")
      HTML.Append("<td class=""grand"" align=""right"">")
      HTML.Append(FormatCurrency((PrimObjIncome.GrandActualTotal - PrimObjExpense.GrandActualTotal) + PrimObjResIncome.GrandActualTotal - PrimObjResExpense.GrandActualTotal, 2))
      HTML.Append("</td>")
      HTML.Append("<td class=""grand"" align=""right"">")
      HTML.Append(FormatCurrency((PrimObjIncome.GrandBudgetTotal - PrimObjExpense.GrandBudgetTotal) + PrimObjResIncome.GrandBudgetTotal - PrimObjResExpense.GrandBudgetTotal, 2))
      HTML.Append("</td>")
      HTML.Append("<td class=""grand"" align=""right"">")
      HTML.Append(FormatCurrency((PrimObjIncome.GrandVarianceTotal - PrimObjExpense.GrandVarianceTotal) + PrimObjResIncome.GrandVarianceTotal - PrimObjResExpense.GrandVarianceTotal, 2))
      HTML.Append("</td>")

      HTML.Append("<td></td>")
      HTML.Append("<td class=""grand"" align=""right"">")
      HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDActualTotal - PrimObjExpense.GrandYTDActualTotal) + PrimObjResIncome.GrandYTDActualTotal - PrimObjResExpense.GrandYTDActualTotal, 2))
      HTML.Append("</td>")
      HTML.Append("<td class=""grand"" align=""right"">")
      HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDBudgetTotal - PrimObjExpense.GrandYTDBudgetTotal) + PrimObjResIncome.GrandYTDBudgetTotal - PrimObjResExpense.GrandYTDBudgetTotal, 2))
      HTML.Append("</td>")
      HTML.Append("<td class=""grand"" align=""right"">")
      HTML.Append(FormatCurrency((PrimObjIncome.GrandYTDVarianceTotal - PrimObjExpense.GrandYTDVarianceTotal) + PrimObjResIncome.GrandYTDVarianceTotal - PrimObjResExpense.GrandYTDVarianceTotal, 2))
      HTML.Append("</td>")

      HTML.Append("<td class=""grand"" align=""right"">")
      HTML.Append(FormatCurrency((PrimObjIncome.GrandAnnualBudgetTotal - PrimObjExpense.GrandAnnualBudgetTotal) + PrimObjResIncome.GrandAnnualBudgetTotal - PrimObjResExpense.GrandAnnualBudgetTotal, 2))
      HTML.Append("</td>")
      HTML.Append("</tr>")
    End If
  End Sub

#End Region

End Class
