' Builds an HTML income statement for one client, showing each income, expense, reserve income and
' reserve expense account with its balance for the chosen posting range beside its balance since
' the start of the client's fiscal year. RunReport reads the client's fiscal start month, then
' loads both balance sets into one DataSet through the same stored procedure called with two date
' ranges, then calls ParseOutData and RunHTMLReport in that order. ParseOutData folds child
' accounts into their parents and files each account that has transactions and a matching type
' into one of four CCPrimaryType buckets held in fields. AddPrimaryObjSection, AddNetIncomeLine
' and AddTotalNetIncomeLine then read those buckets to write sections, totals and net lines. With
' a UserReportDefinition, rows are first built as pre-rendered cells in a DataTable whose column
' order follows that definition and rendered at the end; without one, markup is appended straight
' to a StringBuilder in a fixed layout.
Imports System.Text
Imports AlmeVo
Imports CommonClasses
Imports CaliberData.ComplexType

''' <summary>
''' Overrides ReportBase's ReportName, RunReport and RunHTMLReport; RunReport is the entry point,
''' and RunHTMLReport depends on the four bucket fields that ParseOutData fills before it runs.
''' </summary>
Public Class IncomeStatementGrouped
    Inherits ReportBase

    ''' <summary>
    ''' Holds two tables filled by RunReport: "ytdBalances" for fiscal year start to posting end and
    ''' "Balances" for the posting range. ParseOutData adds a "Used" column to the first so it can
    ''' track which YTD rows were already consumed.
    ''' </summary>
    Dim mDSBalances As DataSet
    ''' <summary>
    ''' The four buckets are recreated on every ParseOutData call, each with one cost center named
    ''' "Period". The net income lines pair cost centers by index, so all four buckets must keep the
    ''' same count and order of cost centers.
    ''' </summary>
    Dim mIncome As CCPrimaryType
    Dim mExpense As CCPrimaryType
    Dim mReserveIncome As CCPrimaryType
    Dim mReserveExpense As CCPrimaryType
    ''' <summary>
    ''' Fiscal year start month, 1 to 12; the default of 1 is overwritten by the Clients lookup in
    ''' RunReport before it is used.
    ''' </summary>
    Dim mFYMonth As Integer = 1

    ''' <summary>
    ''' Set by the constructors to the first and last second of the chosen days, so a range ending
    ''' on a date includes postings made at any time that day.
    ''' </summary>
    Dim mPostingStart As Date
    Dim mPostingEnd As Date
    Dim mbShowAccountNumber As Boolean = False

    ''' <summary>
    ''' Label of the final net line; AddTotalNetIncomeLine HTML-encodes it when writing it.
    ''' </summary>
    Dim mNetIncomeLabel As String = ""

    ''' <summary>
    ''' When Nothing, RunHTMLReport and its helpers write the fixed layout. When set, its column
    ''' list decides which columns are filled and in what order they appear.
    ''' </summary>
    Dim mURD As UserReportDefinition = Nothing

    ''' <summary>
    ''' Builds the report for the fixed layout, since mURD stays Nothing.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dPostingStart As Date, dPostingEnd As Date, sNetIncomeLabel As String, bShowAccountNumber As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatement)

        ClientID = iClientID
        ClientName = sClientName
        ReportTitle = sReportName

        ' Time parts are dropped and replaced: a start of 3/15 14:20 becomes 3/15 00:00:00, and an
        ' end of 3/31 08:00 becomes 3/31 23:59:59, so whole days are covered.
        mPostingStart = New Date(dPostingStart.Year, dPostingStart.Month, dPostingStart.Day, 0, 0, 0)
        mPostingEnd = New Date(dPostingEnd.Year, dPostingEnd.Month, dPostingEnd.Day, 23, 59, 59)
        mbShowAccountNumber = bShowAccountNumber
        mNetIncomeLabel = sNetIncomeLabel
    End Sub

    ''' <summary>
    ''' Same as the other constructor but keeps the user report definition, which switches output to
    ''' the DataTable-based layout ordered by that definition.
    ''' </summary>
    Public Sub New(_cp As CaliberData.ConnectionParameters, iClientID As Integer, sClientName As String, sReportName As String, dPostingStart As Date, dPostingEnd As Date, sNetIncomeLabel As String, bShowAccountNumber As Boolean, URD As UserReportDefinition)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.IncomeStatement)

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
    ''' Fixed identifier of this report, independent of the title passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "IncomeStatementGrouped"
        End Get
    End Property

    ''' <summary>
    ''' Loads balances, groups them and renders the page, strictly in that order. Returns False with
    ''' erMsg set when a query, the grouping or the rendering reports failure; unexpected exceptions
    ''' are logged and rethrown. The Finally block logs elapsed time in every case.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            mDSBalances = New DataSet()

            Dim sSql As String = ""
            ' The fiscal start month decides where the YTD range begins; if this lookup fails, the
            ' report stops before any balances are loaded.
            sSql = "SELECT FYStartMonth FROM Clients WHERE ClientID = " & xNullFunctions.iNull(ClientID, 1, True)
            If Not DT.SelectScalarInteger(sSql, mFYMonth, erMsg) Then
                Return False
            End If

            'PBI 4239 Need to make the FY start dynamic. Get the starting month of the FY.
            Dim ifYear As Integer = mPostingEnd.Year
            Dim ifMonth As Integer = mPostingEnd.Month
            ' If the fiscal year starts in a later month than the posting end, it began in the
            ' previous calendar year. With a July start and a posting end in March 2024, the YTD
            ' range starts 7/1/2023. With a January start it starts 1/1/2024, and with a March
            ' start it starts 3/1/2024, because equal months do not shift the year.
            If mFYMonth > mPostingEnd.Month Then
                ifYear = mPostingEnd.Year - 1
            End If
            ' The YTD lower bound is the first day of the fiscal start month at midnight. A month
            ' outside 1 to 12 from the lookup makes the Date constructor throw, which RunReport
            ' logs and rethrows.
            Dim ifDate As New Date(ifYear, mFYMonth, 1, 0, 0, 0)

            ' YTD balances use the same stored procedure as the period balances, only with the
            ' fiscal year start as the lower bound. Both result sets land in mDSBalances under the
            ' table names that ParseOutData looks up.
            sSql = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(ifDate, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True)
            If Not DT.SelectFill(sSql, "ytdBalances", mDSBalances, erMsg) Then
                Return False
            End If

            ' Period balances cover exactly the requested range. If that range starts before the
            ' fiscal year start, the YTD figures still begin at the fiscal start.
            sSql = "EXEC [LoadReportingAccountBalancesByRange] " & xNullFunctions.iNull(ClientID, 1, True) & "," & xNullFunctions.dNull(mPostingStart, 1, True) & "," & xNullFunctions.dNull(mPostingEnd, 1, True)
            If Not DT.SelectFill(sSql, "Balances", mDSBalances, erMsg) Then
                Return False
            End If

            ' Must run after both fills, because it reads both tables and adds a column to
            ' ytdBalances. It must also run before RunHTMLReport, which reads the buckets it
            ' creates.
            If Not ParseOutData(mbShowAccountNumber, erMsg) Then
                Return False
            End If

            If Not RunHTMLReport(erMsg) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            ' Exceptions are logged with method context and rethrown unchanged, so callers see the
            ' exception rather than a False return.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    ''' <summary>
    ''' Turns the raw balance rows into the four buckets in two passes. The first pass handles
    ''' accounts with a top-level period row, carrying both period and YTD totals. The second
    ''' handles YTD rows the first pass did not consume, carrying only a YTD total. Any exception
    ''' becomes erMsg and a False return.
    ''' </summary>
    Private Function ParseOutData(ByVal bShowAccountNumber As Boolean, ByRef erMsg As String) As Boolean
        Try
            mIncome = New CCPrimaryType("Income")
            mExpense = New CCPrimaryType("Expense")
            mReserveIncome = New CCPrimaryType("Reserve Income")
            mReserveExpense = New CCPrimaryType("Reserve Expense")

            ' Every bucket gets one cost center with ID 0 named "Period", and all accounts below
            ' are added to it. Because the count never exceeds one here, the cost-center columns
            ' of both layouts stay hidden.
            Dim cc As New CostCenter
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

            'define a column to know which records have been used
            mDSBalances.Tables("ytdBalances").Columns.Add("Used", GetType(Integer))

            ' A "Used" column is added to ytdBalances just before this loop, so each YTD row is
            ' counted at most once across both passes; a second call on the same DataSet throws on
            ' the duplicate column name. Only top-level period rows are visited, in SortOrder,
            ' CategoryName, AccountNumber order, and child accounts are reached through their
            ' parent.
            For Each dr As DataRow In mDSBalances.Tables("Balances").Select("ParentID = 0  OR ParentID IS NULL", "SortOrder, CategoryName, AccountNumber")
                Dim totBalance As Decimal = xNullFunctions.decNull(dr("Balance"), 0, True, Nothing)
                Dim YTDtotBalance As Decimal = 0
                Dim TransCount As Integer = xNullFunctions.iNull(dr("TransactionCount"), 0, True)
                ' Period figures of direct children are added to the parent: a parent with 100.00
                ' and children with 25.00 and -5.00 is reported as 120.00. Only one level is
                ' followed, because grandchildren carry a child's ID as ParentID.
                For Each drChild As DataRow In mDSBalances.Tables("Balances").Select("ParentID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                    totBalance += xNullFunctions.decNull(drChild("Balance"), 0, True, Nothing)
                    TransCount += xNullFunctions.iNull(drChild("TransactionCount"), 0, True)
                Next
                'get YTD balance so the YTDtotBalance be sum of period for the same accounttype
                For Each drYTD As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL AND AccountID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                    YTDtotBalance = xNullFunctions.decNull(drYTD("Balance"), 0, True, Nothing)
                    TransCount += xNullFunctions.iNull(drYTD("TransactionCount"), 0, True)
                    ' Rows consumed here are flagged so the second pass does not list the same
                    ' account again as YTD-only.
                    drYTD("Used") = 1
                    'check if any YTD balance has any childrens and include in the balance
                    For Each drChild As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                        YTDtotBalance += xNullFunctions.decNull(drChild("Balance"), 0, True, Nothing)
                        TransCount += xNullFunctions.iNull(drChild("TransactionCount"), 0, True)
                        ' YTD children are flagged as well, so the second pass sees only rows that
                        ' no parent in this pass has claimed.
                        drChild("Used") = 1
                    Next
                Next

                ' The count combines period and YTD transactions. An account with no postings in
                ' the range but some earlier in the fiscal year is therefore still listed.
                If TransCount > 0 Then
                    ' Balance sheet account types are never placed in any bucket.
                    If IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True)) = False Then

                        ' Account types matching none of the four tests leave PrimObj as Nothing,
                        ' and those accounts are left out of the report without any message.
                        Dim PrimObj As CCPrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            PrimObj = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            PrimObj = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            PrimObj = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            PrimObj = mReserveExpense
                        End If

                        If PrimObj IsNot Nothing Then
                            PrimObj.GetCategory(dr)

                            ' Takes the first cost center of the bucket. As built above, that is
                            ' the single "Period" entry, so every account of a bucket ends up in
                            ' the same list.
                            Dim CCenter As CostCenter = Nothing
                            For Each cc In PrimObj.CostCenters
                                CCenter = cc
                                Exit For
                            Next

                            If CCenter IsNot Nothing Then
                                ' Each listed account becomes one CCAccount holding both totals;
                                ' the section writers later find it again by AccountID.
                                CCenter.ChildAccounts.Add(CreateCCChildAccount(dr, totBalance, YTDtotBalance, bShowAccountNumber))
                            End If
                        End If
                    End If
                End If
            Next
            'only those missing balance accounts
            For Each dr As DataRow In mDSBalances.Tables("ytdBalances").Select("Used IS NULL", "CategoryName, AccountNumber")
                ' A child whose parent has its own YTD row is rolled into that parent instead of
                ' being listed on its own.
                If mDSBalances.Tables("ytdBalances").Select("AccountID = " & xNullFunctions.iNull(dr("ParentID"), 0, True)).Length > 0 Then
                    Continue For
                End If
                ' These are YTD rows the first pass left unflagged. They are listed with a YTD
                ' total only.
                Dim YTDtotBalance As Decimal = xNullFunctions.decNull(dr("Balance"), 0, True, Nothing)
                Dim TransCount As Integer = xNullFunctions.iNull(dr("TransactionCount"), 0, True)

                ' Children are summed one level deep, as in the first pass, into both the YTD
                ' total and the transaction count.
                For Each drChild As DataRow In mDSBalances.Tables("ytdBalances").Select("ParentID = " & xNullFunctions.iNull(dr("AccountID"), 0, True))
                    YTDtotBalance += xNullFunctions.decNull(drChild("Balance"), 0, True, Nothing)
                    TransCount += xNullFunctions.iNull(drChild("TransactionCount"), 0, True)
                Next

                ' Same filters and bucket choice as the first pass, so both passes sort accounts
                ' into groups identically.
                If TransCount > 0 Then
                    If IsBalanceSheetItem(xNullFunctions.sNull(dr("AccountType"), 0, True)) = False Then

                        Dim PrimObj As CCPrimaryType = Nothing
                        If IsIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            PrimObj = mIncome
                        ElseIf IsExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            PrimObj = mExpense
                        ElseIf IsReserveIncome(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            PrimObj = mReserveIncome
                        ElseIf IsReserveExpense(xNullFunctions.sNull(dr("AccountType"), 0, True)) Then
                            PrimObj = mReserveExpense
                        End If

                        If PrimObj IsNot Nothing Then
                            PrimObj.GetCategory(dr)

                            Dim CCenter As CostCenter = Nothing
                            For Each cc In PrimObj.CostCenters
                                CCenter = cc
                                Exit For
                            Next

                            If CCenter IsNot Nothing Then
                                ' Only YTDTotal is set on these accounts, so their period figure
                                ' is whatever a new CCAccount starts with.
                                CCenter.ChildAccounts.Add(CreateYTDCCChildAccount(dr, YTDtotBalance, bShowAccountNumber))
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            ' Any failure while grouping, including a missing table or column name, ends the
            ' report with the exception message; RunReport then returns before any HTML is built
            ' for this run.
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds an account entry carrying both period and YTD totals. A failure to read any field
    ''' from the row is passed on to the caller.
    ''' </summary>
    Private Function CreateCCChildAccount(ByVal dr As DataRow, TotBalance As Decimal, YTDTotBalance As Decimal, bShowAccountNumber As Boolean) As CCAccount
        Dim cca As CCAccount

        Try
            cca = New CCAccount(bShowAccountNumber)
            cca.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True)
            cca.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
            cca.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
            ' Cost center 0 matches the single "Period" cost center that every bucket receives in
            ' ParseOutData.
            cca.CostCenterID = 0
            cca.Total = TotBalance
            ' Both totals arrive already rolled up with the account's children by ParseOutData.
            cca.YTDTotal = YTDTotBalance
        Catch e As Exception
            Throw
        End Try

        Return cca
    End Function
    ''' <summary>
    ''' Builds an account entry for an account with only a YTD balance. A failure to read
    ''' any field from the row is passed on to the caller.
    ''' </summary>
    Private Function CreateYTDCCChildAccount(ByVal dr As DataRow, totBalance As Decimal, bShowAccountNumber As Boolean) As CCAccount
        Dim cca As CCAccount

        Try
            cca = New CCAccount(bShowAccountNumber)
            cca.AccountID = xNullFunctions.iNull(dr("AccountID"), 0, True)
            cca.AccountName = xNullFunctions.sNull(dr("AccountName"), 0, True)
            cca.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"), 0, True)
            cca.CostCenterID = 0
            ' Only the YTD figure is set; Total is never assigned here.
            cca.YTDTotal = totBalance
        Catch e As Exception
            Throw
        End Try

        Return cca
    End Function
    ''' <summary>
    ''' Writes the page into mHTML from the buckets, so ParseOutData must have run first. With a
    ''' user report definition, it fills a DataTable of pre-rendered cells and renders that table
    ''' row by row at the end; without one, it writes the fixed layout directly. Each branch catches
    ''' its own errors into erMsg and returns False, and the outer handler logs and rethrows
    ''' anything else.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            ' All three parts are shown by default; only the definition-driven branch turns them
            ' off and then back on from its column list.
            Dim bIncludeCurrentPeriod As Boolean = True
            Dim bIncludeYTD As Boolean = True
            Dim bIncludeAccounts As Boolean = True

            If mURD Is Nothing = False Then
                Try
                    ' Cost-center columns appear only when the Income bucket has more than one
                    ' cost center. With the single "Period" cost center from ParseOutData, the
                    ' table has just Accounts, PeriodTotal and YTDTotal.
                    Dim bIncludeCostCenters As Boolean = mIncome.CostCenters.Count > 1
                    Dim dt As New DataTable
                    ' Every cell of this table is a complete HTML fragment stored as text, so rows
                    ' can be filled in any order and columns reordered before anything is written.
                    ' Column names matter: the band row and the column chooser find period and YTD
                    ' columns by the "period" and "ytd" prefixes.
                    dt.Columns.Add("Accounts", GetType(String))
                    If bIncludeCostCenters Then
                        For Each cc As CostCenter In mIncome.CostCenters
                            dt.Columns.Add("PeriodCC" & cc.CostCenterName, GetType(String))
                        Next
                    End If
                    dt.Columns.Add("PeriodTotal", GetType(String))
                    If bIncludeCostCenters Then
                        For Each cc As CostCenter In mIncome.CostCenters
                            dt.Columns.Add("YTDCC" & cc.CostCenterName, GetType(String))
                        Next
                    End If
                    dt.Columns.Add("YTDTotal", GetType(String))

                    Dim ar As New ArrayList
                    ' Sorting first makes the order of URDColumns1 the order in which the columns
                    ' will be displayed.
                    mURD.SortColumns()

                    ' Only column types present in the definition turn their part back on; a
                    ' definition without an IncomeYTD entry, for example, leaves every YTD cell
                    ' unfilled.
                    bIncludeCurrentPeriod = False
                    bIncludeYTD = False
                    bIncludeAccounts = False

                    ' Each definition entry appends the matching table columns to ar. A period or
                    ' YTD entry brings all of its prefixed columns at once, in their current table
                    ' order.
                    For Each urdc As UserReportDefinition.URDCol In mURD.URDColumns1
                        Select Case urdc.ColumnType
                            Case UserReportDefinition.ColumnTypes.IncomeAccounts
                                ar.Add("Accounts")
                                bIncludeAccounts = True

                            Case UserReportDefinition.ColumnTypes.IncomePeriods
                                bIncludeCurrentPeriod = True
                                For Each dc As DataColumn In dt.Columns
                                    If dc.ColumnName.Trim.ToLower().StartsWith("period") Then
                                        ar.Add(dc.ColumnName)
                                    End If

                                Next
                            Case UserReportDefinition.ColumnTypes.IncomeYTD
                                bIncludeYTD = True
                                For Each dc As DataColumn In dt.Columns
                                    If dc.ColumnName.Trim.ToLower().StartsWith("ytd") Then
                                        ar.Add(dc.ColumnName)
                                    End If
                                Next
                        End Select
                    Next

                    ' Moves each chosen column to its position in ar: with definition order YTD,
                    ' Accounts, Period, the table becomes YTDTotal, Accounts, PeriodTotal.
                    ' Unchosen columns keep their relative order after these. Their cells are
                    ' empty except where a writer fills them regardless of the flags, such as
                    ' net-line labels.
                    For i = 0 To ar.Count - 1
                        dt.Columns.Item(dt.Columns.IndexOf(ar(i))).SetOrdinal(i)

                    Next

                    ' Page head with the HTML-encoded title; the style block comes from
                    ' BuildStyleSection called with the definition.
                    Dim sXHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sXHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sXHTML.Append("<head><title>")
                    sXHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sXHTML.Append("</title>")
                    sXHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sXHTML.Append("</script></head><body>")
                    sXHTML.Append(BuildStyleSection(mURD, True, 0))

                    sXHTML.Append("<table width = ""100%"" border = ""0"">")

                    sXHTML.Append(ControlChars.NewLine)

                    sXHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                    ' Two leading and two trailing columns, plus two per cost center when there is
                    ' more than one. With one cost center this is 4; with three it is 2 + 6 + 2 =
                    ' 10. It is used as the colspan of the title and category rows.
                    Dim totColumnCount As Integer = 2 + IIf(mIncome.CostCenters.Count > 1, (mIncome.CostCenters.Count * 2), 0) + 2 '2 = Starting empty column + Ending empty column

                    ' Widths are inserted as already-quoted attribute values, so they are
                    ' concatenated without adding quotes.
                    Dim col1Width As String = """25%"""
                    Dim standardColWid As String = """8%"""

                    sXHTML.Append("<thead>")
                    sXHTML.Append("<tr><td class=""header"" colspan=""" & totColumnCount.ToString() & """>")
                    sXHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    sXHTML.Append("</th></tr>")
                    sXHTML.Append("<tr><td class=""header""  colspan=""" & totColumnCount.ToString() & """>")
                    sXHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sXHTML.Append("</th></tr>")
                    sXHTML.Append("<tr><td class=""header""  colspan=""" & totColumnCount.ToString() & """>")
                    sXHTML.Append(mPostingStart.ToShortDateString())
                    sXHTML.Append(" - ")
                    sXHTML.Append(mPostingEnd.ToShortDateString())
                    sXHTML.Append("</td></tr>")
                    sXHTML.Append("<tr><td></td>")

                    sXHTML.Append("</thead>")

                    ' The first table row carries the date-range and Year To Date bands above the
                    ' amount columns.
                    Dim dr As DataRow = dt.NewRow()
                    dt.Rows.Add(dr)

                    Dim bAdded As Boolean = False
                    If bIncludeCurrentPeriod Then
                        For Each dc As DataColumn In dt.Columns
                            If dc.ColumnName.Trim.ToLower().StartsWith("period") Then
                                If bAdded = False Then
                                    ' The first period column gets one cell spanning all period
                                    ' columns. With one cost center the colspan is 1; with three
                                    ' it is 4, covering three cost-center columns plus
                                    ' PeriodTotal.
                                    dr(dc.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td>"
                                    bAdded = True
                                Else
                                    ' The "-|-" marker is turned into nothing by the render loop,
                                    ' so covered columns emit no cell of their own and the
                                    ' spanning cell is not pushed sideways.
                                    dr(dc.ColumnName) = "-|-"
                                End If
                            End If
                        Next
                    End If
                    ' Reset so the first YTD column gets its own spanning band cell.
                    bAdded = False
                    If bIncludeYTD Then
                        For Each dc As DataColumn In dt.Columns
                            If dc.ColumnName.Trim.ToLower().StartsWith("ytd") Then
                                If bAdded = False Then
                                    dr(dc.ColumnName) = "<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & "Year To Date" & "</p></td>"
                                    bAdded = True
                                Else
                                    dr(dc.ColumnName) = "-|-"
                                End If
                            End If
                        Next
                    End If

                    ' Sections are added in report order: Income, Expense, the operating net line,
                    ' then the reserve block, then the total net line. Each call appends rows to
                    ' dt.
                    If AddPrimaryObjSection(mIncome, sXHTML, col1Width, standardColWid, totColumnCount, dt, ar, bIncludeAccounts, bIncludeCurrentPeriod, bIncludeYTD, erMsg) = False Then
                        Return False
                    End If

                    If AddPrimaryObjSection(mExpense, sXHTML, col1Width, standardColWid, totColumnCount, dt, ar, bIncludeAccounts, bIncludeCurrentPeriod, bIncludeYTD, erMsg) = False Then
                        Return False
                    End If

                    AddNetIncomeLine(sXHTML, mIncome, mExpense, "Operating Net Income", dt)

                    ' Spacer rows write into column 0, which after reordering is whichever column
                    ' the definition placed first.
                    Dim drSpacer As DataRow = dt.NewRow
                    dt.Rows.Add(drSpacer)
                    drSpacer(0) = "<td>&nbsp;</td>"

                    ' The reserve block appears only when either reserve bucket has items, but the
                    ' total net line below always includes both reserve buckets.
                    If mReserveIncome.HasItems Or mReserveExpense.HasItems Then
                        If AddPrimaryObjSection(mReserveIncome, sXHTML, col1Width, standardColWid, totColumnCount, dt, ar, bIncludeAccounts, bIncludeCurrentPeriod, bIncludeYTD, erMsg) = False Then
                            Return False
                        End If


                        If AddPrimaryObjSection(mReserveExpense, sXHTML, col1Width, standardColWid, totColumnCount, dt, ar, bIncludeAccounts, bIncludeCurrentPeriod, bIncludeYTD, erMsg) = False Then
                            Return False
                        End If

                        AddNetIncomeLine(sXHTML, mReserveIncome, mReserveExpense, "Reserve Net Income", dt)
                    End If

                    drSpacer = dt.NewRow
                    dt.Rows.Add(drSpacer)
                    drSpacer(0) = "<td>&nbsp;</td>"

                    ' Closing line that combines all four buckets under the report's configured
                    ' label.
                    AddTotalNetIncomeLine(sXHTML, mIncome, mExpense, mReserveIncome, mReserveExpense, dt)


                    ' Rendering walks rows and columns in the reordered table order, so the
                    ' definition's column order becomes the cell order of every row.
                    For Each dr In dt.Rows
                        sXHTML.Append("<tr>")
                        sXHTML.Append(ControlChars.NewLine)

                        For Each dc As DataColumn In dt.Columns
                            Dim cellvalue As String = xNullFunctions.sNull(dr(dc.ColumnName), 0, True)
                            ' An empty cell becomes an empty td so that columns stay aligned. The
                            ' "-|-" marker emits nothing because a spanning cell to its left
                            ' already covers that position.
                            If (cellvalue = "" And cellvalue <> "-|-") Then
                                cellvalue = "<td></td>"
                            ElseIf cellvalue = "-|-" Then
                                cellvalue = ""
                            End If
                            sXHTML.Append(cellvalue)
                            ' A spacer cell follows the PeriodTotal and YTDTotal cells, separating
                            ' each block from what comes after it.
                            If dc.ColumnName.Trim.ToLower.StartsWith("Accounts") Or dc.ColumnName.Trim.ToLower = "periodtotal" Or dc.ColumnName.Trim.ToLower = "ytdtotal" Then
                                If dt.Columns.IndexOf(dc) <= dt.Columns.Count - 1 Then
                                    sXHTML.Append("<td>&nbsp</td>")
                                End If
                            End If
                        Next
                        sXHTML.Append("</tr>")
                        sXHTML.Append(ControlChars.NewLine)
                    Next


                    sXHTML.Append("</td></tr></table>")


                    sXHTML.Append("</td></tr></table>")

                    sXHTML.Append(ControlChars.NewLine)

                    sXHTML.Append("</body></html>")

                    ' The page is stored only when the whole branch succeeds; a caught exception
                    ' leaves mHTML untouched by this call.
                    mHTML = sXHTML.ToString()
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try

            Else
                ' Fixed layout: label column, period block, spacer, then YTD block, with all parts
                ' shown and an inline stylesheet instead of BuildStyleSection.
                Try
                    Dim sXHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sXHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sXHTML.Append("<head><title>")
                    sXHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sXHTML.Append("</title>")
                    sXHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sXHTML.Append("</script></head><body>")

                    ' Styles are written after the opening body tag and target the bodyStyle table
                    ' and the header, total, BorderAround and underline classes.
                    sXHTML.Append("<style type=""text/css"">")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("table.headerStyle {")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("background-color: white;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("}")
                    sXHTML.Append(ControlChars.NewLine)

                    sXHTML.Append("table.headerStyle th {")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;")
                    sXHTML.Append("}")
                    sXHTML.Append(ControlChars.NewLine)

                    sXHTML.Append("table.headerStyle td {")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:center;")
                    sXHTML.Append("}")


                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("table.bodyStyle {")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("background-color: white;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("}")
                    sXHTML.Append(ControlChars.NewLine)

                    sXHTML.Append("table.bodyStyle th {")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sXHTML.Append("cellpadding:0;")
                    sXHTML.Append("border-style:groove;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-bottom-width:2px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-top-width:0px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-right-width:0px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-left-width:0px;}")

                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("table.bodyStyle td.header {")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sXHTML.Append("}")

                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("table.bodyStyle td {")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("font-family:Arial;font-size:8pt;")
                    sXHTML.Append("mso-number-format:\@;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("}")

                    sXHTML.Append("table.bodyStyle td.total {")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("font-family:Arial;font-size:8pt;")
                    sXHTML.Append("cellpadding:0;")
                    sXHTML.Append("border-style:groove;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-bottom-width:0px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-top-width:1px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-right-width:0px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-left-width:0px;}")

                    ' In print, display: table-header-group repeats the thead rows at the top of
                    ' every printed page.
                    sXHTML.Append("@media print {")
                    sXHTML.Append("thead {display: table-header-group;}")
                    sXHTML.Append("}")

                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sXHTML.Append("p.BorderAround {")
                    sXHTML.Append("font-family:Arial;font-size:8pt;text-align:center;")
                    sXHTML.Append("border-style:groove;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-bottom-width:2px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-top-width:1px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-right-width:2px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-left-width:1px;}")

                    sXHTML.Append("p.underline {")
                    sXHTML.Append("cellpadding:0;")
                    sXHTML.Append("border-style:groove;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-bottom-width:2px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-top-width:0px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-right-width:0px;")
                    sXHTML.Append(ControlChars.NewLine)
                    sXHTML.Append("border-left-width:0px;}")

                    sXHTML.Append("</style>")
                    sXHTML.Append(ControlChars.NewLine)

                    sXHTML.Append("<table width = ""100%"" border = ""0"">")
                    sXHTML.Append(ControlChars.NewLine)

                    sXHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" border=""0"" cellspacing=""0"" cellpadding=""2"">")

                    ' Same column-count rule as in the definition-driven branch.
                    Dim totColumnCount As Integer = 2 + IIf(mIncome.CostCenters.Count > 1, (mIncome.CostCenters.Count * 2), 0) + 2 '2 = Starting empty column + Ending empty column

                    ' In this layout, the label column and each amount column are each given 30%.
                    Dim col1Width As String = """30%"""
                    Dim standardColWid As String = """30%"""

                    sXHTML.Append("<thead>")
                    sXHTML.Append("<tr><td class=""header"" colspan=""" & totColumnCount.ToString() & """>")
                    sXHTML.Append(System.Net.WebUtility.HtmlEncode(ClientName))
                    sXHTML.Append("</th></tr>")
                    sXHTML.Append("<tr><td class=""header""  colspan=""" & totColumnCount.ToString() & """>")
                    sXHTML.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
                    sXHTML.Append("</th></tr>")
                    sXHTML.Append("<tr><td class=""header""  colspan=""" & totColumnCount.ToString() & """>")
                    sXHTML.Append(mPostingStart.ToShortDateString())
                    sXHTML.Append(" - ")
                    sXHTML.Append(mPostingEnd.ToShortDateString())
                    sXHTML.Append("</td></tr>")
                    sXHTML.Append("<tr><td></td>")
                    ' Band cells are written straight into the header row: the period range over
                    ' the period block, an empty spacer cell, then Year To Date over the YTD
                    ' block, each using the same colspan rule.
                    sXHTML.Append("<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & mPostingStart.ToShortDateString & " - " & mPostingEnd.ToShortDateString & "</p></td><td></td>")
                    sXHTML.Append("<td align=""center"" colspan=""" & IIf(mIncome.CostCenters.Count = 1, 1, mIncome.CostCenters.Count + 1) & """ ><p class=""BorderAround"">" & "Year To Date" & "</p></td>")
                    sXHTML.Append("</tr>")
                    sXHTML.Append("</thead>")



                    ' No table or column list is passed; with mURD set to Nothing, the helpers
                    ' append to sXHTML and never use dt or ar.
                    If AddPrimaryObjSection(mIncome, sXHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bIncludeAccounts, bIncludeCurrentPeriod, bIncludeYTD, erMsg) = False Then
                        Return False
                    End If

                    If AddPrimaryObjSection(mExpense, sXHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bIncludeAccounts, bIncludeCurrentPeriod, bIncludeYTD, erMsg) = False Then
                        Return False
                    End If

                    AddNetIncomeLine(sXHTML, mIncome, mExpense, "Operating Net Income", Nothing)
                    ' The spacer row is written only together with the reserve block.
                    If (mReserveIncome.HasItems Or mReserveExpense.HasItems) Then
                        sXHTML.Append("<tr><td>&nbsp;</td></tr>")
                        If AddPrimaryObjSection(mReserveIncome, sXHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bIncludeAccounts, bIncludeCurrentPeriod, bIncludeYTD, erMsg) = False Then
                            Return False
                        End If

                        If AddPrimaryObjSection(mReserveExpense, sXHTML, col1Width, standardColWid, totColumnCount, Nothing, Nothing, bIncludeAccounts, bIncludeCurrentPeriod, bIncludeYTD, erMsg) = False Then
                            Return False
                        End If
                        AddNetIncomeLine(sXHTML, mReserveIncome, mReserveExpense, "Reserve Net Income", Nothing)
                    End If

                    sXHTML.Append("<tr><td>&nbsp;</td></tr>")
                    ' Always written, even when there are no reserve items, and it sums all four
                    ' buckets.
                    AddTotalNetIncomeLine(sXHTML, mIncome, mExpense, mReserveIncome, mReserveExpense, Nothing)

                    sXHTML.Append("</td></tr></table>")
                    sXHTML.Append("</td></tr></table>")

                    sXHTML.Append(ControlChars.NewLine)

                    sXHTML.Append("</body></html>")

                    mHTML = sXHTML.ToString()
                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
            End If
            Return True
        Catch ex As Exception
            ' Only exceptions raised outside the two inner Try blocks reach this handler.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Writes one bucket: a header row with its name, then for each category a name row, one row
    ''' per account, a category total row and a spacer, and finally a bucket total followed by two
    ''' spacers. With a definition, rows go into dt and cells are set only for the parts shown;
    ''' otherwise HTML is appended directly and every part is written. Returns False with erMsg on
    ''' any exception.
    ''' </summary>
    Private Function AddPrimaryObjSection(ByRef PrimObj As CCPrimaryType, ByRef HTML As StringBuilder, col1Width As String, standardColWid As String, totColumnCount As Integer, ByRef dt As DataTable, ByRef arColumns As ArrayList, bContainsAccount As Boolean, bContainsPeriod As Boolean, bContainsYTD As Boolean, ByRef erMsg As String) As Boolean

        If mURD Is Nothing = False Then
            Try
                Dim bIncludeCostCenters As Boolean = PrimObj.CostCenters.Count > 1
                ' Amounts of any bucket whose name contains "income", in any letter case, are
                ' printed with the sign flipped. A stored -1,500.00 in Income or Reserve Income
                ' shows as 1,500.00, while Expense amounts print as stored. Sums are accumulated
                ' unflipped and flipped only when formatted.
                Dim bTurnVarsNegative As Boolean = False
                If PrimObj.Name.Trim.ToLower.Contains("income") = True Then
                    bTurnVarsNegative = True
                End If
                ' Section header row; the "Total" caption is written only when cost-center columns
                ' exist, otherwise those header cells are blank.
                Dim dr As DataRow = dt.NewRow()
                dt.Rows.Add(dr)
                'Total Period. 
                If bContainsAccount Then
                    ' Cell classes use the column type names, such as IncomeAccounts,
                    ' IncomePeriods and IncomeYTD. Total cells prefix them with "total", giving
                    ' single class names such as totalIncomePeriods.
                    dr("Accounts") = "<th class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ align=""left"" width=" & col1Width & ">" & PrimObj.Name & "</th>"
                End If

                If bContainsPeriod Then
                    If bIncludeCostCenters Then
                        For Each CostCenter As CostCenter In PrimObj.CostCenters
                            dr("PeriodCC" & CostCenter.CostCenterName) = "<th class=""" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ width=" & standardColWid & ">" & CostCenter.CostCenterName & "</th>"
                        Next
                    End If
                    dr("PeriodTotal") = "<th class=""" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ width=" & standardColWid & ">" & IIf(bIncludeCostCenters, "Total", "") & "</th>"
                End If
                If bContainsYTD Then
                    If bIncludeCostCenters Then
                        For Each CostCenter As CostCenter In PrimObj.CostCenters
                            dr("YTDCC" & CostCenter.CostCenterName) = "<th class=""" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ width=" & standardColWid & ">" & CostCenter.CostCenterName & "</th>"
                        Next
                    End If
                    dr("YTDTotal") = "<th class=""" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ width=" & standardColWid & ">" & IIf(bIncludeCostCenters, "Total", "") & "</th>"
                End If

                Dim CatTotal As Decimal = 0
                For Each Category As CCCategory In PrimObj.Categories
                    dr = dt.NewRow
                    dt.Rows.Add(dr)
                    CatTotal = 0
                    If bContainsAccount Then
                        ' The category name row spans the full table width, and the name is
                        ' HTML-encoded.
                        dr("Accounts") = "<td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ colspan=""" & totColumnCount & """ width=""" & col1Width & """>" & System.Net.WebUtility.HtmlEncode(Category.CategoryName) & "</td>"
                    End If
                    ' Sorting changes the category's own list, so its accounts stay in this order
                    ' for any later use of the category.
                    Category.AccountTypes.Sort()
                    For Each AcctType As CCAccountType In Category.AccountTypes
                        dr = dt.NewRow
                        dt.Rows.Add(dr)
                        If bContainsAccount Then
                            dr("Accounts") = "<td class=""" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>" & System.Net.WebUtility.HtmlEncode(AcctType.ToString) & "</td>"
                        End If
                        CatTotal = 0
                        ' For each cost center, only the first account with this AccountID counts,
                        ' because of the Exit For. The amounts from all cost centers add up to the
                        ' PeriodTotal cell; with one cost center, the total equals that account's
                        ' Total.
                        For Each cc As CostCenter In PrimObj.CostCenters
                            For Each ca As CCAccount In cc.ChildAccounts
                                If ca.AccountID = AcctType.AccountID Then
                                    CatTotal = CatTotal + ca.Total
                                    If bIncludeCostCenters AndAlso bContainsPeriod Then
                                        dr("PeriodCC" & cc.CostCenterName) = "<td class=""" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, ca.Total * -1, ca.Total), 2) & "</td>"
                                    End If

                                    Exit For
                                End If
                            Next
                        Next

                        If bContainsPeriod Then
                            dr("PeriodTotal") = "<td class=""" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2) & "</td>"
                        End If

                        ' CatTotal is reused for the account's YTD sum, so it must be reset here
                        ' before the second scan.
                        CatTotal = 0
                        For Each cc As CostCenter In PrimObj.CostCenters
                            For Each ca As CCAccount In cc.ChildAccounts
                                If ca.AccountID = AcctType.AccountID Then
                                    CatTotal = CatTotal + ca.YTDTotal
                                    If bIncludeCostCenters AndAlso bContainsYTD Then
                                        dr("YTDCC" & cc.CostCenterName) = "<td class=""" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, ca.YTDTotal * -1, ca.YTDTotal), 2) & "</td>"
                                    End If
                                    Exit For
                                End If
                            Next
                        Next
                        If bContainsYTD Then
                            dr("YTDTotal") = "<td class=""" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2) & "</td>"
                        End If
                    Next

                    ' Category totals come from the category's per-cost-center totals rather than
                    ' from re-adding the account rows. A cost center without a total gets a blank
                    ' cell and adds nothing.
                    dr = dt.NewRow
                    dt.Rows.Add(dr)
                    If bContainsAccount Then
                        dr("Accounts") = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """ width=" & col1Width & ">Total " & System.Net.WebUtility.HtmlEncode(Category.CategoryName) & "</td>"
                    End If
                    CatTotal = 0
                    Dim YTDCatTotal As Decimal = 0
                    For Each cc As CostCenter In PrimObj.CostCenters
                        Dim ccbTotal As Decimal = 0

                        Dim ct As CCTotal = Category.GetCostCenterTotal(cc)
                        If ct IsNot Nothing Then
                            ccbTotal = ct.Total
                            If bIncludeCostCenters And bContainsPeriod Then
                                dr("PeriodCC" & cc.CostCenterName) = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, ccbTotal * -1, ccbTotal), 2) & "</td>"
                            End If
                            CatTotal = CatTotal + ccbTotal
                        Else
                            If bIncludeCostCenters And bContainsPeriod Then
                                dr("PeriodCC" & cc.CostCenterName) = "<td>&nbsp;</td>"
                            End If
                        End If

                    Next
                    If bContainsPeriod Then
                        dr("PeriodTotal") = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2) & "</td>"
                    End If
                    CatTotal = 0
                    For Each cc As CostCenter In PrimObj.CostCenters
                        Dim ccYTDTotal As Decimal = 0

                        Dim ct As CCTotal = Category.GetYTDCostCenterTotal(cc)
                        If ct IsNot Nothing Then
                            ccYTDTotal = ct.Total
                            If bIncludeCostCenters And bContainsYTD Then
                                dr("YTDCC" & cc.CostCenterName) = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, ccYTDTotal * -1, ccYTDTotal), 2) & "</td>"
                            End If
                            YTDCatTotal = YTDCatTotal + ccYTDTotal
                        Else
                            If bIncludeCostCenters And bContainsYTD Then
                                dr("YTDCC" & cc.CostCenterName) = "<td>&nbsp;</td>"
                            End If
                        End If

                    Next
                    If bContainsYTD Then
                        dr("YTDTotal") = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, YTDCatTotal * -1, YTDCatTotal), 2) & "</td>"
                    End If

                    ' The spacer writes column 0, which is whatever column the definition put
                    ' first.
                    dr = dt.NewRow
                    dt.Rows.Add(dr)
                    dr(0) = "<td>&nbsp;</td>"


                Next
                ' Bucket totals add CostCenterTotal and YTDCostCenterTotal of each cost center
                ' that holds accounts. An empty bucket therefore shows a zero amount in both
                ' totals.
                dr = dt.NewRow
                dt.Rows.Add(dr)
                If bContainsAccount Then
                    dr("Accounts") = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeAccounts.ToString & """>Total " & PrimObj.Name & "</td>"
                End If
                CatTotal = 0
                For Each CostCenter As CostCenter In PrimObj.CostCenters
                    If CostCenter.ChildAccounts.Count > 0 Then
                        If bIncludeCostCenters And bContainsPeriod Then
                            dr("PeriodCC" & CostCenter.CostCenterName) = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, CostCenter.CostCenterTotal() * -1, CostCenter.CostCenterTotal()), 2) & "</td>"
                        End If
                        CatTotal = CatTotal + CostCenter.CostCenterTotal()
                    End If
                Next
                If bContainsPeriod Then
                    dr("PeriodTotal") = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomePeriods.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2) & "</td>"
                End If
                CatTotal = 0
                For Each CostCenter As CostCenter In PrimObj.CostCenters
                    If CostCenter.ChildAccounts.Count > 0 Then
                        If bIncludeCostCenters And bContainsYTD Then
                            dr("YTDCC" & CostCenter.CostCenterName) = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, CostCenter.YTDCostCenterTotal() * -1, CostCenter.YTDCostCenterTotal()), 2) & "</td>"
                        End If
                        CatTotal = CatTotal + CostCenter.YTDCostCenterTotal()
                    End If
                Next
                If bContainsYTD Then
                    dr("YTDTotal") = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" & FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2) & "</td>"
                End If

                ' Two spacer rows separate this bucket from the next section.
                dr = dt.NewRow
                dt.Rows.Add(dr)
                dr(0) = "<td>&nbsp;</td>"
                dr = dt.NewRow
                dt.Rows.Add(dr)
                dr(0) = "<td>&nbsp;</td>"

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Else
            ' Fixed-layout version of the same rows, appended to HTML; dt and arColumns are not
            ' used here.
            Try
                Dim bIncludeCostCenters As Boolean = PrimObj.CostCenters.Count > 1
                Dim bTurnVarsNegative As Boolean = False
                If PrimObj.Name.Trim.ToLower.Contains("income") = True Then
                    bTurnVarsNegative = True
                End If
                ' Header row: the bold bucket name, optional cost-center captions and a Total or
                ' blank caption for the period block, a 2-wide spacer, then the same for the YTD
                ' block.
                HTML.Append("<tr>")
                HTML.Append("<td align=""left"" width=")
                HTML.Append(col1Width)
                HTML.Append("><b>")
                HTML.Append(PrimObj.Name)
                HTML.Append("</b></td>")
                If bIncludeCostCenters Then
                    For Each CostCenter As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=")
                        HTML.Append(standardColWid)
                        HTML.Append(">")
                        HTML.Append(CostCenter.CostCenterName)
                        HTML.Append("</th>")
                    Next
                End If
                HTML.Append("<th width=")
                HTML.Append(standardColWid)
                HTML.Append(">")
                HTML.Append(IIf(bIncludeCostCenters, "Total", ""))
                HTML.Append("</th>")

                HTML.Append("<th width = ""2""></th>")

                If bIncludeCostCenters Then
                    For Each CostCenter As CostCenter In PrimObj.CostCenters
                        HTML.Append("<th align=""right"" width=")
                        HTML.Append(standardColWid)
                        HTML.Append(">")
                        HTML.Append(CostCenter.CostCenterName)
                        HTML.Append("</th>")
                    Next
                End If
                HTML.Append("<th align=""right"" width=")
                HTML.Append(standardColWid)
                HTML.Append(">")
                HTML.Append(IIf(bIncludeCostCenters, "Total", ""))
                HTML.Append("</th>")
                HTML.Append("</tr>")

                Dim CatTotal As Decimal = 0
                For Each Category As CCCategory In PrimObj.Categories
                    CatTotal = 0
                    ' The category name row spans all columns and is underlined.
                    HTML.Append("<tr><td colspan=""" & totColumnCount.ToString() & """><u>")
                    HTML.Append(System.Net.WebUtility.HtmlEncode(Category.CategoryName))
                    HTML.Append("</u></td></tr>")
                    Category.AccountTypes.Sort()
                    For Each AcctType As CCAccountType In Category.AccountTypes
                        HTML.Append("<tr>")
                        HTML.Append("<td>")
                        HTML.Append(System.Net.WebUtility.HtmlEncode(AcctType.ToString()))
                        HTML.Append("</td>")
                        CatTotal = 0
                        ' Per-cost-center amounts are written only when there is more than one
                        ' cost center. The sum over all cost centers goes to the total cell after
                        ' this loop in every case.
                        For Each CostCenter As CostCenter In PrimObj.CostCenters
                            If bIncludeCostCenters Then
                                HTML.Append("<td align=""right"">")
                            End If
                            For Each ca As CCAccount In CostCenter.ChildAccounts
                                If ca.AccountID = AcctType.AccountID Then
                                    If bIncludeCostCenters Then
                                        HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, ca.Total * -1, ca.Total), 2))
                                    End If
                                    CatTotal = CatTotal + ca.Total
                                    Exit For
                                End If
                            Next
                            HTML.Append("</td>")
                        Next
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2))
                        HTML.Append("</td>")
                        ' Spacer cell between the period total and the YTD block, matching the
                        ' header's spacer column.
                        HTML.Append("<td>&nbsp</td>")
                        CatTotal = 0
                        For Each CostCenter As CostCenter In PrimObj.CostCenters
                            If bIncludeCostCenters Then
                                HTML.Append("<td align=""right"">")
                            End If
                            For Each ca As CCAccount In CostCenter.ChildAccounts
                                If ca.AccountID = AcctType.AccountID Then
                                    If bIncludeCostCenters Then
                                        HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, ca.YTDTotal * -1, ca.YTDTotal), 2))
                                    End If
                                    CatTotal = CatTotal + ca.YTDTotal
                                    Exit For
                                End If
                            Next
                            HTML.Append("</td>")
                        Next
                        HTML.Append("<td align=""right"">")
                        HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2))
                        HTML.Append("</td>")

                        HTML.Append("</tr>")
                    Next


                    ' Category total row: the period part comes from GetCostCenterTotal and the
                    ' YTD part from GetYTDCostCenterTotal, and missing totals add nothing.
                    HTML.Append("<tr>")
                    HTML.Append("<td width=")
                    HTML.Append(col1Width)
                    HTML.Append("><u>Total ")
                    HTML.Append(System.Net.WebUtility.HtmlEncode(Category.CategoryName))
                    HTML.Append("</u></td>")
                    CatTotal = 0
                    Dim YTDCatTotal As Decimal = 0
                    For Each CostCenter As CostCenter In PrimObj.CostCenters
                        If bIncludeCostCenters Then
                            HTML.Append("<td class=""total"" align=""right"">")
                        End If

                        Dim ccbTotal As Decimal = 0
                        Dim ct As CCTotal = Category.GetCostCenterTotal(CostCenter)
                        If ct IsNot Nothing Then
                            ccbTotal = ct.Total
                            If bIncludeCostCenters Then
                                HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, ccbTotal * -1, ccbTotal), 2))
                            End If

                            CatTotal = CatTotal + ccbTotal
                        Else
                            If bIncludeCostCenters Then
                                HTML.Append("&nbsp;")
                            End If
                        End If
                        If bIncludeCostCenters Then
                            HTML.Append("</td>")
                        End If

                    Next
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2))
                    HTML.Append("</td>")

                    HTML.Append("<td></td>")
                    CatTotal = 0
                    For Each CostCenter As CostCenter In PrimObj.CostCenters
                        If bIncludeCostCenters Then
                            HTML.Append("<td class=""total"" align=""right"">")
                        End If
                        Dim ccYTDTotal As Decimal = 0
                        Dim ct As CCTotal = Category.GetYTDCostCenterTotal(CostCenter)
                        If ct IsNot Nothing Then
                            ccYTDTotal = ct.Total
                            If bIncludeCostCenters Then
                                HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, ccYTDTotal * -1, ccYTDTotal), 2))
                            End If

                            YTDCatTotal = YTDCatTotal + ccYTDTotal
                        Else
                            If bIncludeCostCenters Then
                                HTML.Append("&nbsp;")
                            End If
                        End If
                        If bIncludeCostCenters Then
                            HTML.Append("</td>")
                        End If

                    Next
                    HTML.Append("<td class=""total"" align=""right"">")
                    HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, YTDCatTotal * -1, YTDCatTotal), 2))
                    HTML.Append("</td>")
                    HTML.Append("</tr>")
                    HTML.Append("<tr><td>&nbsp;</td></tr>")
                Next

                ' Bucket total row in italics, summing the cost centers that hold accounts, with
                ' the period and YTD sums separated by an empty cell.
                CatTotal = 0
                HTML.Append("<tr>")
                HTML.Append("<td style=""font-style:italic;"">")
                HTML.Append("Total ")
                HTML.Append(PrimObj.Name)
                HTML.Append("</td>")
                For Each CostCenter As CostCenter In PrimObj.CostCenters
                    If bIncludeCostCenters Then
                        HTML.Append("<td align=""right"">")
                    End If
                    If CostCenter.ChildAccounts.Count > 0 Then
                        If bIncludeCostCenters Then
                            HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, CostCenter.CostCenterTotal() * -1, CostCenter.CostCenterTotal()), 2))
                        End If
                        CatTotal = CatTotal + CostCenter.CostCenterTotal()
                    End If
                Next
                HTML.Append("</td>")
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2))
                HTML.Append("</td>")

                HTML.Append("<td></td>")
                CatTotal = 0
                For Each CostCenter As CostCenter In PrimObj.CostCenters
                    If bIncludeCostCenters Then
                        HTML.Append("<td align=""right"">")
                    End If
                    If CostCenter.ChildAccounts.Count > 0 Then
                        If bIncludeCostCenters Then
                            HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, CostCenter.YTDCostCenterTotal() * -1, CostCenter.YTDCostCenterTotal()), 2))
                        End If
                        CatTotal = CatTotal + CostCenter.YTDCostCenterTotal()
                    End If
                Next
                HTML.Append("</td>")
                HTML.Append("<td align=""right"">")
                HTML.Append(FormatCurrency(IIf(bTurnVarsNegative, CatTotal * -1, CatTotal), 2))
                HTML.Append("</td>")
                HTML.Append("</tr>")
                HTML.Append("<tr><td>&nbsp;</td></tr>")

                ' Second spacer row before the next section.
                HTML.Append("<tr><td>&nbsp;</td></tr>")
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Writes one net line for a pair of buckets: income plus expense per cost center, printed
    ''' negated. Cost centers are matched by position, so both buckets need the same number of cost
    ''' centers in the same order, which the single "Period" cost center from ParseOutData provides.
    ''' </summary>
    Private Sub AddNetIncomeLine(ByRef HTML As StringBuilder, PrimObjIncome As CCPrimaryType, PrimObjExpense As CCPrimaryType, NetLabel As String, ByRef dt As DataTable)

        If mURD Is Nothing = False Then
            Dim IncomeTotal As Decimal = 0
            Dim bIncludeCostCenters As Boolean = PrimObjIncome.CostCenters.Count > 1
            Dim dr As DataRow = dt.NewRow
            dt.Rows.Add(dr)
            ' The label goes into the Accounts column even when the definition hides accounts; the
            ' column still exists, and only its position changes.
            dr("Accounts") = "<td>" & NetLabel & "</td>"
            For i = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim CostCenterINC As CostCenter = PrimObjIncome.CostCenters(i)
                Dim CostCenterEXP As CostCenter = PrimObjExpense.CostCenters(i)

                ' Income and expense totals are added and the sum is negated for display: income
                ' -10,000.00 and expense 7,000.00 give -3,000.00, printed as 3,000.00.
                Dim ChildTotal As Decimal = CostCenterINC.CostCenterTotal() + CostCenterEXP.CostCenterTotal()
                IncomeTotal = IncomeTotal + ChildTotal

                If bIncludeCostCenters Then
                    dr("PeriodCC" & CostCenterEXP.CostCenterName) = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomePeriods & """ align=""right"">" +
                        FormatCurrency(ChildTotal * -1, 2) +
                        "</td>"
                End If
            Next
            ' The overall period net is the sum of the per-cost-center nets, negated in the same
            ' way.
            dr("PeriodTotal") = "<td class=""total"" align=""right"">" + FormatCurrency(IncomeTotal * -1, 2) + "</td>"

            IncomeTotal = 0
            For i = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim CostCenterINC As CostCenter = PrimObjIncome.CostCenters(i)
                Dim CostCenterEXP As CostCenter = PrimObjExpense.CostCenters(i)

                Dim ChildYTDTotal As Decimal = CostCenterINC.YTDCostCenterTotal + CostCenterEXP.YTDCostCenterTotal
                IncomeTotal = IncomeTotal + ChildYTDTotal

                If bIncludeCostCenters Then
                    dr("YTDCC" & CostCenterEXP.CostCenterName) = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeYTD & """ align=""right"">" +
                        FormatCurrency(ChildYTDTotal, 2) +
                        "</td>"
                End If
            Next
            ' YTD net total, negated like the period total.
            dr("YTDTotal") = "<td class=""total" & UserReportDefinition.ColumnTypes.IncomeYTD.ToString & """ align=""right"">" +
               FormatCurrency(IncomeTotal * -1, 2) +
               "</td>"

            ' The definition-driven row is complete; the code below writes the fixed layout only.
            Exit Sub
        End If

        ' Fixed layout: label, optional cost-center nets, period net, spacer, then the YTD
        ' equivalents.
        Dim Total As Decimal = 0
        Dim bIncludeCostCenters2 As Boolean = PrimObjIncome.CostCenters.Count > 1
        HTML.Append("<tr>")
        HTML.Append("<td>")
        HTML.Append(NetLabel)
        HTML.Append("</td>")
        For i = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim CostCenterINC As CostCenter = PrimObjIncome.CostCenters(i)
            Dim CostCenterEXP As CostCenter = PrimObjExpense.CostCenters(i)

            Dim ChildTotal As Decimal = CostCenterINC.CostCenterTotal() + CostCenterEXP.CostCenterTotal()
            Total = Total + ChildTotal

            If bIncludeCostCenters2 Then
                HTML.Append("<td class=""total"" align=""right"">")
            End If

            If bIncludeCostCenters2 Then
                HTML.Append(FormatCurrency(ChildTotal * -1, 2))
            End If

            If bIncludeCostCenters2 Then
                HTML.Append("</td>")
            End If

        Next
        HTML.Append("<td class=""total"" align=""right"">")
        HTML.Append(FormatCurrency(Total * -1, 2))
        HTML.Append("</td>")

        ' Spacer cell aligned with the spacer column between the period and YTD blocks.
        HTML.Append("<td>&nbsp;</td>")

        ' Reset so the YTD net starts from zero.
        Total = 0
        For i = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim CostCenterINC As CostCenter = PrimObjIncome.CostCenters(i)
            Dim CostCenterEXP As CostCenter = PrimObjExpense.CostCenters(i)

            Dim ChildYTDTotal As Decimal = CostCenterINC.YTDCostCenterTotal + CostCenterEXP.YTDCostCenterTotal
            Total = Total + ChildYTDTotal

            If bIncludeCostCenters2 Then
                HTML.Append("<td class=""total"" align=""right"">")

            End If

            If bIncludeCostCenters2 Then
                HTML.Append(FormatCurrency(ChildYTDTotal * -1, 2))
            End If

            If bIncludeCostCenters2 Then
                HTML.Append("</td>")
            End If

        Next
        HTML.Append("<td class=""total"" align=""right"">")
        HTML.Append(FormatCurrency(Total * -1, 2))
        HTML.Append("</td>")


        HTML.Append("</tr>")
    End Sub

    ' The title of the net income line is a parameter of the report (mNetIncomeLabel).
    Private Sub AddTotalNetIncomeLine(ByRef HTML As StringBuilder, PrimObjIncome As CCPrimaryType, PrimObjExpense As CCPrimaryType, PrimObjResIncome As CCPrimaryType, PrimObjResExpense As CCPrimaryType, ByRef dt As DataTable)

        ' Adds the four buckets per cost center, matched by position, and prints the sum negated
        ' as the overall net line. The reserve buckets are always included, so their cost-center
        ' lists must be at least as long as Income's even when they hold no accounts. ParseOutData
        ' gives each bucket exactly one.
        If mURD Is Nothing = False Then
            Dim IncomeTotal As Decimal = 0
            Dim bIncludeCostCenters As Boolean = PrimObjIncome.CostCenters.Count > 1
            Dim dr As DataRow = dt.NewRow
            dt.Rows.Add(dr)
            dr("Accounts") = "<td>" & System.Net.WebUtility.HtmlEncode(mNetIncomeLabel) & "</td>"
            For i = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim CostCenterINC As CostCenter = PrimObjIncome.CostCenters(i)
                Dim CostCenterEXP As CostCenter = PrimObjExpense.CostCenters(i)
                Dim costCenterResIncome As CostCenter = PrimObjResIncome.CostCenters(i)
                Dim costCenterResExpense As CostCenter = PrimObjResExpense.CostCenters(i)

                ' Example: income -10,000.00, expense 7,000.00, reserve income -500.00 and reserve
                ' expense 200.00 add up to -3,300.00, shown as 3,300.00.
                Dim ChildTotal As Decimal = CostCenterINC.CostCenterTotal() + CostCenterEXP.CostCenterTotal() + costCenterResIncome.CostCenterTotal() + costCenterResExpense.CostCenterTotal()
                IncomeTotal = IncomeTotal + ChildTotal

                If bIncludeCostCenters Then
                    ' Cost-center columns are keyed by the Income bucket's cost-center names,
                    ' which the other buckets share by position.
                    dr("PeriodCC" & CType(PrimObjIncome.CostCenters(i), CostCenter).CostCenterName) = "<td class=""total"" align=""right"">" +
                        FormatCurrency(ChildTotal * -1, 2) +
                        "</td>"
                End If
            Next
            dr("PeriodTotal") = "<td class=""total"" align=""right"">" + FormatCurrency(IncomeTotal * -1, 2) + "</td>"

            IncomeTotal = 0
            For i = 0 To PrimObjIncome.CostCenters.Count - 1
                Dim CostCenterINC As CostCenter = PrimObjIncome.CostCenters(i)
                Dim CostCenterEXP As CostCenter = PrimObjExpense.CostCenters(i)
                Dim costcenterInRes As CostCenter = PrimObjResIncome.CostCenters(i)
                Dim costCenterExRes As CostCenter = PrimObjResExpense.CostCenters(i)


                Dim ChildYTDTotal As Decimal = CostCenterINC.YTDCostCenterTotal + CostCenterEXP.YTDCostCenterTotal + costcenterInRes.YTDCostCenterTotal + costCenterExRes.YTDCostCenterTotal
                IncomeTotal = IncomeTotal + ChildYTDTotal

                If bIncludeCostCenters Then
                    dr("YTDCC" & CType(PrimObjIncome.CostCenters(i), CostCenter).CostCenterName) = "<td class=""total"" align=""right"">" +
                        FormatCurrency(ChildYTDTotal, 2) +
                        "</td>"
                End If
            Next
            dr("YTDTotal") = "<td class=""total"" align=""right"">" +
               FormatCurrency(IncomeTotal * -1, 2) +
               "</td>"

            ' The definition-driven row is done; the fixed layout follows.
            Exit Sub
        End If
        ' The fixed layout mirrors AddNetIncomeLine but uses the encoded mNetIncomeLabel and sums
        ' all four buckets.
        Dim Total As Decimal = 0
        Dim bIncludeCostCenters2 As Boolean = PrimObjIncome.CostCenters.Count > 1
        HTML.Append("<tr>")
        HTML.Append("<td>")
        HTML.Append(System.Net.WebUtility.HtmlEncode(mNetIncomeLabel))
        HTML.Append("</td>")
        For i = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim CostCenterINC As CostCenter = PrimObjIncome.CostCenters(i)
            Dim CostCenterEXP As CostCenter = PrimObjExpense.CostCenters(i)
            Dim costCenterResIncome As CostCenter = PrimObjResIncome.CostCenters(i)
            Dim costCenterResExpense As CostCenter = PrimObjResExpense.CostCenters(i)

            Dim ChildTotal As Decimal = CostCenterINC.CostCenterTotal() + CostCenterEXP.CostCenterTotal() + costCenterResIncome.CostCenterTotal() + costCenterResExpense.CostCenterTotal()
            Total = Total + ChildTotal

            If bIncludeCostCenters2 Then
                HTML.Append("<td class=""total"" align=""right"">")
            End If

            If bIncludeCostCenters2 Then
                HTML.Append(FormatCurrency(ChildTotal * -1, 2))
            End If

            If bIncludeCostCenters2 Then
                HTML.Append("</td>")
            End If

        Next
        HTML.Append("<td class=""total"" align=""right"">")
        HTML.Append(FormatCurrency(Total * -1, 2))
        HTML.Append("</td>")

        ' Spacer cell between the period and YTD blocks.
        HTML.Append("<td>&nbsp;</td>")

        Total = 0
        For i = 0 To PrimObjIncome.CostCenters.Count - 1
            Dim CostCenterINC As CostCenter = PrimObjIncome.CostCenters(i)
            Dim CostCenterEXP As CostCenter = PrimObjExpense.CostCenters(i)
            Dim costcenterInRes As CostCenter = PrimObjResIncome.CostCenters(i)
            Dim costCenterExRes As CostCenter = PrimObjResExpense.CostCenters(i)

            Dim ChildYTDTotal As Decimal = CostCenterINC.YTDCostCenterTotal + CostCenterEXP.YTDCostCenterTotal + costcenterInRes.YTDCostCenterTotal + costCenterExRes.YTDCostCenterTotal
            Total = Total + ChildYTDTotal

            If bIncludeCostCenters2 Then
                HTML.Append("<td class=""total"" align=""right"">")

            End If

            If bIncludeCostCenters2 Then
                HTML.Append(FormatCurrency(ChildYTDTotal * -1, 2))
            End If

            If bIncludeCostCenters2 Then
                HTML.Append("</td>")
            End If

        Next
        HTML.Append("<td class=""total"" align=""right"">")
        ' The final YTD net, negated like the period net of this line.
        HTML.Append(FormatCurrency(Total * -1, 2))
        HTML.Append("</td>")


        HTML.Append("</tr>")
    End Sub


End Class
