' Builds a month-by-month income statement as an HTML string. RunReport loads one year-to-date
' balance table and one balance table per monthly range into mDSBalances. ParseOutData folds those
' rows into four account groups (income, expense, reserve income and reserve expense), each given
' one cost center whose accounts carry per-period amounts keyed by the range's position in
' mARDateRanges, plus one YTD total. RunHTMLReport then renders the groups in one of two layouts,
' chosen by whether a UserReportDefinition was supplied. The steps must run in the order RunReport
' uses, because each step reads the fields the earlier one filled.
Imports CaliberData
Imports CommonClasses
Imports System.Text
Imports DevExpress
Imports DevExpress.XtraPrinting
Imports CaliberData.Enums
Imports AlmeVo
Imports System.Math
''' <summary>
''' The report is constructed with the client, range and labels, then driven by RunReport, which
''' leaves the finished page in mHTML.
''' </summary>
Public Class IncomeStatementTrendByPeriod
    Inherits ReportBase


#Region "Constructor and Member Variables"

    ''' <summary>
    ''' Holds the table ytdBalances for the whole range and the tables Balances0, Balances1 and so
    ''' on, one per entry of mARDateRanges. ParseOutData adds an integer Used column to ytdBalances
    ''' to track which YTD rows have been consumed.
    ''' </summary>
    Private mDSBalances As DataSet
    ''' <summary>
    ''' Income group, rebuilt on each ParseOutData call. Its Name contains "income", so
    ''' AddPrimaryObjSection flips the sign of every amount it displays.
    ''' </summary>
    Private mIncome As CCPrimaryType
    ''' <summary>
    ''' Expense group. Its name lacks "income", so its amounts are shown with their stored sign.
    ''' </summary>
    Private mExpense As CCPrimaryType
    ''' <summary>
    ''' Reserve income group. The sign flip applies here too, because the name contains "income". It
    ''' is printed only when it or the reserve expense group has items.
    ''' </summary>
    Private mReserveIncome As CCPrimaryType
    ''' <summary>
    ''' Reserve expense group. It is shown with its stored sign and always feeds the combined net
    ''' income line.
    ''' </summary>
    Private mReserveExpense As CCPrimaryType
    ''' <summary>
    ''' Start of the report range, truncated to midnight by both constructors so the whole first day
    ''' is included in the queries.
    ''' </summary>
    Private mPostingStart As DateTime
    ''' <summary>
    ''' End of the report range, pushed to 23:59:59 so that postings made during the last day fall
    ''' inside it.
    ''' </summary>
    Private mPostingEnd As DateTime
    Private mbShowAccountNumber As Boolean = False
    ''' <summary>
    ''' Label for the final combined line written by AddTotalNetIncomeLine.
    ''' </summary>
    Private mNetIncomeLabel As String = ""
    ''' <summary>
    ''' Optional layout definition. Nothing selects the fixed HTML layout. Any value selects the
    ''' DataTable-driven branch of RunHTMLReport and makes the section and net-line helpers write
    ''' nothing.
    ''' </summary>
    Private mURD As UserReportDefinition = Nothing
    ''' <summary>
    ''' Monthly ranges between the start and end dates, filled by RunReport. Each entry's position
    ''' in this list is the period key everywhere: it names the Balances table and becomes
    ''' PeriodIndex on stored amounts.
    ''' </summary>
    Private mARDateRanges As ArrayList

    ''' <summary>
    ''' Builds a report for the fixed layout, since mURD stays Nothing. Example: a start time of
    ''' 14:30 becomes 00:00:00 of that day, and an end time of 09:00 becomes 23:59:59 of its day.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As DateTime, ByVal dPostingEnd As DateTime, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementTrend)
        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName
        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
    End Sub
    ''' <summary>
    ''' Same as the other constructor but also stores a layout definition, which switches
    ''' RunHTMLReport to its definition-driven branch. Passing Nothing gives the same result as the
    ''' first constructor.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sReportName As String, ByVal dPostingStart As DateTime, _
                    ByVal dPostingEnd As DateTime, ByVal sNetIncomeLabel As String, ByVal bShowAccountNumber As Boolean, ByVal URD As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatementTrend)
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
    ''' Fixed internal name, independent of the title passed in as sReportName.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "IncomeStatementTrend"
        End Get
    End Property


#End Region

#Region "Run Methods"

    ''' <summary>
    ''' Loads the data, builds the groups, then renders. Returns False with erMsg set when a query,
    ''' the parsing or the rendering fails. Unexpected exceptions are logged and rethrown. The
    ''' elapsed time is logged whether the method succeeds or fails.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        ' The stopwatch is started before the Try so the Finally block always has a timer to stop
        ' and log.
        Dim sw = Stopwatch.StartNew()
        Try
            ' A fresh DataSet on each run, so tables from an earlier run cannot collide with the
            ' new table names.
            mDSBalances = New DataSet
            Dim sSQL As String = ""

            ' Must run before the queries below, because each range's index in this list names its
            ' table and later keys its amounts.
            mARDateRanges = DateRangeObject.MonthlyRanges(mPostingStart, mPostingEnd)

            'get YTD Balance figures
            sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," & _
                  xNullFunctions.dNull(mPostingStart, 1, True) & "," & _
                  xNullFunctions.dNull(mPostingEnd, 1, True)
            ' The YTD table is loaded first, over the full range. It supplies each account's
            ' YTDTotal and lets ParseOutData find accounts that have no monthly rows.
            If Not DT.SelectFill(sSQL, "ytdBalances", mDSBalances, erMsg) Then
                Return False
            Else

                ' One query per monthly range, using the same procedure with that range's own
                ' bounds. With three ranges the tables are Balances0, Balances1 and Balances2.
                ' IndexOf gives DRO's position in the list, the same index ParseOutData uses to
                ' read the tables back.
                For Each DRO As DateRangeObject In mARDateRanges
                    sSQL = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," & _
                          xNullFunctions.dNull(DRO.PostingStart, 1, True) & "," & _
                          xNullFunctions.dNull(DRO.PostingEnd, 1, True)
                    ' A failure on any range aborts the whole report, leaving SelectFill's message
                    ' in erMsg.
                    If Not DT.SelectFill(sSQL, "Balances" & mARDateRanges.IndexOf(DRO).ToString, mDSBalances, erMsg) Then
                        Return False
                    End If
                Next


                ' Parsing must come before rendering, because RunHTMLReport reads the four group
                ' fields that this call creates.
                If Not ParseOutData(mbShowAccountNumber, erMsg) Then
                    Return False
                Else
                    If Not RunHTMLReport(erMsg) Then
                        Return False
                    Else
                        Return True
                    End If
                End If

            End If

        Catch ex As Exception
            ' Logged and rethrown, so the caller sees the original exception rather than a False
            ' result.
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Turns the balance tables into the four groups. The first pass walks each range's top-level
    ''' rows, rolls child rows into their parent, and records the period amount on the matching
    ''' account, creating the account on first sight together with its YTD total. The second pass
    ''' adds accounts that appear only in the YTD table. Returns False with the exception message on
    ''' any error.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
        Try
            ' The groups are rebuilt on every call, so running the report twice does not double
            ' any amounts.
            mIncome = New CCPrimaryType("Income")
            mExpense = New CCPrimaryType("Expense")
            mReserveIncome = New CCPrimaryType("Reserve Income")
            mReserveExpense = New CCPrimaryType("Reserve Expense")

            ' Each group gets a single cost center named Period with ID 0. Later code always takes
            ' a group's first cost center, and CreateCCChildAccount stamps CostCenterID 0 to
            ' match.
            Dim cc As CostCenter
            cc = New CostCenter
            cc.CostCenterID = 0
            cc.CostCenterName = "Period"
            mIncome.CostCenters.Add(cc)
            cc = New CostCenter
            cc.CostCenterID = 0
            cc.CostCenterName = "Period"
            mExpense.CostCenters.Add(cc)
            cc = New CostCenter
            cc.CostCenterID = 0
            cc.CostCenterName = "Period"
            mReserveIncome.CostCenters.Add(cc)
            cc = New CostCenter
            cc.CostCenterID = 0
            cc.CostCenterName = "Period"
            mReserveExpense.CostCenters.Add(cc)

            ' The new column starts as DBNull on every row, so "Used IS NULL" matches every YTD
            ' row until the loops below stamp it with 1.
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))
            For Each DRO As DateRangeObject In mARDateRanges
                ' Only top-level rows (ParentID 0 or null) start an account; their child rows are
                ' folded in just below. The sort sets the order in which new accounts are created
                ' within each period.
                For Each drPeriodBalance As System.Data.DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(DRO).ToString).Select("ParentID = 0  OR ParentID IS NULL", "SortOrder, CategoryName, AccountNumber")
                    'get the period balance
                    Dim PeriodBalance As Decimal = xNullFunctions.decNull(drPeriodBalance("Balance"), 0, True, Nothing)
                    ' Set only on the account's first appearance; in later periods no unused YTD
                    ' row is found, so it stays 0.
                    Dim YTDBalance As Decimal = 0
                    ' The transaction count later decides whether the account appears at all. Null
                    ' balances and null counts are read as 0.
                    Dim TransCount As Integer = xNullFunctions.iNull(drPeriodBalance("TransactionCount"), 0, True)
                    ' Children are matched by ParentID equal to this row's AccountID. Example: a
                    ' parent balance of 100.00 with children of 25.00 and -10.00 gives a period
                    ' balance of 115.00. Only one level of children is summed.
                    For Each drSummChildBalance As DataRow In mDSBalances.Tables("Balances" & mARDateRanges.IndexOf(DRO).ToString).Select("ParentID = " & xNullFunctions.iNull(drPeriodBalance("AccountID"), 0, True))
                        PeriodBalance += xNullFunctions.decNull(drSummChildBalance("Balance"), 0, True, Nothing)
                        TransCount += xNullFunctions.iNull(drSummChildBalance("TransactionCount"), 0, True)
                    Next
                    ' The YTD row for an account is read only the first time the account shows up
                    ' in any period. Marking it Used means later periods find no row, leave
                    ' YTDBalance at 0 and add no YTD transactions. YTD is stored only when the
                    ' account is created, so only this first read counts.
                    For Each drYTDBalance As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(drPeriodBalance("AccountID"), 0, True))
                        YTDBalance = xNullFunctions.decNull(drYTDBalance("Balance"), 0, True, Nothing)
                        TransCount += xNullFunctions.iNull(drYTDBalance("TransactionCount"), 0, True)
                        ' The row is stamped before the TransCount check below. A YTD row consumed
                        ' here is therefore never revisited by the final YTD-only pass, even if
                        ' the account is then skipped.
                        drYTDBalance("Used") = 1
                        ' The account's YTD children are rolled in the same way and also stamped.
                        ' The final pass selects only top-level rows, so these stamps do not
                        ' change what it picks up.
                        For Each drYTDChildBalance As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(drPeriodBalance("AccountID"), 0, True))
                            YTDBalance += xNullFunctions.decNull(drYTDChildBalance("Balance"), 0, True, Nothing)
                            TransCount += xNullFunctions.iNull(drYTDChildBalance("TransactionCount"), 0, True)
                            drYTDChildBalance("Used") = 1
                        Next
                    Next
                    'add to category list
                    If TransCount > 0 AndAlso Not IsBalanceSheetItem(xNullFunctions.sNull(drPeriodBalance("AccountType"), 0, True)) Then
                        Dim PrimObj As CCPrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(drPeriodBalance("AccountType"), 0, True)) Then
                            PrimObj = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(drPeriodBalance("AccountType"), 0, True)) Then
                            PrimObj = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(drPeriodBalance("AccountType"), 0, True)) Then
                            PrimObj = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(drPeriodBalance("AccountType"), 0, True)) Then
                            PrimObj = mReserveExpense
                        End If
                        If Not PrimObj Is Nothing Then
                            ' Called for every kept row, whether or not the account already exists
                            ' in the cost center.
                            PrimObj.GetCategory(drPeriodBalance)
                            Dim CCenter As CostCenter = Nothing
                            ' Takes only the first cost center, which is the Period one added
                            ' above.
                            For Each cc In PrimObj.CostCenters
                                CCenter = cc
                                Exit For
                            Next
                            If Not CCenter Is Nothing Then
                                Dim CCA As CCAccount = Nothing
                                ' Ranges are visited in list order. A non-Nothing result means an
                                ' earlier period created the account, so only a new period entry
                                ' is added. Nothing means this period creates the account as its
                                ' first entry.
                                CCA = CCenter.GetChildAccount(xNullFunctions.iNull(drPeriodBalance("AccountID"), 0, True))
                                If Not CCA Is Nothing Then
                                    ' Later periods add only a period entry. The account's Total
                                    ' and YTDTotal keep the values set when it was created.
                                    Dim newPeriodAmounts As New CCPeriodAmounts
                                    newPeriodAmounts.PeriodIndex = mARDateRanges.IndexOf(DRO)
                                    newPeriodAmounts.Total = PeriodBalance
                                    CCA.PeriodAmounts.Add(newPeriodAmounts)
                                Else
                                    ' First appearance: the account is created with this period's
                                    ' amount, its range index and the YTD figure gathered above.
                                    CCenter.ChildAccounts.Add(CreateCCChildAccount(drPeriodBalance, PeriodBalance, YTDBalance, bShowAccountNumber, mARDateRanges.IndexOf(DRO)))
                                End If
                            End If

                        End If
                    End If

                Next

            Next
            ' Second pass over top-level YTD rows never consumed above, that is, accounts that
            ' never reached the YTD lookup in the first pass. They get a YTD total but no period
            ' entries, so their monthly cells show 0.00.
            For Each drYTDBalance As System.Data.DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND (ParentID = 0 OR ParentID IS NULL)", "CategoryName, AccountNumber")
                Dim YTDBalance As Decimal = xNullFunctions.decNull(drYTDBalance("Balance"), 0, True, Nothing)
                ' Unlike the first pass, the transaction count here comes only from this YTD row
                ' and its children.
                Dim TransCount As Integer = xNullFunctions.iNull(drYTDBalance("TransactionCount"), 0, True)
                ' Child rows are summed whether or not they are stamped Used; only the parent row
                ' is filtered.
                For Each drYTDChildBalance As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(drYTDBalance("AccountID"), 0, True))
                    YTDBalance += xNullFunctions.decNull(drYTDChildBalance("Balance"), 0, True, Nothing)
                    TransCount += xNullFunctions.iNull(drYTDChildBalance("TransactionCount"), 0, True)
                Next
                'add to category list
                If TransCount > 0 AndAlso Not IsBalanceSheetItem(xNullFunctions.sNull(drYTDBalance("AccountType"), 0, True)) Then
                    Dim PrimObj As CCPrimaryType = Nothing
                    If IsIncome(xNullFunctions.sNull(drYTDBalance("AccountType"), 0, True)) Then
                        PrimObj = mIncome
                    ElseIf IsExpense(xNullFunctions.sNull(drYTDBalance("AccountType"), 0, True)) Then
                        PrimObj = mExpense
                    ElseIf IsReserveIncome(xNullFunctions.sNull(drYTDBalance("AccountType"), 0, True)) Then
                        PrimObj = mReserveIncome
                    ElseIf IsReserveExpense(xNullFunctions.sNull(drYTDBalance("AccountType"), 0, True)) Then
                        PrimObj = mReserveExpense
                    End If
                    If Not PrimObj Is Nothing Then
                        PrimObj.GetCategory(drYTDBalance)
                        Dim CCenter As CostCenter = Nothing
                        For Each cc In PrimObj.CostCenters
                            CCenter = cc
                            Exit For
                        Next
                        If Not CCenter Is Nothing Then
                            ' Added without a lookup. Any account created in the first pass
                            ' already had its YTD rows stamped, so it does not reach this line
                            ' again.
                            CCenter.ChildAccounts.Add(CreateYTDCCChildAccount(drYTDBalance, YTDBalance, bShowAccountNumber))
                        End If

                    End If
                End If

            Next

        Catch ex As Exception
            ' Any failure becomes a False result carrying the message; the groups may be partly
            ' filled at that point.
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function
    ''' <summary>
    ''' Creates the account when it first appears, carrying that period's amount in both Total and
    ''' its period list, plus the YTD balance. PeriodIndex arrives as a Decimal and is converted
    ''' with CInt. Any exception is passed on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, ByVal TotBalance As Decimal, ByVal YTDTotBalance As Decimal, ByVal bShowAccountNumber As Boolean, ByVal PeriodIndex As Decimal) As CCAccount
        Dim CCA As CCAccount = Nothing
        Try
            CCA = New CCAccount(bShowAccountNumber)
            CCA.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True)
            CCA.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
            CCA.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)

            ' ID 0 matches the single Period cost center that ParseOutData creates for every
            ' group.
            CCA.CostCenterID = 0
            CCA.Total = TotBalance
            CCA.YTDTotal = YTDTotBalance
            Dim newPeriodAmounts As New CCPeriodAmounts
            newPeriodAmounts.Total = TotBalance
            newPeriodAmounts.PeriodIndex = CInt(PeriodIndex)
            CCA.PeriodAmounts.Add(newPeriodAmounts)


        Catch ex As Exception
            Throw
        End Try
        Return CCA
    End Function
    ''' <summary>
    ''' Creates an account with YTD activity only. No period amounts are added and Total keeps its
    ''' default. Any exception is passed on to the caller.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, ByVal totBalance As Decimal, ByVal bShowAccountNumber As Boolean) As CCAccount
        Dim CCA As CCAccount = Nothing
        Try
            CCA = New CCAccount(bShowAccountNumber)
            CCA.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True)
            CCA.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
            CCA.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
            CCA.CostCenterID = 0
            CCA.YTDTotal = totBalance
        Catch ex As Exception
            Throw
        End Try
        Return CCA
    End Function


