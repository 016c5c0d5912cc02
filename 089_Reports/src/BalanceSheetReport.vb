' Builds an HTML balance sheet for one client as of a posting cutoff date. RunReport loads
' per-account balances through a stored procedure into mDSBalances. ParseOutData then rolls each
' top-level account's descendants into it. It sorts balance-sheet accounts into the Assets and
' Liabilities & Equity trees, and collects income, expense and retained-earnings amounts into four
' accumulators. RunHTMLReport writes mHTML from those trees and accumulators, using either a fixed
' layout or one driven by a UserReportDefinition. The calls must run in that order, because each
' step reads fields the previous one filled.
Imports CommonClasses
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports System.Xml
Imports System.Text
Imports LoggingService

Public Class BalanceSheetReport
  Inherits ReportBase

  ''' <summary>
  ''' Holds the "Balances" table filled by RunReport. ParseOutData, AddChildBalances and
  ''' CreateChildAccount all query it with DataTable.Select on ParentID.
  ''' </summary>
  Private mDSBalances As DataSet
  ''' <summary>
  ''' Rebuilt by every ParseOutData call. Liability and equity amounts stay in their stored sign and
  ''' are negated only when written to the HTML.
  ''' </summary>
  Private mAssets As PrimaryType
  Private mLiabilities As PrimaryType
  Private mdPeriodEnd As Date
  Private mbShowAccountNumber As Boolean = False
  Private mNetIncomeLabel As String = "Net Income"
  Private mRELabel As String = "Retained Earnings"
  ''' <summary>
  ''' These four are set to zero and filled by ParseOutData on each run, kept with the stored
  ''' sign and multiplied by -1 when printed.
  ''' </summary>
  Private mOperatingNetIncome As Decimal = 0
  Private mReserveNetIncome As Decimal = 0
  Private mOperatingRENetIncome As Decimal = 0
  Private mReserveRENetIncome As Decimal = 0
  ''' <summary>
  ''' Nothing selects the fixed default layout in RunHTMLReport, and makes ParseOutData treat the
  ''' retained-earnings GL accounts as split out.
  ''' </summary>
  Private mURD As UserReportDefinition = Nothing
  ''' <summary>
  ''' Matched against each top-level row's AccountID. A reserve ID of 0 makes ParseOutData fold all
  ''' reserve amounts into the operating accumulators.
  ''' </summary>
  Private mOperatingREGLAccountID As Integer = 0
  Private mReserveREGLAccountID As Integer = 0
  ''' <summary>
  ''' Passed as the third argument of the stored procedure. It is derived from the fiscal-year start
  ''' month by SetFYSTartDate.
  ''' </summary>
  Private mFiscalYearStartDate As Date
  ''' <summary>
  ''' Not reassigned anywhere in this class, so AddAccountRow always folds sub-account totals into
  ''' their parent's row.
  ''' </summary>
  Private mTotalUpSubAccounts As Boolean = True
  ''' <summary>
  ''' Set only by the constructor that takes a UserReportDefinition. Under the other constructor it
  ''' stays False, so combined retained-earnings and net-income rows are written.
  ''' </summary>
  Private bSplitREAccount As Boolean = False
  Private mUseCondensedCurrencyFormatting As Boolean = False

  Public Overrides ReadOnly Property ReportName As String
    Get
      Return "BalanceSheetReport"
    End Get
  End Property

  ''' <summary>
  ''' Constructor for the default layout. It leaves mURD Nothing and keeps the built-in "Net Income"
  ''' and "Retained Earnings" labels.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, _
                 ByVal dPostingCutoff As Date, ByVal bShowAccountNumber As Boolean, ByVal OperatingRetainedEarningsGLAccount As Integer, _
                                ByVal ReserveRetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, useCondensedCurrencyFormatting As Boolean)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BalanceSheet)
    Me.ClientID = iClientID
    Me.ClientName = sClientName
    Me.ReportTitle = sReportName
    ' mdPeriodEnd must be assigned before SetFYSTartDate runs, because that method derives the
    ' fiscal-year start from its month and year.
    mdPeriodEnd = dPostingCutoff
    mbShowAccountNumber = bShowAccountNumber
    mOperatingREGLAccountID = OperatingRetainedEarningsGLAccount
    mReserveREGLAccountID = ReserveRetainedEarningsGLAccount
    mUseCondensedCurrencyFormatting = useCondensedCurrencyFormatting

    'set start of fiscal year - used when Summarize REconomic NOt checked
    SetFYSTartDate(FYSTartMonth)
  End Sub

  ''' <summary>
  ''' Constructor for a user-defined layout. urd must not be Nothing, since its label and split
  ''' properties are read directly here.
  ''' </summary>
  Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, _
                 ByVal dPostingCutoff As Date, ByVal bShowAccountNumber As Boolean, ByVal urd As UserReportDefinition, ByVal OperatingRetainedEarningsGLAccount As Integer, _
                                ByVal ReserveRetainedEarningsGLAccount As Integer, ByVal FYSTartMonth As Integer, useCondensedCurrencyFormatting As Boolean)
    MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BalanceSheet)
    Me.ClientID = iClientID
    Me.ClientName = sClientName
    Me.ReportTitle = sReportName
    mdPeriodEnd = dPostingCutoff
    mbShowAccountNumber = bShowAccountNumber
    ' A blank label in the definition falls back to the built-in text.
    mNetIncomeLabel = IIf(urd.NetIncomeLabel = "", "Net Income", urd.NetIncomeLabel)
    mRELabel = IIf(urd.RELabel = "", "Retained Earnings", urd.RELabel)
    mURD = urd
    mOperatingREGLAccountID = OperatingRetainedEarningsGLAccount
    mReserveREGLAccountID = ReserveRetainedEarningsGLAccount

    'set start of fiscal year - used when Summarize REconomic NOt checked
    SetFYSTartDate(FYSTartMonth)

    'set flag for using condensed currency formatting
    mUseCondensedCurrencyFormatting = useCondensedCurrencyFormatting

    'flag to split RE calculated accout into operating and reserve calculated accounts
    bSplitREAccount = urd.SplitREByEquityReserve
  End Sub

  ''' <summary>
  ''' Picks the first day of the fiscal year that contains mdPeriodEnd. For a period month of 3: a
  ''' start month of 1 gives day 1 of month 1 of the same year, and a start month of 7 gives day 1
  ''' of month 7 of the prior year. A start month of 0 is treated as 1. Other values outside 1 to 12
  ''' make the Date constructor throw, unless they equal the period month.
  ''' </summary>
  Private Sub SetFYSTartDate(ByVal FYSTartMonth As Integer)
    If FYSTartMonth = 0 Then FYSTartMonth = 1

    'set start of fiscal year - used when Summarize REconomic Not checked
    Dim tmponth As Integer = mdPeriodEnd.Month
    If tmponth = FYSTartMonth Then
      mFiscalYearStartDate = New Date(mdPeriodEnd.Year, tmponth, 1)
    ElseIf FYSTartMonth < tmponth Then
      'if RE account start month is less than the Report start month then
      'the eginning is in the current year
      mFiscalYearStartDate = New Date(mdPeriodEnd.Year, FYSTartMonth, 1)
    ElseIf FYSTartMonth > tmponth Then
      'if RE account start month is greater than the Report start month then
      'the eginning is in the prior  year
      mFiscalYearStartDate = New Date(mdPeriodEnd.Year - 1, FYSTartMonth, 1)
    End If
  End Sub

  ''' <summary>
  ''' Runs the whole report. It loads balances, parses them into trees and totals, then renders
  ''' HTML. Each step returns False with erMsg filled on a handled failure. Unhandled exceptions are
  ''' logged as faults and rethrown, and the Finally block always logs the elapsed milliseconds.
  ''' </summary>
  Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(BalanceSheetReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim sw = Stopwatch.StartNew()

    Try

      Dim sSQL As String = ""

      ' A fresh DataSet on each run keeps rows from an earlier run from mixing with the new load.
      mDSBalances = New DataSet()

      Dim bSplitOutREAccount As Boolean
      If Not mURD Is Nothing Then
        bSplitOutREAccount = mURD.SplitOutREAccount
      End If

      ' Each argument (client ID, period end, fiscal-year start) passes through an xNullFunctions
      ' helper before being concatenated into the EXEC text.
      sSQL = "EXEC [LoadReportingAccountBalances] " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & "," & AlmeVo.xNullFunctions.dNull(mdPeriodEnd, 1, True) & "," & _
        AlmeVo.xNullFunctions.dNull(mFiscalYearStartDate, 1, True)

      If Not Globals.DT.SelectFill(sSQL, "Balances", mDSBalances, erMsg) Then
        Return False
      End If

      ' ParseOutData sorts its Select by SortOrder, and DataTable.Select throws when a sort column
      ' does not exist. The column is therefore added, with null values, whenever the procedure's
      ' result lacks it.
      If Not mDSBalances.Tables("Balances").Columns.Contains("SortOrder") Then
        mDSBalances.Tables("Balances").Columns.Add("SortOrder", GetType(Integer))
      End If

      ' ParseOutData must complete before rendering, because RunHTMLReport reads mAssets,
      ' mLiabilities and the four accumulators it fills.
      If Not ParseOutData(erMsg) Then
        Return False
      End If

      If Not RunHTMLReport(erMsg) Then
        Return False
      End If

      Return True
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(BalanceSheetReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(BalanceSheetReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function

  ''' <summary>
  ''' Turns the flat Balances table into report structures. Each top-level row carries the summed
  ''' balances of its whole subtree. Balance-sheet accounts become ReportAccount rows under a
  ''' category. Income and expense rows feed the operating or reserve net-income and
  ''' retained-earnings accumulators. The retained-earnings GL accounts either feed those
  ''' accumulators or absorb them, depending on SplitOutREAccount. Any exception becomes erMsg and a
  ''' False result.
  ''' </summary>
  Private Function ParseOutData(ByRef erMsg As String) As Boolean
    Try

      ' With no report definition the retained-earnings accounts are always split out. Their
      ' balances then go to the accumulators rather than appearing as account rows.
      Dim bSplitOutREAccount As Boolean = False
      If Not mURD Is Nothing Then
        bSplitOutREAccount = mURD.SplitOutREAccount
      Else
        bSplitOutREAccount = True
      End If

      mAssets = New PrimaryType("Assets")
      mLiabilities = New PrimaryType("Liabilities & Equity")

      ' The accumulators are reset here because they are fields, and a second run would otherwise
      ' add onto the previous totals.
      mOperatingNetIncome = 0
      mReserveNetIncome = 0
      mOperatingRENetIncome = 0
      mReserveRENetIncome = 0

      Dim calcREAccount As Category = Nothing
      Dim calcReserveREAccount As Category = Nothing

      ' Only rows without a parent are visited directly. Their descendants are reached through
      ' AddChildBalances, so each account's amount is counted once, inside its top-level ancestor.
      For Each r As DataRow In mDSBalances.Tables("Balances").Select("(ParentID = 0 OR ParentID IS NULL)", "SortOrder, AccountNumber, CategoryName")
        ' Null balances and counts read as 0.
        Dim oREBalance As Decimal = AlmeVo.xNullFunctions.decNull(r("REBalance"), 0, True, Nothing)
        Dim oYTDBalance As Decimal = AlmeVo.xNullFunctions.decNull(r("YTDBalance"), 0, True, Nothing)
        Dim oTransactionCount As Integer = AlmeVo.xNullFunctions.iNull(r("TransactionCount"), 0, True)
        ' These locals are passed ByRef and come back including every descendant's amounts. For
        ' example, a parent with RE 100 and YTD 20, plus one child with RE 5 and YTD 3, yields RE
        ' 105, YTD 23, and the two transaction counts summed.
        Me.AddChildBalances(AlmeVo.xNullFunctions.iNull(r("AccountID"), 0, True), oREBalance, oYTDBalance, oTransactionCount)

        ' The retained-earnings GL accounts get their count raised above zero, so they are
        ' processed below even when they had no transactions. Accounts other than these that total
        ' no transactions across their subtree are skipped entirely.
        If AlmeVo.xNullFunctions.iNull(r("AccountID"), 0, True) = mOperatingREGLAccountID Then
          oTransactionCount += 1
        End If
        If AlmeVo.xNullFunctions.iNull(r("AccountID"), 0, True) = mReserveREGLAccountID Then
          oTransactionCount += 1
        End If

        If oTransactionCount > 0 Then
          ' When split out, a retained-earnings GL account's own RE and YTD amounts join the
          ' matching RE accumulator, and the account is not listed as a balance-sheet row. Because
          ' of this branch, calcREAccount and calcReserveREAccount can only be set when
          ' bSplitOutREAccount is False.
          If AlmeVo.xNullFunctions.iNull(r("AccountID"), 0, True) = mOperatingREGLAccountID And bSplitOutREAccount Then
            'split calculated RE accounts into operating and reserve RE accounts
            mOperatingRENetIncome += oREBalance + oYTDBalance
          ElseIf AlmeVo.xNullFunctions.iNull(r("AccountID"), 0, True) = mReserveREGLAccountID And bSplitOutREAccount Then
            mReserveRENetIncome += oREBalance + oYTDBalance
          ElseIf Me.IsBalanceSheetItem(AlmeVo.xNullFunctions.sNull(r("AccountType"), 0, True)) Then
            Dim p As PrimaryType
            If Me.IsAsset(AlmeVo.xNullFunctions.sNull(r("AccountType"), 0, True)) Then
              p = mAssets
            Else
              p = mLiabilities
            End If
            ' The listed amount is the YTD plus RE balance of the subtree. Assets and liabilities
            ' share this path and differ only in which tree receives the category.
            Dim c As Category = p.GetCategory(r)
            c.ChildAccounts.Add(Me.CreateChildAccount(r, oYTDBalance + oREBalance, mbShowAccountNumber))

            ' The category that holds a retained-earnings GL account is remembered. The post-loop
            ' step then adds the calculated retained earnings into that account.
            If AlmeVo.xNullFunctions.iNull(r("AccountID"), 0, True) = mOperatingREGLAccountID Then
              calcREAccount = c
            End If
            If AlmeVo.xNullFunctions.iNull(r("AccountID"), 0, True) = mReserveREGLAccountID Then
              calcReserveREAccount = c
            End If

          ElseIf Me.IsIncome(AlmeVo.xNullFunctions.sNull(r("AccountType"), 0, True)) Then
            ' Income and expense accounts are not listed as rows. Their year-to-date amount
            ' becomes net income, and their RE balance becomes retained earnings for the operating
            ' side.
            mOperatingNetIncome += oYTDBalance
            mOperatingRENetIncome += oREBalance
          ElseIf Me.IsExpense(AlmeVo.xNullFunctions.sNull(r("AccountType"), 0, True)) Then
            mOperatingNetIncome += oYTDBalance
            mOperatingRENetIncome += oREBalance
          ElseIf Me.IsReserveIncome(AlmeVo.xNullFunctions.sNull(r("AccountType"), 0, True)) Then
            ' Reserve income and expense feed the separate reserve accumulators in the same way.
            mReserveNetIncome += oYTDBalance
            mReserveRENetIncome += oREBalance
          ElseIf Me.IsReserveExpense(AlmeVo.xNullFunctions.sNull(r("AccountType"), 0, True)) Then
            mReserveNetIncome += oYTDBalance
            mReserveRENetIncome += oREBalance
          End If
        End If
      Next

      If Not calcREAccount Is Nothing Then
        'if REGL accounts have not been setup then all re and net income values are roll into RE.
        If mReserveREGLAccountID = 0 Then
          mOperatingRENetIncome += mReserveRENetIncome
          mOperatingNetIncome += mReserveNetIncome
          mReserveNetIncome = 0
          mReserveRENetIncome = 0
        End If

        'separate REconimic from operating calculated RE account
        'only if SplitOutREAccount = False
        If Not bSplitOutREAccount Then
          Dim REAcctExists As Boolean = False
          ' The calculated operating retained earnings are added into the listed retained-earnings
          ' account's total. The accumulator itself is left unchanged.
          For Each a As ReportAccount In calcREAccount.ChildAccounts
            If a.AccountID = mOperatingREGLAccountID Then
              a.Total += mOperatingRENetIncome
              REAcctExists = True
              Exit For
            End If
          Next

          ' If the account row is not in its category, a stand-alone row with AccountID -1 carries
          ' the amount instead. The accumulator is then zeroed, so the later retained-earnings row
          ' and the liabilities total do not repeat it.
          If Not REAcctExists Then
            Dim ReportAcct As New ReportAccount(False)
            ReportAcct.AccountID = -1
            ReportAcct.AccountName = "Calculated " & mRELabel
            ReportAcct.AccountNumber = ""
            ReportAcct.Total = mOperatingRENetIncome
            mOperatingRENetIncome = 0
            calcREAccount.ChildAccounts.Add(ReportAcct)
          End If
        End If

      End If

      'if reserver earnings GL account is setup then separate RE and net 
      'income items from reserve calcuated RE account
      If Not calcReserveREAccount Is Nothing Then
        'separate REconimic from reserve calculated RE account
        'only if SplitOutREAccount = False
        If Not bSplitOutREAccount Then
          Dim REReserveAcctExists As Boolean = False
          ' Same treatment for the reserve retained-earnings account, using the reserve
          ' accumulator. The synthetic row also uses the plain retained-earnings label.
          For Each a As ReportAccount In calcReserveREAccount.ChildAccounts
            If a.AccountID = mReserveREGLAccountID Then
              a.Total += mReserveRENetIncome
              REReserveAcctExists = True
              Exit For
            End If
          Next

          If Not REReserveAcctExists Then
            Dim ReportAcct As New ReportAccount(False)
            ReportAcct.AccountID = -1
            ReportAcct.AccountName = "Calculated " & mRELabel
            ReportAcct.AccountNumber = ""
            ReportAcct.Total = mReserveRENetIncome
            mReserveRENetIncome = 0
            calcReserveREAccount.ChildAccounts.Add(ReportAcct)
          End If
        End If

      End If

      Return True
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Depth-first walk over every row whose ParentID equals the given ID. It adds each descendant's
  ''' RE balance, YTD balance and transaction count into the ByRef totals. A parent with no children
  ''' leaves the totals unchanged.
  ''' </summary>
  Private Sub AddChildBalances(ByVal ParentID As Integer, ByRef REAccountBal As Decimal, ByRef YTDAccountBal As Decimal, ByRef TotTransCount As Integer)
    For Each r As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & AlmeVo.xNullFunctions.iNull(ParentID, 1, True))
      REAccountBal += xNullFunctions.decNull(r("REBalance"), 0, True, Nothing)
      YTDAccountBal += xNullFunctions.decNull(r("YTDBalance"), 0, True, Nothing)
      TotTransCount += xNullFunctions.iNull(r("TransactionCount"), 0, True)

      Me.AddChildBalances(xNullFunctions.iNull(r("AccountID"), 0, True), REAccountBal, YTDAccountBal, TotTransCount)
    Next r
  End Sub

  ''' <summary>
  ''' Wraps one Balances row as a ReportAccount. The given total already includes the subtree, and
  ''' the account-number display flag is passed through.
  ''' </summary>
  Private Function CreateChildAccount(ByVal dr As DataRow, ByVal TotalBalance As Decimal, ByVal bShowAccountNumber As Boolean) As ReportAccount
    Try

      Dim r As New ReportAccount(bShowAccountNumber)
      r.AccountID = AlmeVo.xNullFunctions.iNull(dr("AccountID"), 0, True)
      r.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
      r.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
      r.Total = TotalBalance

      For Each drow As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(r.AccountID, 1, True))
      Next

      Return r
    Catch ex As Exception
      Throw
    End Try
  End Function


  ''' <summary>
  ''' Renders mHTML from the parsed trees and accumulators. With no report definition it writes a
  ''' fixed five-column page. Otherwise the layout, style classes, alignment and zero-row hiding
  ''' come from mURD. In both layouts assets print in their stored sign, while liability, equity,
  ''' net-income and retained-earnings amounts are multiplied by -1. The inner handler turns
  ''' exceptions into erMsg and a False result, and the Finally block always logs the elapsed time.
  ''' </summary>
  Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
    MethodTimeLogger.Enter(GetType(BalanceSheetReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
    Dim sw = Stopwatch.StartNew()

    Try
      Try

        Dim bHasData As Boolean

        ' Default Balance Sheet Report
        If mURD Is Nothing Then

          ' Default layout: a nested table with five columns. These are a spacer, the label, a
          ' blank, the category or amount column, and the section-total column.
          Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
          sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
          sb.Append("<head><title>")
          sb.Append("Balance Sheet")
          sb.Append("</title>")
          sb.Append("<script language=""javascript"" type=""text/javascript""> ")
          ' The page's fPrint script hides elements named lPrint and lClose, calls window.print,
          ' then makes them visible again.
          sb.Append("function fPrint()")
          sb.Append("{")
          sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
          sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
          sb.Append(" window.print();")
          sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
          sb.Append(" document.all.lClose.style.visibility = ""visible"";")
          sb.Append("}")
          sb.Append("</script> </head><body>")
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
          sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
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
          sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
          sb.Append("}")
          sb.Append(vbCrLf)
          sb.Append("table.bodyStyle td {")
          sb.Append(vbCrLf)
          sb.Append("font-family: Arial;font-size:8pt;")
          ' mso-number-format:\@ marks cells as text when the HTML is opened in Excel, so
          ' formatted amounts keep their appearance.
          sb.Append("mso-number-format:\@;")
          sb.Append(vbCrLf)
          sb.Append("}")
          sb.Append(vbCrLf)
          sb.Append("table.bodyStyle td.total {")
          sb.Append(vbCrLf)
          sb.Append("font-family: Arial;font-size:8pt;")
          sb.Append("mso-number-format:\@;")
          sb.Append(vbCrLf)
          sb.Append("border-style:groove;")
          sb.Append(vbCrLf)
          sb.Append("border-bottom-width:0px;")
          sb.Append(vbCrLf)
          sb.Append("border-top-width:2px;")
          sb.Append(vbCrLf)
          sb.Append("border-right-width:0px;")
          sb.Append(vbCrLf)
          sb.Append("border-left-width:0px;")
          sb.Append(vbCrLf)
          sb.Append("text-decoration: none;")
          sb.Append("}")
          sb.Append(vbCrLf)
          sb.Append("table.bodyStyle td.header {")
          sb.Append(vbCrLf)
          sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
          sb.Append("}")
          sb.Append(vbCrLf)
          sb.Append("table.bodyStyle tf {")
          sb.Append(vbCrLf)
          sb.Append("font-family: Arial;font-size:8pt; font-color:red;")
          sb.Append("}")
          sb.Append(vbCrLf)
          'control repeating of the table header on every page
          sb.Append("@media print {")
          sb.Append("thead {display: table-header-group;}")
          sb.Append("}")
          sb.Append(vbCrLf)
          sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
          sb.Append("</style>")
          sb.Append(vbCrLf)
          sb.Append("<table width = ""100%"" border = ""0"">")
          sb.Append(vbCrLf)
          sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"">")
          sb.Append("<thead>")
          ' The client name, title and period end sit in the thead, and each spans all five
          ' columns. The print rule above repeats them on every printed page.
          sb.Append("<tr><td colspan=""5"" class=""header"">")
          sb.Append(ClientName)
          sb.Append("</td></tr>")
          sb.Append("<tr><td colspan=""5"" class=""header"">")
          sb.Append(ReportTitle)
          sb.Append("</td></tr>")
          sb.Append("<tr><td colspan=""5"" class=""header"">")
          sb.Append(mdPeriodEnd.ToShortDateString())
          sb.Append("</td></tr>")
          sb.Append("</thead>")
          sb.Append("<tr>")
          sb.Append("<th width=""10%"">&nbsp;</th>")
          sb.Append("<th width=""40%"">Assets</th>")
          sb.Append("<th width=""26%"">&nbsp;</th>")
          sb.Append("<th width=""12%"">&nbsp;</th>")
          sb.Append("<th width=""12%"">&nbsp;</th>")
          sb.Append("</tr>")

          ' A category is written only if at least one direct child account has a nonzero total.
          ' Its sub-accounts are not examined for this check.
          bHasData = False
          For Each c As Category In mAssets.Categories

            ' add child accounts rows

            bHasData = False
            For Each a As ReportAccount In c.ChildAccounts
              If a.Total <> 0 Then
                bHasData = True
                Exit For
              End If
            Next a

            If bHasData Then
              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td><u>")
              sb.Append(c.CategoryName)
              sb.Append("</u></td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("</tr>")

              For Each a2 As ReportAccount In c.ChildAccounts
                ' Passing False as debitPositive prints asset amounts unchanged.
                AddAccountRow(sb, a2, 0, mTotalUpSubAccounts, False)
              Next a2

              'add row for category total
              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td><u>")
              sb.Append(c.CategoryName)
              sb.Append(" Total</u></td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""total"" style=""text-align:right;"">")
              ' The category total prints in the fourth column, the sub-account amounts in the
              ' third, and the section total in the fifth.
              sb.Append(CurrencyHelper.IFormatCurrency(c.Total, mUseCondensedCurrencyFormatting))
              sb.Append("</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("</tr>")

              sb.Append("<tr><td>&nbsp;</td></tr>")
            End If
          Next

          ' add row for total assct
          sb.Append("<tr>")
          sb.Append("<td>&nbsp;</td>")
          sb.Append("<td style=""font-style:italic;"">Assets Total</td>")
          sb.Append("<td>&nbsp;</td>")
          sb.Append("<td>&nbsp;</td>")
          sb.Append("<td style=""text-align:right;"">")
          sb.Append(CurrencyHelper.IFormatCurrency(mAssets.Total, mUseCondensedCurrencyFormatting))
          sb.Append("</td>")
          sb.Append("</tr>")
          sb.Append("<tr><td>&nbsp;</td></tr>")

          sb.Append("<tr>")
          sb.Append("<th>&nbsp;</th>")
          sb.Append("<th><b>Liabilities and Equity</b></th>")
          sb.Append("<th>&nbsp;</th>")
          sb.Append("<th>&nbsp;</th>")
          sb.Append("<th>&nbsp;</th>")
          sb.Append("</tr>")

          ' Liability and equity categories follow the same rules as assets, except that amounts
          ' are negated for display.
          For Each c As Category In mLiabilities.Categories

            bHasData = False
            For Each a As ReportAccount In c.ChildAccounts
              If a.Total <> 0 Then
                bHasData = True
                Exit For
              End If
            Next a

            If bHasData Then
              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td><u>")
              sb.Append(c.CategoryName)
              sb.Append("</u></td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("</tr>")

              For Each a As ReportAccount In c.ChildAccounts
                ' Passing True as debitPositive negates each account amount, so a stored credit of
                ' -250 prints as 250.
                AddAccountRow(sb, a, 0, mTotalUpSubAccounts, True)
              Next a

              ' add row for category total
              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td><u>")
              sb.Append(c.CategoryName)
              sb.Append(" Total</u></td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""total"" style=""text-align:right;"">")
              sb.Append(CurrencyHelper.IFormatCurrency(c.Total * -1, mUseCondensedCurrencyFormatting))
              sb.Append("</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("</tr>")

              sb.Append("<tr><td>&nbsp;</td></tr>")
            End If
          Next c

          ' With the first constructor bSplitREAccount is False, so a single retained-earnings row
          ' and a single net-income row are written. Each combines the operating and reserve
          ' parts.
          If Not bSplitREAccount Then
            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td><u>")
            sb.Append(mRELabel)
            sb.Append("</u></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td style=""text-align:right;"">")
            ' For example, operating RE of -70 and reserve RE of -10 print as 80.
            sb.Append(CurrencyHelper.IFormatCurrency((mOperatingRENetIncome + mReserveRENetIncome) * -1, mUseCondensedCurrencyFormatting))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")

            sb.Append("<tr><td>&nbsp;</td></tr>")

            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td><u>")
            sb.Append(mNetIncomeLabel)
            sb.Append("</u></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td style=""text-align:right;"">")
            sb.Append(CurrencyHelper.IFormatCurrency((mOperatingNetIncome + mReserveNetIncome) * -1, mUseCondensedCurrencyFormatting))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")
          Else
            'REeconomic to one account
            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td><u>Operating ")
            sb.Append(mRELabel)
            sb.Append("</u></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td style=""text-align:right;"">")
            sb.Append(CurrencyHelper.IFormatCurrency((mOperatingRENetIncome) * -1, mUseCondensedCurrencyFormatting))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")


            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td><u>Operating ")
            sb.Append(mNetIncomeLabel)
            sb.Append("</u></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td style=""text-align:right;"">")
            sb.Append(CurrencyHelper.IFormatCurrency((mOperatingNetIncome) * -1, mUseCondensedCurrencyFormatting))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")

            'REconomic reserve to one account
            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td><u>Reserve ")
            sb.Append(mRELabel)
            sb.Append("</u></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td style=""text-align:right;"">")
            sb.Append(CurrencyHelper.IFormatCurrency((mReserveRENetIncome) * -1, mUseCondensedCurrencyFormatting))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")

            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td><u>Reserve ")
            sb.Append(mNetIncomeLabel)
            sb.Append("</u></td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td style=""text-align:right;"">")
            sb.Append(CurrencyHelper.IFormatCurrency((mReserveNetIncome) * -1, mUseCondensedCurrencyFormatting))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")
            sb.Append("<tr><td>&nbsp;</td></tr>")

          End If

          ' add row for total assct
          sb.Append("<tr>")
          sb.Append("<td>&nbsp;</td>")
          sb.Append("<td style=""font-style:italic;"">")
          sb.Append(mLiabilities.Name)
          sb.Append(" Total</td>")
          sb.Append("<td>&nbsp;</td>")
          sb.Append("<td>&nbsp;</td>")
          sb.Append("<td style=""text-align:right;"">")
          ' The section total adds all four accumulators to the liabilities tree before negating.
          ' For example, a tree total of -500, net income of -30 and RE of -70 print as 600.
          ' Zeroed accumulators, such as those folded into a calculated RE row, contribute nothing
          ' here.
          sb.Append(CurrencyHelper.IFormatCurrency((mLiabilities.Total + mOperatingNetIncome + mOperatingRENetIncome + mReserveNetIncome + mReserveRENetIncome) * -1, mUseCondensedCurrencyFormatting))
          sb.Append("</td>")
          sb.Append("</tr>")
          sb.Append("</td></tr></table>")
          sb.Append("</table>")
          sb.Append(vbCrLf)
          sb.Append("</body></html>")

          ' mHTML is the result consumed after RunReport. It is only replaced when rendering
          ' reaches this point.
          mHTML = sb.ToString()
        Else
          ' User-defined layout. Column definitions are sorted first and then picked out by type;
          ' when several share a type, the last one wins. A definition lacking one of these types
          ' leaves its variable Nothing, and the first use below then throws, which the inner
          ' handler reports through erMsg.
          mURD.SortColumns()
          'find all columns 
          Dim categoryCol As UserReportDefinition.URDCol = Nothing
          Dim acctCol As UserReportDefinition.URDCol = Nothing
          Dim acctbalCol As UserReportDefinition.URDCol = Nothing
          Dim sectionTotalCol As UserReportDefinition.URDCol = Nothing

          For Each urc As UserReportDefinition.URDCol In mURD.URDColumns1
            Select Case urc.ColumnType
              Case UserReportDefinition.ColumnTypes.BalShtAccountBalances
                acctbalCol = urc
              Case UserReportDefinition.ColumnTypes.BalShtAccounts
                acctCol = urc
              Case UserReportDefinition.ColumnTypes.BalShtCategories
                categoryCol = urc
              Case UserReportDefinition.ColumnTypes.BalShtSectionTotal
                sectionTotalCol = urc
            End Select
          Next

          Dim sb As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
          sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
          sb.Append("<head><title>")
          sb.Append(ReportTitle)
          sb.Append("</title>")
          sb.Append("<script language=""javascript"" type=""text/javascript""> ")
          sb.Append("function fPrint()")
          sb.Append("{")
          sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
          sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
          sb.Append(" window.print();")
          sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
          sb.Append(" document.all.lClose.style.visibility = ""visible"";")
          sb.Append("}")
          sb.Append("</script> </head><body>")

          ' The style section comes from the report definition. The class names written below are
          ' formed from a prefix plus a column type's enum name, for example "amounttotal"
          ' followed by the section-total type's name.
          sb.Append(Functions.BuildStyleSection(mURD, False, 0))
          sb.Append("<table width = ""100%"" border = ""0"">")
          sb.Append(vbCrLf)
          sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

          ' The colspan of the header rows matches the number of defined columns, plus one in the
          ' three-column layout for the extra category-total column.
          Dim ColumnCount As Integer = mURD.URDColumns1.Count
          If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then ColumnCount += 1 'add 1 for the account total col for category totals

          sb.Append("<thead>")
          sb.Append("<tr><td class=""header"" colspan=""" & ColumnCount.ToString & """>")
          sb.Append(ClientName)
          sb.Append("</td></tr>")
          sb.Append("<tr><td class=""header"" colspan=""" & ColumnCount.ToString & """>")
          sb.Append(ReportTitle)
          sb.Append("</td></tr>")
          sb.Append("<tr><td class=""header"" colspan=""" & ColumnCount.ToString & """>Period Through: ")
          sb.Append(mdPeriodEnd.ToShortDateString())
          sb.Append("</td></tr>")
          sb.Append("<tr><td>&nbsp;</td></tr>")
          sb.Append("</thead>")
          sb.Append("<tr>")
          sb.Append("<th width=""10%"">&nbsp;</th>")
          sb.Append("<th width=""40%""  class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>Assets</th>")


          ' The header widths add to 90 percent for one and two columns and 89 percent for three,
          ' with the first two columns fixed at 10 and 40.
          If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.OneCol Then
            sb.Append("<th width=""40%"">&nbsp;</th>")
          ElseIf mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.TwoCol Then
            sb.Append("<th width=""25%"">&nbsp;</th>")
            sb.Append("<th width=""15%"">&nbsp;</th>")
          ElseIf mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then
            sb.Append("<th width=""13%"">&nbsp;</th>")
            sb.Append("<th width=""13%"">&nbsp;</th>")
            sb.Append("<th width=""13%"">&nbsp;</th>")
          End If
          sb.Append("</tr>")

          'write the accounts
          For Each c As Category In mAssets.Categories

            Dim providedData As Boolean = False
            ' With HideZeroBalances off, every category is written, even one whose accounts are
            ' all zero. With it on, the same direct-child nonzero check as the default layout
            ' applies.
            If mURD.HideZeroBalances = True Then
              'only write the item if data exists
              For Each acct As ReportAccount In c.ChildAccounts
                If acct.Total <> 0 Then
                  providedData = True
                  Exit For
                End If
              Next
            Else
              providedData = True
            End If

            If providedData = True Then
              ' The category's Include flag controls only this heading row. The account rows and
              ' the category total row below are written either way.
              If categoryCol.Include Then
                sb.Append("<tr>")
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td class=""" & categoryCol.ColumnType.ToString & """ align=""" & categoryCol.TextAlign & """>")
                sb.Append(c.CategoryName)
                sb.Append("</td>")
                sb.Append("<td>&nbsp;</td>")
                If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.TwoCol Or mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then
                  sb.Append("<td>&nbsp;</td>")
                End If

                If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
                sb.Append("</tr>")
              End If


              'total the accounts that have are under the category
              For Each a2 As ReportAccount In c.ChildAccounts
                ' The account and balance column definitions are passed so AddAccountRow can apply
                ' their classes and alignment.
                AddAccountRow(sb, a2, 0, mTotalUpSubAccounts, False, acctCol, acctbalCol)
              Next a2

              ' add row for category total
              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""" & categoryCol.ColumnType.ToString & """ align=""" & categoryCol.TextAlign & """>")
              sb.Append(c.CategoryName)
              sb.Append(" Total</td>")
              If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""amounttotal" & categoryCol.ColumnType.ToString & """ align=""" & categoryCol.TextAlign & """>")
              sb.Append(CurrencyHelper.IFormatCurrency(c.Total, mUseCondensedCurrencyFormatting))
              sb.Append("</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("</tr>")

              sb.Append("<tr><td>&nbsp;</td></tr>")
            End If
          Next

          ' add row for total of the section
          sb.Append("<tr>")
          sb.Append("<td>&nbsp;</td>")
          sb.Append("<td class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>Assets Total</td>")
          If mURD.BalSheetColumn <> UserReportDefinition.BalanceSheetColumns.OneCol Then
            sb.Append("<td>&nbsp;</td>")
          End If
          If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then
            sb.Append("<td>&nbsp;</td>")
          End If
          sb.Append("<td class=""amounttotal" & sectionTotalCol.ColumnType.ToString & """>" & CurrencyHelper.IFormatCurrency(mAssets.Total, mUseCondensedCurrencyFormatting) & "</td>")
          sb.Append("</tr>")
          sb.Append("<tr><td>&nbsp;</td></tr>")


          'L & E
          sb.Append("<tr>")
          sb.Append("<th width=""10%"">&nbsp;</th>")
          sb.Append("<th width=""40%""  class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>Liabilities and Equity</th>")

          If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.OneCol Then
            sb.Append("<th width=""40%"">&nbsp;</th>")
          ElseIf mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.TwoCol Then
            sb.Append("<th width=""25%"">&nbsp;</th>")
            sb.Append("<th width=""15%"">&nbsp;</th>")
          ElseIf mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then
            sb.Append("<th width=""13%"">&nbsp;</th>")
            sb.Append("<th width=""13%"">&nbsp;</th>")
            sb.Append("<th width=""13%"">&nbsp;</th>")
          End If
          sb.Append("</tr>")

          'write the accounts
          For Each c As Category In mLiabilities.Categories

            Dim providedData As Boolean = False
            If mURD.HideZeroBalances = True Then
              'only write the item if data exists
              For Each acct As ReportAccount In c.ChildAccounts
                If acct.Total <> 0 Then
                  providedData = True
                  Exit For
                End If
              Next
            Else
              providedData = True
            End If

            If providedData = True Then
              ' Unlike the asset side, this category heading is written whether or not the
              ' category column is marked Include.
              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""" & categoryCol.ColumnType.ToString & """ align=""" & categoryCol.TextAlign & """>")
              sb.Append(c.CategoryName)
              sb.Append("</td>")
              sb.Append("<td>&nbsp;</td>")
              If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.TwoCol Then
                sb.Append("<td>&nbsp;</td>")
              ElseIf mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then
                sb.Append("<td>&nbsp;</td>")
                sb.Append("<td>&nbsp;</td>")
              End If

              sb.Append("</tr>")

              For Each a As ReportAccount In c.ChildAccounts
                ' True negates liability and equity account amounts for display, as in the default
                ' layout.
                AddAccountRow(sb, a, 0, mTotalUpSubAccounts, True, acctCol, acctbalCol)
              Next a

              ' add row for category total
              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""" & categoryCol.ColumnType.ToString & """ align=""" & categoryCol.TextAlign & """>")
              sb.Append(c.CategoryName)
              sb.Append(" Total</td>")
              If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""amounttotal" & categoryCol.ColumnType.ToString & """ align=""" & categoryCol.TextAlign & """>")
              sb.Append(CurrencyHelper.IFormatCurrency(c.Total * -1, mUseCondensedCurrencyFormatting))
              sb.Append("</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("</tr>")

              sb.Append("<tr><td>&nbsp;</td></tr>")
            End If
          Next c

          ' Retained-earnings rows appear only when the accounts are split out. Otherwise
          ' ParseOutData has already folded those amounts into the listed retained-earnings
          ' account, or into a calculated row.
          If mURD.SplitOutREAccount Then

            ' Split by equity reserve: operating and reserve retained earnings get separate rows.
            ' The other branch prints their negated sum in one row.
            If bSplitREAccount Then
              'REeconomic to one account
              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>Operating ")
              sb.Append(mRELabel)
              sb.Append("</td>")
              If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""amounttotal" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>")
              sb.Append(CurrencyHelper.IFormatCurrency((mOperatingRENetIncome) * -1, mUseCondensedCurrencyFormatting))
              sb.Append("</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("</tr>")

              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>Reserve ")
              sb.Append(mRELabel)
              sb.Append("</td>")
              If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""amounttotal" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>")
              sb.Append(CurrencyHelper.IFormatCurrency((mReserveRENetIncome) * -1, mUseCondensedCurrencyFormatting))
              sb.Append("</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("</tr>")

              sb.Append("<tr><td>&nbsp;</td></tr>")
            Else
              sb.Append("<tr>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>")
              sb.Append(mRELabel)
              sb.Append("</td>")
              If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
              sb.Append("<td class=""amounttotal" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>")
              sb.Append(CurrencyHelper.IFormatCurrency((mOperatingRENetIncome + mReserveRENetIncome) * -1, mUseCondensedCurrencyFormatting))
              sb.Append("</td>")
              sb.Append("<td>&nbsp;</td>")
              sb.Append("</tr>")

              sb.Append("<tr><td>&nbsp;</td></tr>")
            End If
          End If

          ' Net income is always written, either as separate operating and reserve rows or as one
          ' combined row. These rows use the "Amount" class prefix rather than "amounttotal".
          If bSplitREAccount Then
            'REconomic to one account
            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>Operating ")
            sb.Append(mNetIncomeLabel)
            sb.Append("</td>")
            If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
            sb.Append("<td class=""Amount" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>")
            sb.Append(CurrencyHelper.IFormatCurrency((mOperatingNetIncome) * -1, mUseCondensedCurrencyFormatting))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")

            'REeconomic reserve to one account
            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>Reserve ")
            sb.Append(mNetIncomeLabel)
            sb.Append("</td>")
            If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
            sb.Append("<td class=""Amount" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>")
            sb.Append(CurrencyHelper.IFormatCurrency((mReserveNetIncome) * -1, mUseCondensedCurrencyFormatting))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")

            sb.Append("<tr><td>&nbsp;</td></tr>")
          Else
            sb.Append("<tr>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("<td class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>")
            sb.Append(mNetIncomeLabel)
            sb.Append("</td>")
            If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
            sb.Append("<td class=""Amount" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """>")
            sb.Append(CurrencyHelper.IFormatCurrency((mOperatingNetIncome + mReserveNetIncome) * -1, mUseCondensedCurrencyFormatting))
            sb.Append("</td>")
            sb.Append("<td>&nbsp;</td>")
            sb.Append("</tr>")

            sb.Append("<tr><td>&nbsp;</td></tr>")
          End If

          ' add row for total of the section
          sb.Append("<tr>")
          sb.Append("<td>&nbsp;</td>")
          sb.Append("<td class=""" & sectionTotalCol.ColumnType.ToString & """ align=""" & sectionTotalCol.TextAlign & """> ")
          sb.Append(mLiabilities.Name)
          sb.Append(" Total</td>")
          If mURD.BalSheetColumn <> UserReportDefinition.BalanceSheetColumns.OneCol Then
            sb.Append("<td>&nbsp;</td>")
          End If
          If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then sb.Append("<td>&nbsp;</td>")
          ' The accumulated RE amounts join the section total only when they were printed as rows
          ' above. For example, with the split off, a tree total of -500 and net income of -30
          ' print as 530.
          If mURD.SplitOutREAccount Then 'will benefit in net income calc flag
            sb.Append("<td width=""15%"" class=""amounttotal" & sectionTotalCol.ColumnType.ToString & """>")
            sb.Append(CurrencyHelper.IFormatCurrency((mLiabilities.Total + mOperatingNetIncome + mOperatingRENetIncome + mReserveNetIncome + mReserveRENetIncome) * -1, mUseCondensedCurrencyFormatting))
          Else
            sb.Append("<td width=""15%"" class=""amounttotal" & sectionTotalCol.ColumnType.ToString & """>") 'will not benefit in net income calc flag
            sb.Append(CurrencyHelper.IFormatCurrency((mLiabilities.Total + mOperatingNetIncome + mReserveNetIncome) * -1, mUseCondensedCurrencyFormatting))
          End If
          sb.Append("</td>")
          sb.Append("</tr>")

          sb.Append("</td></tr></table>")
          sb.Append("</table>")
          sb.Append(vbCrLf)
          sb.Append("</body></html>")

          mHTML = sb.ToString()

        End If

        Return True
      Catch ex As Exception
        ' Any rendering exception, including a missing column definition, ends up here as erMsg
        ' with a False result rather than being rethrown.
        erMsg = ex.Message
        Return False
      End Try
    Catch ex As Exception
      MethodTimeLogger.Fault(GetType(BalanceSheetReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(GetType(BalanceSheetReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
    End Try
  End Function

  ''' <summary>
  ''' Writes one account row and, when sub-accounts are not summed, recurses into its children with
  ''' a deeper indent. With a report definition, zero rows are hidden only if HideZeroBalances is
  ''' set, and cells take the given column classes. Without one, zero rows are always skipped.
  ''' debitPositive True negates the printed amount.
  ''' </summary>
  Private Sub AddAccountRow(ByRef HTML As System.Text.StringBuilder, ByVal acct As ReportAccount, ByVal NestCount As Integer, ByVal TotalSubAccounts As Boolean, ByVal debitPositive As Boolean, Optional ByVal AccountURD As UserReportDefinition.URDCol = Nothing, Optional ByVal AccountBalURD As UserReportDefinition.URDCol = Nothing)
    Dim acctTotal As Decimal = acct.Total
    Dim ChildAcct As ReportAccount

    ' When summing, the printed amount is the account's own total plus every descendant's total,
    ' and the children get no rows of their own.
    If TotalSubAccounts = True AndAlso acct.ChildAccounts.Count > 0 Then

      For Each ChildAcct In acct.ChildAccounts
        'recursively total all of the child accounts
        GetChildAccountTotals(ChildAcct, acctTotal)
      Next
    End If

    If Not mURD Is Nothing Then

      'handle case when hiding zero balances - if acct total = 0 then skip the row
      If (mURD.HideZeroBalances And acctTotal <> 0) Or Not mURD.HideZeroBalances Then

        HTML.Append("<tr>")
        HTML.Append("<td>&nbsp;</td>")
        HTML.Append("<td class=""" & AccountURD.ColumnType.ToString & """ align=""" & AccountURD.TextAlign & """>")

        ' The loop runs NestCount plus one times, so a top-level account gets three non-breaking
        ' spaces and a first-level child gets six.
        For i As Integer = 0 To NestCount
          HTML.Append("&nbsp;&nbsp;&nbsp;")
        Next
        HTML.Append(acct.ToString)
        HTML.Append("</td>")

        HTML.Append("<td class=""Amount" & AccountBalURD.ColumnType.ToString & """ align=""" & AccountBalURD.TextAlign & """>")
        'set up for inverting account totals
        HTML.Append(IIf(debitPositive = True, CurrencyHelper.IFormatCurrency(acctTotal * -1, mUseCondensedCurrencyFormatting), CurrencyHelper.IFormatCurrency(acctTotal, mUseCondensedCurrencyFormatting)))
        HTML.Append("</td>")
        HTML.Append("<td>&nbsp;</td>")
        If mURD.BalSheetColumn = UserReportDefinition.BalanceSheetColumns.ThreeCol Then
          HTML.Append("<td>&nbsp;</td>")
        End If

        HTML.Append("</tr>")
      End If

      ' Children are visited even when the parent row itself was hidden for being zero, so nonzero
      ' sub-accounts still appear.
      If TotalSubAccounts = False AndAlso acct.ChildAccounts.Count > 0 Then
        NestCount += 1
        'recursive call to handle children
        For Each ChildAcct In acct.ChildAccounts
          AddAccountRow(HTML, ChildAcct, NestCount, TotalSubAccounts, debitPositive, AccountURD, AccountBalURD)
        Next
      End If

    Else

      If acctTotal <> 0 Then
        HTML.Append("<tr>")
        HTML.Append("<td>&nbsp;</td>")
        HTML.Append("<td>")

        For i As Integer = 0 To NestCount
          HTML.Append("&nbsp;&nbsp;&nbsp;")
        Next
        HTML.Append(acct.ToString)
        HTML.Append("</td>")

        HTML.Append("<td>&nbsp;</td>") 'ADD BLANK SPACE DELIMITER BETWEEN ACCOUNT AND AMOUNT

        HTML.Append("<td align=""right"">")
        'set up for inverting account totals
        HTML.Append(IIf(debitPositive = True, CurrencyHelper.IFormatCurrency(acctTotal * -1, mUseCondensedCurrencyFormatting), CurrencyHelper.IFormatCurrency(acctTotal, mUseCondensedCurrencyFormatting)))
        HTML.Append("</td>")

        HTML.Append("<td>&nbsp;</td>")
        HTML.Append("</tr>")
      End If
      'else it is equa to zero therfore skip it

      If TotalSubAccounts = False AndAlso acct.ChildAccounts.Count > 0 Then
        NestCount += 1
        'If Summarize on Account is turned -Off- then there
        'is no mention of sub account or otehrs and not totals shown
        For Each ChildAcct In acct.ChildAccounts
          AddAccountRow(HTML, ChildAcct, NestCount, TotalSubAccounts, debitPositive, Nothing, Nothing)
        Next
      End If
    End If

  End Sub

  ''' <summary>
  ''' Adds this account's total and, depth-first, every descendant's total into acctTotal. A leaf
  ''' adds only its own total.
  ''' </summary>
  Private Sub GetChildAccountTotals(ByVal acct As ReportAccount, ByRef acctTotal As Decimal)
    Dim ChildAcct As ReportAccount
    acctTotal += acct.Total
    If acct.ChildAccounts.Count > 0 Then
      For Each ChildAcct In acct.ChildAccounts
        GetChildAccountTotals(ChildAcct, acctTotal)
      Next
    End If
  End Sub

End Class