#End Region

#Region "HTML Summary"

    ''' <summary>
    ''' Renders the groups into mHTML. Without a layout definition it writes a fixed table with one
    ''' column per monthly range plus a total. With a definition it fills a DataTable of cell
    ''' strings, reorders the columns to match the definition and writes the rows. Inner failures
    ''' return False with erMsg; exceptions escaping the outer Try are logged and rethrown.
    ''' ParseOutData must have run first; otherwise the null fields raise an exception that the
    ''' inner handler turns into False.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(Reflection.MethodInfo.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim sw = Stopwatch.StartNew()
        Try
            ' These defaults serve the fixed layout. The definition branch clears all three and
            ' sets each one only if the definition names that column type.
            Dim bContainsPeriod As Boolean = True
            Dim bContainsYTD As Boolean = True
            Dim bContainsAccount As Boolean = True
            If Not mURD Is Nothing Then
                Try
                    Dim bMultiCostCenter As Boolean
                    ' The cost center count comes from the income group and is used for every
                    ' section.
                    bMultiCostCenter = (mIncome.CostCenters.Count > 1)
                    Dim dt As New DataTable
                    ' Columns in creation order: Accounts; one Period column per cost center when
                    ' there are several; PeriodTotal; the matching per-cost-center YTD columns;
                    ' YTDTotal. With one cost center that is just Accounts, PeriodTotal and
                    ' YTDTotal.
                    dt.Columns.Add("Accounts", GetType(String))
                    If bMultiCostCenter Then
                        For Each CC As CostCenter In mIncome.CostCenters
                            dt.Columns.Add("PeriodCC" & CC.CostCenterName, GetType(String))
                        Next CC
                    End If
                    dt.Columns.Add("PeriodTotal", GetType(String))
                    If bMultiCostCenter Then
                        For Each CC As CostCenter In mIncome.CostCenters
                            dt.Columns.Add("YTDCC" & CC.CostCenterName, GetType(String))
                        Next CC
                    End If
                    dt.Columns.Add("YTDTotal", GetType(String))
                    Dim arCustomColumnOrder As New ArrayList
                    ' The order of URDColumns1 after this call decides the output column order.
                    mURD.SortColumns()
                    bContainsPeriod = False
                    bContainsYTD = False
                    bContainsAccount = False
                    ' Each definition column appends matching DataTable column names to
                    ' arCustomColumnOrder: Accounts itself, every name starting with "period", or
                    ' every name starting with "ytd". Column types not handled here add nothing.
                    For Each Col As UserReportDefinition.URDCol In mURD.URDColumns1
                        Select Case Col.ColumnType
                            Case UserReportDefinition.ColumnTypes.IncomeAccounts
                                arCustomColumnOrder.Add("Accounts")
                                bContainsAccount = True
                            Case UserReportDefinition.ColumnTypes.IncomePeriods
                                bContainsPeriod = True
                                For Each dtColperiod As DataColumn In dt.Columns
                                    If dtColperiod.ColumnName.Trim.ToLower.StartsWith("period") Then
                                        arCustomColumnOrder.Add(dtColperiod.ColumnName)
                                    End If
                                Next
                            Case UserReportDefinition.ColumnTypes.IncomeYTD
                                bContainsYTD = True
                                For Each dtColYTD As DataColumn In dt.Columns
                                    If dtColYTD.ColumnName.Trim.ToLower.StartsWith("ytd") Then
                                        arCustomColumnOrder.Add(dtColYTD.ColumnName)
                                    End If
                                Next

                        End Select
                    Next
                    ' Moves the chosen columns to the front in the chosen order; columns the
                    ' definition did not name move behind them. Example with one cost center and a
                    ' definition listing YTD then Accounts: YTDTotal, Accounts, PeriodTotal.
                    For i As Integer = 0 To arCustomColumnOrder.Count - 1
                        dt.Columns.Item(dt.Columns.IndexOf(arCustomColumnOrder.Item(i))).SetOrdinal(i)
                    Next
                    Dim Html As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    Html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    Html.Append("<head><title>")
                    Html.Append(ReportTitle)
                    Html.Append("</title>")
                    Html.Append("<script language=""javascript"" type=""text/javascript""> ")
                    Html.Append("</script></head><body>")
                    ' Styles come from the definition here, instead of the inline stylesheet used
                    ' by the fixed layout.
                    Html.Append(Functions.BuildStyleSection(mURD, True, 0))
                    Html.Append("<table width = ""100%"" border = ""0"">")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                    ' Column span for the title rows: 2, plus 2 per cost center when there are
                    ' several, plus 2. That gives 4 with one cost center and 10 with three.
                    Dim iColCount As Integer = 2 + IIf(mIncome.CostCenters.Count > 1, mIncome.CostCenters.Count * 2, 0) + 2
                    Dim col1Width As String = """25%"""
                    Dim iStandardColWidth As String = """8%"""

                    Html.Append("<thead>")
                    Html.Append("<tr><td class=""header"" colspan=""")
                    Html.Append(iColCount.ToString)
                    Html.Append(""">")
                    Html.Append(ClientName)
                    Html.Append("</th></tr>")
                    Html.Append("<tr><td class=""header""  colspan=""")
                    Html.Append(iColCount.ToString)
                    Html.Append(""">")
                    Html.Append(ReportTitle)
                    Html.Append("</th></tr>")
                    Html.Append("<tr><td class=""header""  colspan=""")
                    Html.Append(iColCount.ToString)
                    Html.Append(""">")
                    Html.Append(mPostingStart.ToShortDateString)
                    Html.Append(" - ")
                    Html.Append(mPostingEnd.ToShortDateString)
                    Html.Append("</td></tr>")
                    Html.Append("<tr><td></td>")
                    Html.Append("</thead>")
                    ' The first data row carries the headings for the period and YTD blocks. It is
                    ' written out with the other DataTable rows at the end.
                    Dim drNewRow As DataRow = dt.NewRow
                    dt.Rows.Add(drNewRow)
                    Dim bPeriodHeaderAdded As Boolean = False
                    If bContainsPeriod Then
                        For Each dtColperiod As DataColumn In dt.Columns
                            If dtColperiod.ColumnName.Trim.ToLower.StartsWith("period") Then
                                If Not bPeriodHeaderAdded Then
                                    ' The first period column gets one cell spanning every period
                                    ' column: a span of 1 with a single cost center, otherwise the
                                    ' count plus one for the total. The other period columns get
                                    ' the "-|-" marker, which the output loop turns into nothing.
                                    ' Example with two cost centers: two PeriodCC columns and
                                    ' PeriodTotal, where the first spans 3 and the other two write
                                    ' no cell.
                                    drNewRow(dtColperiod.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>"
                                    bPeriodHeaderAdded = True
                                Else
                                    drNewRow(dtColperiod.ColumnName) = "-|-"
                                End If
                            End If
                        Next
                    End If
                    ' Reset so the YTD block gets its own spanning heading cell, built the same
                    ' way.
                    bPeriodHeaderAdded = False
                    If bContainsYTD Then
                        For Each dtColperiod As DataColumn In dt.Columns
                            If dtColperiod.ColumnName.Trim.ToLower.StartsWith("ytd") Then
                                If Not bPeriodHeaderAdded Then
                                    drNewRow(dtColperiod.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">Year To Date</p></td>"
                                    bPeriodHeaderAdded = True
                                Else
                                    drNewRow(dtColperiod.ColumnName) = "-|-"
                                End If
                            End If
                        Next
                    End If
                    'Column Headers for account
                    '--------------------------Income Total-----------------------------------
                    If Not AddPrimaryObjSection(mIncome, Html, _
                            col1Width, _
                            iStandardColWidth, _
                            iColCount, dt, arCustomColumnOrder, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then
                        Return False
                    End If
                    '--------------------------Net Income------------------------------------
                    If Not AddPrimaryObjSection(mExpense, Html, _
                            col1Width, _
                            iStandardColWidth, _
                            iColCount, dt, arCustomColumnOrder, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then
                        Return False
                    End If
                    ' In this branch the section and net-line helpers see mURD set and append
                    ' nothing, so the table body consists only of the DataTable rows written
                    ' below.
                    AddNetIncomeLine(Html, mIncome, mExpense, "Operating Net Income", dt)
                    ' Blank spacer row. Column 0 is whichever column the reorder placed first.
                    drNewRow = dt.NewRow
                    dt.Rows.Add(drNewRow)
                    drNewRow(0) = "<td>&nbsp;</td>"
                    ' The reserve blocks are attempted only when either reserve group has items.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        '--------------------------Reserve Income Total-----------------------------------
                        If Not AddPrimaryObjSection(mReserveIncome, Html, _
                                col1Width, _
                                iStandardColWidth, _
                                iColCount, dt, arCustomColumnOrder, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then
                            Return False
                        End If
                        '-------------------------Reserve Net Income---------------------------------
                        If Not AddPrimaryObjSection(mReserveExpense, Html, _
                                        col1Width, _
                                        iStandardColWidth, _
                                        iColCount, dt, arCustomColumnOrder, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then
                            Return False
                        End If
                        AddNetIncomeLine(Html, mReserveIncome, mReserveExpense, "Reserve Net Income", dt)
                    End If
                    drNewRow = dt.NewRow
                    dt.Rows.Add(drNewRow)
                    drNewRow(0) = "<td>&nbsp;</td>"
                    ' Like the calls above, this appends nothing while a definition is set.
                    AddTotalNetIncomeLine(Html, mIncome, mExpense, mReserveIncome, mReserveExpense, dt)

                    ' Writes every DataTable row. An empty value becomes an empty td, the "-|-"
                    ' marker becomes nothing, and any other value is already a complete cell
                    ' string and is copied as is.
                    For Each dr As DataRow In dt.Rows()
                        Html.Append("<tr>")
                        Html.Append(Chr(13) & Chr(10))
                        For Each col As System.Data.DataColumn In dt.Columns
                            Dim strFilterStr As String = xNullFunctions.sNull(dr(col.ColumnName), 0, True)
                            If strFilterStr = "" And Not strFilterStr = "-|-" Then
                                strFilterStr = "<td></td>"
                            Else
                                If strFilterStr = "-|-" Then
                                    strFilterStr = ""
                                End If
                            End If
                            Html.Append(strFilterStr)
                            ' A spacer cell follows the Accounts, PeriodTotal and YTDTotal
                            ' columns, wherever the reorder placed them.
                            If col.ColumnName.Trim.ToLower.StartsWith("accounts") Or col.ColumnName.Trim.ToLower = "periodtotal" Or col.ColumnName.Trim.ToLower = "ytdtotal" Then
                                If dt.Columns.IndexOf(col) <= dt.Columns.Count - 1 Then
                                    Html.Append("<td>&nbsp</td>")
                                End If
                            End If
                        Next
                        Html.Append("</tr>")
                        Html.Append(Chr(13) & Chr(10))
                    Next
                    Html.Append("</td></tr></table>")
                    Html.Append("</td></tr></table>")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("</body></html>")
                    ' Stored for the caller only when the whole branch completes; an exception
                    ' above leaves mHTML as it was.
                    mHTML = Html.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
            Else
                Try
                    ' Fixed layout: an inline stylesheet, then one value and spacer column pair
                    ' per monthly range, then a final total column.
                    Dim Html As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    Html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    Html.Append("<head><title>")
                    Html.Append(ReportTitle)
                    Html.Append("</title>")
                    Html.Append("<script language=""javascript"" type=""text/javascript""> ")
                    Html.Append("</script></head><body>")
                    ' Defines the classes the rows use: header for title cells, total for
                    ' top-bordered total cells, BorderAround for the boxed column headings, and
                    ' underline.
                    Html.Append("<style type=""text/css"">")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("table.headerStyle {")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("background-color: white;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("}")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("table.headerStyle th {")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
                    Html.Append("}")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("table.headerStyle td {")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                    Html.Append("}")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("table.bodyStyle {")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("background-color: white;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("}")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("table.bodyStyle th {")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    Html.Append("cellpadding:0;")
                    Html.Append("border-style:groove;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-bottom-width:2px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-top-width:0px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-right-width:0px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-left-width:0px;}")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("table.bodyStyle td.header {")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    Html.Append("}")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("table.bodyStyle td {")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("font-family:Arial;font-size:8pt;")
                    ' Asks spreadsheet programs that read this property to keep cell contents as
                    ' text.
                    Html.Append("mso-number-format:\@;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("}")
                    Html.Append("table.bodyStyle td.total {")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("font-family:Arial;font-size:8pt;")
                    Html.Append("cellpadding:0;")
                    Html.Append("border-style:groove;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-bottom-width:0px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-top-width:1px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-right-width:0px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-left-width:0px;}")
                    ' Repeats the thead rows on every printed page.
                    Html.Append("@media print {")
                    Html.Append("thead {display: table-header-group;}")
                    Html.Append("}")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    Html.Append("p.BorderAround {")
                    Html.Append("font-family:Arial;font-size:8pt;text-align:center;")
                    Html.Append("border-style:groove;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-bottom-width:2px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-top-width:1px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-right-width:2px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-left-width:1px;}")
                    Html.Append("p.underline {")
                    Html.Append("cellpadding:0;")
                    Html.Append("border-style:groove;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-bottom-width:2px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-top-width:0px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-right-width:0px;")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("border-left-width:0px;}")
                    Html.Append("</style>")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("<table width = ""100%"" border = ""0"">")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")
                    ' Each range takes a value cell and a spacer cell, plus two more columns.
                    ' Twelve ranges give 2 * 12 + 2 = 26.
                    Dim iColCount As Integer = 2 * mARDateRanges.Count + 2
                    Dim col1Width As String = """20%"""
                    ' The remaining 80% of the width is split across the ranges with
                    ' floating-point division; 4 ranges give "20%". With no ranges the division
                    ' yields an infinite Double rather than an exception.
                    Dim iStandardColWidth As String = """" & 80 / mARDateRanges.Count & "%"""
                    Html.Append("<thead>")
                    Html.Append("<tr><td class=""header"" colspan=""")
                    Html.Append(iColCount.ToString)
                    Html.Append(""">")
                    Html.Append(ClientName)
                    Html.Append("</th></tr>")
                    Html.Append("<tr><td class=""header""  colspan=""")
                    Html.Append(iColCount.ToString)
                    Html.Append(""">")
                    Html.Append(ReportTitle)
                    Html.Append("</th></tr>")
                    Html.Append("<tr><td class=""header""  colspan=""")
                    Html.Append(iColCount.ToString)
                    Html.Append(""">")
                    Html.Append(mPostingStart.ToShortDateString)
                    Html.Append(" - ")
                    Html.Append(mPostingEnd.ToShortDateString)
                    Html.Append("</td></tr>")
                    ' Heading row: an empty label cell, then each range's DateRangeString in a box
                    ' followed by an empty spacer, matching the value-plus-spacer pairs in the
                    ' body rows, and finally a Total box.
                    Html.Append("<tr><td></td>")
                    For Each DRO As DateRangeObject In mARDateRanges
                        Html.Append("<td align=""center""><p class=""BorderAround"">")
                        Html.Append(DRO.DateRangeString)
                        Html.Append("</p></td>")
                        Html.Append("<td></td>")
                    Next
                    Html.Append("<td align=""center""><p class=""BorderAround"">Total</p></td>")
                    Html.Append("</tr>")
                    Html.Append("</thead>")
                    'Column Headers for account
                    '--------------------------Income Total-----------------------------------
                    If Not AddPrimaryObjSection(mIncome, Html, _
                            col1Width, _
                            iStandardColWidth, _
                            iColCount, Nothing, Nothing, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then
                        ' A failed section stops rendering; erMsg already holds the helper's
                        ' message. dt and arColumns are passed as Nothing because this layout does
                        ' not read them.
                        Return False
                    End If
                    '--------------------------Net Income------------------------------------
                    If Not AddPrimaryObjSection(mExpense, Html, _
                            col1Width, _
                            iStandardColWidth, _
                            iColCount, Nothing, Nothing, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then
                        Return False
                    End If
                    AddNetIncomeLine(Html, mIncome, mExpense, "Operating Net Income", Nothing)
                    ' The reserve blocks, preceded by a blank row, appear only when a reserve
                    ' group has items.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        Html.Append("<tr><td>&nbsp;</td></tr>")
                        '--------------------------Reserve Income Total-----------------------------------
                        If Not AddPrimaryObjSection(mReserveIncome, Html, _
                                    col1Width, _
                                    iStandardColWidth, _
                                    iColCount, Nothing, Nothing, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then
                            Return False
                        End If
                        '-------------------------Reserve Net Income---------------------------------
                        If Not AddPrimaryObjSection(mReserveExpense, Html, _
                                        col1Width, _
                                        iStandardColWidth, _
                                        iColCount, Nothing, Nothing, bContainsAccount, bContainsPeriod, bContainsYTD, erMsg) Then
                            Return False
                        End If
                        AddNetIncomeLine(Html, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                    End If
                    ' The combined line below always includes the reserve totals, whether or not
                    ' the reserve blocks were printed.
                    Html.Append("<tr><td>&nbsp;</td></tr>")
                    AddTotalNetIncomeLine(Html, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)
                    Html.Append("</td></tr></table>")
                    Html.Append("</td></tr></table>")
                    Html.Append(Chr(13) & Chr(10))
                    Html.Append("</body></html>")
                    mHTML = Html.ToString
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

            End If

            ' Reached only when the chosen branch completes; both branches return False early on
            ' their own errors.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Writes one group's block for the fixed layout. The block has a heading row, then for each
    ''' category a title row, one row per account type with a value per range and a YTD total, and a
    ''' category total row, and finally a group total row. With a layout definition set it writes
    ''' nothing and returns True. dt, arColumns and the three bContains flags are not read. Returns
    ''' False with the message on error.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As CCPrimaryType, _
                                               ByRef HTML As StringBuilder, _
                                               ByVal col1Width As String, _
                                               ByVal standardColWid As String, _
                                               ByVal totColumnCount As Integer, _
                                               ByRef dt As DataTable, _
                                               ByRef arColumns As ArrayList, _
                                               ByVal bContainsAccount As Boolean, _
                                               ByVal bContainsPeriod As Boolean, _
                                               ByVal bContainsYTD As Boolean, _
                                               ByRef erMsg As String) As Boolean
        If mURD Is Nothing Then
            Try
                Dim bMultiCostCenter As Boolean
                bMultiCostCenter = (PrimObj.CostCenters.Count > 1)
                Dim bIsIncomeExpense As Boolean = False
                ' Names containing "income" (Income and Reserve Income) have every displayed
                ' amount multiplied by -1; the expense groups are shown as stored. Example: a
                ' stored total of -2,500.00 prints as 2,500.00 in the current culture's currency
                ' format.
                If PrimObj.Name.Trim.ToLower.Contains("income") Then
                    bIsIncomeExpense = True
                End If

                'Column Headers for account
                Html.Append("<tr>")
                Html.Append("<td align=""left"" width=")
                Html.Append(col1Width)
                Html.Append("><b>")
                Html.Append(PrimObj.Name)
                Html.Append("</b></td>")
                'column headers for account info
                '------------------------------------------------
                If bMultiCostCenter Then
                    ' Per-cost-center heading cells are written only when there are several cost
                    ' centers.
                    For Each CC As CostCenter In PrimObj.CostCenters
                        Html.Append("<th align=""right"" width=")
                        Html.Append(standardColWid)
                        Html.Append(">")
                        Html.Append(CC.CostCenterName)
                        Html.Append("</th>")
                    Next CC
                End If

                ' One blank heading cell and one narrow spacer per range, lining up with the value
                ' and spacer cells in the rows below.
                For Each DRO As DateRangeObject In mARDateRanges
                    Html.Append("<th align=""right"" width=")
                    Html.Append(standardColWid)
                    Html.Append("></th>")
                    Html.Append("<th align=""right"" width=""4px""></th>")
                Next

                ' The total heading holds the word Total only when there are several cost centers.
                Html.Append("<th width=")
                Html.Append(standardColWid)
                Html.Append(">")
                Html.Append(IIf(bMultiCostCenter, "Total", ""))
                Html.Append("</th>")
                Html.Append("<th width = ""2""></th>")

                '------------------------------YTD Period-----------------------------------------------------------------------------
                If bMultiCostCenter Then
                    For Each CC As CostCenter In PrimObj.CostCenters
                        Html.Append("<th align=""right"" width=")
                        Html.Append(standardColWid)
                        Html.Append(">")
                        Html.Append(CC.CostCenterName)
                        Html.Append("</th>")
                    Next CC
                End If
                Html.Append("<th align=""right"" width=")
                Html.Append(standardColWid)
                Html.Append(">")
                Html.Append(IIf(bMultiCostCenter, "Total", ""))
                Html.Append("</th>")
                Html.Append("</tr>")
                'details
                Dim TotCCTotal As Decimal = 0
                ' TotCCTotal is cleared for each category before its rows are summed.
                For Each cat As CCCategory In PrimObj.Categories
                    TotCCTotal = 0
                    Html.Append("<tr><td colspan=""")
                    Html.Append(totColumnCount)
                    Html.Append("""><u>")
                    Html.Append(cat.CategoryName)
                    Html.Append("</u></td></tr>")
                    '----------------This is not a balancesheet item so sort by account number-----------------------
                    cat.AccountTypes.Sort()

                    For Each at As CCAccountType In cat.AccountTypes
                        Html.Append("<tr>")
                        Html.Append("<td>")
                        Html.Append(at.ToString)
                        Html.Append("</td>")
                        TotCCTotal = 0
                        ' For each cost center and range, the account's amount is found by
                        ' AccountID. Only the first matching account is used, and a range with no
                        ' stored amount prints 0.00. TotCCTotal is reset per range, so each cell
                        ' holds that one period's amount rather than a running sum.
                        For Each cc As CostCenter In PrimObj.CostCenters
                            'sum by type
                            For Each DRO As DateRangeObject In mARDateRanges
                                TotCCTotal = 0
                                For Each CA As CCAccount In cc.ChildAccounts
                                    If CA.AccountID = at.AccountID Then
                                        Dim PeriodAmounts As CCPeriodAmounts = CA.GetPeriodAmount(mARDateRanges.IndexOf(DRO))
                                        If PeriodAmounts Is Nothing Then
                                            Exit For
                                        Else
                                            TotCCTotal += PeriodAmounts.Total
                                            Exit For
                                        End If
                                    End If
                                Next
                                Html.Append("</td>")
                                Html.Append("<td align=""right"">")
                                Html.Append(FormatCurrency(IIf(bIsIncomeExpense, TotCCTotal * -1, TotCCTotal), 2))
                                Html.Append("</td>")
                                Html.Append("<td>&nbsp</td>")
                            Next

                        Next
                        TotCCTotal = 0
                        ' YTD column: the account's YTDTotal summed across cost centers.
                        ' Per-cost-center cells are written only when there are several.
                        For Each cc As CostCenter In PrimObj.CostCenters
                            If bMultiCostCenter Then
                                Html.Append("<td align=""right"">")
                            End If
                            For Each CA As CCAccount In cc.ChildAccounts
                                If CA.AccountID = at.AccountID Then
                                    If bMultiCostCenter Then
                                        Html.Append(FormatCurrency(IIf(bIsIncomeExpense, CA.YTDTotal * -1, CA.YTDTotal), 2))
                                    End If
                                    TotCCTotal += CA.YTDTotal
                                    Exit For
                                End If
                            Next
                            Html.Append("</td>")
                        Next


                        ' The last cell of the row holds the YTD sum across all cost centers,
                        ' sign-flipped for income groups.
                        Html.Append("<td align=""right"">")
                        Html.Append(FormatCurrency(IIf(bIsIncomeExpense, TotCCTotal * -1, TotCCTotal), 2))
                        Html.Append("</td>")
                        Html.Append("</tr>")
                    Next
                    'total for type
                    Html.Append("<tr>")
                    Html.Append("<td width=")
                    Html.Append(col1Width)
                    Html.Append("><u>Total ")
                    Html.Append(cat.CategoryName)
                    Html.Append("</u></td>")
                    Dim PeriodCatTotal As Decimal = 0
                    ' Category totals per range come from the category's own per-cost-center
                    ' period totals; a missing total prints 0.00.
                    For Each CC As CostCenter In PrimObj.CostCenters
                        For Each DRO As DateRangeObject In mARDateRanges
                            PeriodCatTotal = 0
                            Dim dt1 As Decimal = 0
                            Dim PeriodCT As CCTotal = cat.GetPeriodCostCenterTotal(CC, mARDateRanges.IndexOf(DRO))
                            If Not PeriodCT Is Nothing Then
                                dt1 = PeriodCT.Total
                                PeriodCatTotal += dt1
                            End If
                            Html.Append("<td class=""total"" align=""right"">")
                            Html.Append(FormatCurrency(IIf(bIsIncomeExpense, PeriodCatTotal * -1, PeriodCatTotal), 2))
                            Html.Append("</td>")
                            Html.Append("<td></td>")
                        Next
                    Next
                    TotCCTotal = 0
                    For Each CC As CostCenter In PrimObj.CostCenters
                        If bMultiCostCenter Then
                            Html.Append("<td class=""total"" align=""right"">")
                        End If
                        Dim YTDCatTotal As Decimal = 0
                        ' YTD category total, summed over cost centers. A cost center with no
                        ' total adds nothing and shows a blank cell when several are listed.
                        Dim CT As CCTotal = cat.GetYTDCostCenterTotal(CC)
                        If Not CT Is Nothing Then
                            YTDCatTotal = CT.Total
                            If bMultiCostCenter Then
                                Html.Append(FormatCurrency(IIf(bIsIncomeExpense, YTDCatTotal * -1, YTDCatTotal), 2))
                            End If
                            TotCCTotal += YTDCatTotal
                        Else
                            If bMultiCostCenter Then
                                Html.Append("&nbsp;")
                            End If

                        End If
                        If bMultiCostCenter Then
                            Html.Append("</td>")
                        End If
                    Next
                    Html.Append("<td class=""total"" align=""right"">")
                    Html.Append(FormatCurrency(IIf(bIsIncomeExpense, TotCCTotal * -1, TotCCTotal), 2))
                    Html.Append("</td>")
                    Html.Append("</tr>")
                    ' Blank row separating categories.
                    Html.Append("<tr><td>&nbsp;</td></tr>")
                Next
                'grand total for type
                Html.Append("<tr>")
                Html.Append("<td style=""font-style:italic;"">Total ")
                Html.Append(PrimObj.Name)
                Html.Append("</td>")
                Dim PeriodPrimTotal As Decimal = 0
                ' The group total per range adds the period amounts of every account in the cost
                ' center, regardless of category. Accounts without an amount for that range add
                ' nothing.
                For Each CC As CostCenter In PrimObj.CostCenters
                    For Each DRO As DateRangeObject In mARDateRanges
                        PeriodPrimTotal = 0
                        If CC.ChildAccounts.Count > 0 Then
                            Dim subTotal As Decimal = 0
                            For Each ca As CCAccount In CC.ChildAccounts
                                Dim PeriodAmounts As CCPeriodAmounts = ca.GetPeriodAmount(mARDateRanges.IndexOf(DRO))
                                If Not PeriodAmounts Is Nothing Then
                                    subTotal += PeriodAmounts.Total
                                End If
                            Next
                            PeriodPrimTotal += subTotal
                        End If
                        Html.Append("<td align=""right"">")
                        Html.Append(FormatCurrency(IIf(bIsIncomeExpense, PeriodPrimTotal * -1, PeriodPrimTotal), 2))
                        Html.Append("</td>")
                        Html.Append("<td></td>")
                    Next
                Next
                '------------------------YTD Grand Total-------------------------------
                PeriodPrimTotal = 0
                ' YTD grand total. Cost centers without accounts are skipped, and per-cost-center
                ' cells are written only when several exist.
                For Each CC As CostCenter In PrimObj.CostCenters
                    If bMultiCostCenter Then
                        Html.Append("<td align=""right"">")
                    End If
                    If CC.ChildAccounts.Count > 0 Then
                        If bMultiCostCenter Then
                            Html.Append(FormatCurrency(IIf(bIsIncomeExpense, CC.YTDCostCenterTotal * -1, (CC.YTDCostCenterTotal)), 2))
                        End If
                        PeriodPrimTotal += CC.YTDCostCenterTotal
                    End If
                Next
                Html.Append("</td>")
                Html.Append("<td align=""right"">")
                Html.Append(FormatCurrency(IIf(bIsIncomeExpense, PeriodPrimTotal * -1, PeriodPrimTotal), 2))
                Html.Append("</td>")
                Html.Append("</tr>")
                ' Two blank rows end the group's block.
                Html.Append("<tr><td>&nbsp;</td></tr>")
                Html.Append("<tr><td>&nbsp;</td></tr>")
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If
        Return True
    End Function
    ''' <summary>
    ''' Writes a net line for an income and expense pair in the fixed layout. For each range the two
    ''' groups' period totals are added and the sum is shown negated; the YTD totals are handled the
    ''' same way. Cost centers are paired by position, so the expense group needs at least as many
    ''' cost centers as the income group. Writes nothing when a layout definition is set.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As CCPrimaryType, ByVal PrimObjExpense As CCPrimaryType, ByVal NetLabel As String, ByRef dt As DataTable)
        If mURD Is Nothing Then
            Dim bMultiCostCenter As Boolean
            Dim Total As Decimal = 0
            bMultiCostCenter = (PrimObjIncome.CostCenters.Count > 1)
            Html.Append("<tr>")
            Html.Append("<td>")
            Html.Append(NetLabel)
            Html.Append("</td>")
            'for periods within the range that is not the last column cost center by cost center for each period
            For ccCount As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim CCIncome As CostCenter = PrimObjIncome.CostCenters.Item(ccCount)
                Dim CCExpense As CostCenter = PrimObjExpense.CostCenters.Item(ccCount)
                For Each DRO As DateRangeObject In mARDateRanges
                    Dim pdTotal As Decimal = 0
                    ' Example: if the income cost center totals -1,000.00 for a range and the
                    ' expense one 600.00, the sum -400.00 prints as 400.00.
                    Dim pdConcatTotal As Decimal = CCIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(DRO)) + CCExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(DRO))
                    pdTotal += pdConcatTotal
                    Html.Append("<td class=""total"" align=""right"">")
                    Html.Append(FormatCurrency(pdTotal * -1, 2))
                    Html.Append("</td>")
                    Html.Append("<td>&nbsp;</td>")
                Next
            Next
            Dim TotTotal As Decimal = 0
            ' YTD part: per-cost-center cells only when there are several; the final cell holds
            ' the sum across all of them, negated.
            For ccCount As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim CCIncome As CostCenter = PrimObjIncome.CostCenters.Item(ccCount)
                Dim CCExpense As CostCenter = PrimObjExpense.CostCenters.Item(ccCount)
                Dim ccConcatTotal As Decimal = CCIncome.YTDCostCenterTotal + CCExpense.YTDCostCenterTotal
                TotTotal += ccConcatTotal
                If bMultiCostCenter Then
                    Html.Append("<td class=""total"" align=""right"">")
                End If
                If bMultiCostCenter Then
                    Html.Append(FormatCurrency(ccConcatTotal * -1, 2))
                End If
                If bMultiCostCenter Then
                    Html.Append("</td>")
                End If
            Next
            Html.Append("<td class=""total"" align=""right"">")
            Html.Append(FormatCurrency(TotTotal * -1, 2))
            Html.Append("</td>")
            Html.Append("</tr>")
        End If
    End Sub
    ''' <summary>
    ''' Writes the final net line, labelled mNetIncomeLabel, by adding all four groups per range and
    ''' for YTD and showing the negated sum. Cost centers are paired by position, so every group
    ''' needs at least as many cost centers as the income group. Writes nothing when a layout
    ''' definition is set.
    ''' </summary>
    Private Sub AddTotalNetIncomeLine(ByRef HTML As StringBuilder, ByVal PrimObjIncome As CCPrimaryType, ByVal PrimObjExpense As CCPrimaryType, _
                                        ByVal PrimObjResIncome As CCPrimaryType, ByVal PrimObjResExpense As CCPrimaryType, ByRef dt As DataTable)
        If mURD Is Nothing Then
            Dim bMultiCostCenter As Boolean
            Dim Total As Decimal = 0
            bMultiCostCenter = (PrimObjIncome.CostCenters.Count > 1)
            Html.Append("<tr>")
            Html.Append("<td>")
            Html.Append(mNetIncomeLabel)
            Html.Append("</td>")
            'for periods within the range that is not the last column cost center by cost center for each period
            For ccCount As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim CCIncome As CostCenter = PrimObjIncome.CostCenters.Item(ccCount)
                Dim CCExpense As CostCenter = PrimObjExpense.CostCenters.Item(ccCount)
                Dim CCResIncome As CostCenter = PrimObjResIncome.CostCenters.Item(ccCount)
                Dim CCResExpense As CostCenter = PrimObjResExpense.CostCenters.Item(ccCount)
                For Each DRO As DateRangeObject In mARDateRanges
                    Dim pdTotal As Decimal = 0
                    ' Example: income -1,000.00, expense 600.00, reserve income -200.00 and
                    ' reserve expense 50.00 add up to -550.00, which prints as 550.00.
                    Dim pdConcatTotal As Decimal = CCIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(DRO)) + CCExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(DRO)) + _
                                                        CCResIncome.PeriodCostCenterTotal(mARDateRanges.IndexOf(DRO)) + CCResExpense.PeriodCostCenterTotal(mARDateRanges.IndexOf(DRO))

                    pdTotal += pdConcatTotal
                    ' With several cost centers, each range first writes a cell for this cost
                    ' center, then a total cell with the same value, then a spacer.
                    If bMultiCostCenter Then
                        Html.Append("<td class=""total"" align=""right"">")
                    End If
                    If bMultiCostCenter Then
                        Html.Append(FormatCurrency(pdConcatTotal * -1, 2))
                    End If
                    If bMultiCostCenter Then
                        Html.Append("</td>")
                    End If
                    Html.Append("<td class=""total"" align=""right"">")
                    Html.Append(FormatCurrency(pdTotal * -1, 2))
                    Html.Append("</td>")
                    Html.Append("<td>&nbsp;</td>")
                Next
            Next
            Dim TotTotal As Decimal = 0
            ' YTD part, built like the period part: each cost center's four YTD totals are added,
            ' with per-cost-center cells only when there are several.
            For ccCount As Integer = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim CCIncome As CostCenter = PrimObjIncome.CostCenters.Item(ccCount)
                Dim CCExpense As CostCenter = PrimObjExpense.CostCenters.Item(ccCount)
                Dim CCResIncome As CostCenter = PrimObjResIncome.CostCenters.Item(ccCount)
                Dim CCResExpense As CostCenter = PrimObjResExpense.CostCenters.Item(ccCount)
                Dim ccConcatTotal As Decimal = CCIncome.YTDCostCenterTotal + CCExpense.YTDCostCenterTotal + CCResIncome.YTDCostCenterTotal + CCResExpense.YTDCostCenterTotal
                TotTotal += ccConcatTotal
                If bMultiCostCenter Then
                    Html.Append("<td class=""total"" align=""right"">")
                End If
                If bMultiCostCenter Then
                    Html.Append(FormatCurrency(ccConcatTotal * -1, 2))
                End If
                If bMultiCostCenter Then
                    Html.Append("</td>")
                End If
            Next
            ' The last cell holds the negated YTD sum over all cost centers and all four groups.
            Html.Append("<td class=""total"" align=""right"">")
            Html.Append(FormatCurrency(TotTotal * -1, 2))
            Html.Append("</td>")
            Html.Append("</tr>")
        End If
    End Sub

#End Region


End Class
