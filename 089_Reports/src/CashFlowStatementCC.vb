' Builds a cash flow report as one HTML page, with one section for each selected cost center. The
' constructors store the client, accounts, dates and cost centers, and they widen the dates to
' whole days. RunReport then calls a stored procedure once for each cost center and account pair,
' and merges every result into one shared "Balances" table in mDS. Finally it calls RunHTMLReport,
' which reads that table to write each section's opening cash, per-account rows, net change and
' closing cash into mHTML. RunHTMLReport depends on RunReport having filled mDS first.
Imports AlmeVo
Imports LoggingService

Public Class CashFlowStatementCC
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' Account IDs to query. RunReport adds 0 to this same ArrayList when it is empty, so the
    ''' caller's list is changed too.
    ''' </summary>
    Private mArAccountIDs As ArrayList
    ''' <summary>
    ''' Chart of accounts filled by LoadGLAccounts; RunHTMLReport looks rows up here by AccountID to
    ''' find inactive accounts.
    ''' </summary>
    Private mArAccounts As New List(Of GLAccount)
    Private mStartDate As Date
    Private mEndDate As Date
    ''' <summary>
    ''' Cost centers to report, each with an ID used as a query parameter and Text used in the
    ''' section title.
    ''' </summary>
    Private mCostCenters As List(Of SharedObjects.ComboObj)
    ''' <summary>
    ''' When False, accounts and whole cost centers whose beginning and ending balances are both
    ''' zero are left out of the page.
    ''' </summary>
    Private mIncludeZero As Boolean = False
    ''' <summary>
    ''' Collects the "Balances" rows from every stored-procedure call; RunReport writes it and
    ''' RunHTMLReport reads it.
    ''' </summary>
    Private mDS As DataSet


    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "CashFlowStatementCC"
        End Get
    End Property

    ''' <summary>
    ''' Keeps the report inputs and widens the date range to cover whole days; nothing is queried
    ''' until RunReport.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal lCostCenterIDs As List(Of SharedObjects.ComboObj), ByVal bIncludeZero As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CashFlowStatementCC)
        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ReportTitle = "Cash Flow Statement"
        ' Drops the time of day so the range starts at midnight; a start of 3:15 PM becomes
        ' 12:00:00 AM on the same date.
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        ' Moves the end to 23:59:59 on the same date, so activity during the last day falls inside
        ' the range even if the caller passed a time such as 9:00 AM.
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)

        mCostCenters = lCostCenterIDs
        mIncludeZero = bIncludeZero
    End Sub
    ''' <summary>
    ''' This overload also takes a UserReportDefinition, which is not kept: RunHTMLReport builds
    ''' the same page without it.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal arAccountIDS As ArrayList, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String, ByVal urd As UserReportDefinition, ByVal lCostCenterIDs As List(Of SharedObjects.ComboObj), ByVal bIncludeZero As Boolean)
        ' Does the same setup as the constructor above.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.CashFlowStatementCC)
        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ReportTitle = "Cash Flow Statement"
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)

        mCostCenters = lCostCenterIDs
        mIncludeZero = bIncludeZero
        mIncludeZero = False
    End Sub
    ''' <summary>
    ''' Runs one query for each cost center and account pair and then renders the page; for example,
    ''' 2 cost centers and 3 accounts make 6 calls, all merged into one table. Returns False with
    ''' erMsg set when a step fails.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        ' Times the whole run; the Finally block logs the elapsed milliseconds on every exit path,
        ' including early Returns.
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' A fresh DataSet each run, so rows from an earlier run are not merged again.
                mDS = New DataSet
                Dim ds As New DataSet
                ' With no accounts selected, the inner loop still runs once and passes AccountID 0
                ' to the procedure.
                If mArAccountIDs.Count = 0 Then mArAccountIDs.Add(0)
                ' With no cost centers given, one entry with ID 0 and text "NONE" stands in, so
                ' the page gets one section titled "... - NONE".
                If mCostCenters Is Nothing Then
                    mCostCenters = New List(Of SharedObjects.ComboObj)
                    mCostCenters.Add(New SharedObjects.ComboObj(0, "NONE"))
                End If
                Dim ru As New RptUtil
                ' Fills mArAccounts, which is needed only later to strike through inactive
                ' accounts; a failure here stops the report before any balance query.
                If Not ru.LoadGLAccounts(ClientID, False, Nothing, mArAccounts, erMsg) Then
                    Return False
                End If

                For Each costCenter In mCostCenters
                    For Each iAccount As Integer In mArAccountIDs
                        ' BuildParam results are collected in an ArrayList and turned into a typed
                        ' OleDbParameter array for ExecuteSPFill.
                        Dim params() As OleDb.OleDbParameter = New ArrayList From
               {
               BuildParam.BuildParam(OleDb.OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0),
               BuildParam.BuildParam(OleDb.OleDbType.Integer, iAccount, "@AccountID", ParameterDirection.Input, 0),
               BuildParam.BuildParam(OleDb.OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0),
               BuildParam.BuildParam(OleDb.OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0),
               BuildParam.BuildParam(OleDb.OleDbType.Integer, costCenter.ID, "@CostCenterID", ParameterDirection.Input, 0)
               }.ToArray(GetType(OleDb.OleDbParameter))
                        ' A new DataSet for each call, so ExecuteSPFill always fills a fresh
                        ' "Balances" table.
                        ds = New DataSet
                        ' Any failed call ends the whole run with False, leaving mDS partly filled
                        ' and mHTML unchanged.
                        If Not DT.ExecuteSPFill("[GetCashFlowAccountBalancesByCC]", params, "Balances", ds, erMsg) Then
                            Return False
                        Else
                            ' The first result becomes the shared table, and later results are
                            ' merged into it. Copy is needed because a DataTable that already
                            ' belongs to one DataSet cannot be added to another.
                            If mDS.Tables.Contains("Balances") Then
                                mDS.Tables("Balances").Merge(ds.Tables("Balances").Copy)
                            Else
                                mDS.Tables.Add(ds.Tables("Balances").Copy)
                            End If
                        End If
                    Next
                Next

                ' Rendering runs only after every query has succeeded.
                If Not RunHTMLReport(erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch exLog As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exLog)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
    Private Function TableHeader(ByVal sCostCenterName As String, ByRef html As String, ByRef erMsg As String) As Boolean
        Return True
    End Function
    ''' <summary>
    ''' Writes one XHTML page from mDS: one outer table row for each cost center, each holding its
    ''' own table with headings, totals and account rows. The result goes to mHTML, and only a
    ''' successful run replaces it.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)

        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try

            If True Then
                Try


                    ' The page header and an embedded style sheet. The td rule's Office-specific
                    ' mso-number-format keeps cell values as text when the page is opened as a
                    ' spreadsheet.
                    Dim sb As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sb.Append("<head><title>")
                    sb.Append(ReportTitle)
                    sb.Append("</title>")
                    sb.Append("</head><body>")
                    sb.Append("<style type=""text/css"">")
                    sb.Append("table.bodyStyle {")
                    sb.Append(vbCrLf)
                    sb.Append("background-color: white;")
                    sb.Append(vbCrLf)
                    sb.Append("cellpadding:0;cellspacing:0;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle th {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sb.Append("cellpadding:0;cellspacing:0;")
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
                    sb.Append("table.bodyStyle td.headerSec {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("table.bodyStyle td {")
                    sb.Append(vbCrLf)
                    sb.Append("font-family:Arial;font-size:8pt;")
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
                    ' Repeats each section's thead on every printed page, and p.break starts each
                    ' section after the first on a new page.
                    sb.Append("@media print {")
                    sb.Append("thead {display: table-header-group;}")
                    sb.Append("}")
                    sb.Append(vbCrLf)
                    sb.Append("p {font-size:10pt;} ")
                    sb.Append("p.big {font-size:11pt; font-style:bold;}")
                    sb.Append("p.break { page-break-after: always; }")
                    sb.Append(vbCrLf)
                    sb.Append("</style>")
                    sb.Append(vbCrLf)

                    ' Outer layout table; each cost center section below is nested in one of its
                    ' rows.
                    sb.Append("<table width = ""100%"" border = ""0"">")
                    sb.Append(vbCrLf)

                    For Each costCenter In mCostCenters
                        ' Skips a cost center when zeros are excluded and none of its rows has a
                        ' nonzero beginning or ending balance. For example, if cost center 5 only
                        ' has rows showing 0.00 to 0.00, no section is written for it.
                        If Not mIncludeZero And mDS.Tables("Balances").Select("CostCenterID = " & costCenter.ID & " AND (BeginningBalance <> 0.0 OR EndingBalance <> 0.0)").Count < 1 And Not mIncludeZero = True Then Continue For
                        Dim nCols As Integer
                        sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                        sb.Append("<thead>")
                        ' Six columns, matching the six th headings below; each total row puts its
                        ' label across the first five cells and the amount in the last.
                        nCols = 6
                        sb.Append("<tr><td colspan=""")
                        sb.Append(nCols.ToString)
                        sb.Append(""" class=""header"">")
                        sb.Append(ClientName)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td colspan=""")
                        sb.Append(nCols.ToString)
                        sb.Append(""" class=""header"">")
                        sb.Append(ReportTitle)
                        sb.Append(" - ")
                        sb.Append(costCenter.Text)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td colspan=""")
                        sb.Append(nCols.ToString)
                        sb.Append(""" class=""header"">")
                        sb.Append(mStartDate.ToShortDateString)
                        sb.Append(" - ")
                        sb.Append(mEndDate.ToShortDateString)
                        sb.Append("</td></tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append(vbCrLf)


                        ' Adds up the beginning and ending balances of all rows for this cost
                        ' center; for example, rows of 100 and 50 give an opening cash on hand of
                        ' 150. Rows hidden by the zero filter add nothing, so the totals match the
                        ' rows shown.
                        Dim dBeginningBalance As Decimal = 0
                        Dim dEndingBalance As Decimal = 0
                        For Each r As DataRow In mDS.Tables("Balances").Rows
                            If (xNullFunctions.iNull(r("CostCenterID"), 0, True)) = costCenter.ID Then
                                dBeginningBalance += xNullFunctions.decNull(r("BeginningBalance"), 0, True, Nothing)
                                dEndingBalance += xNullFunctions.decNull(r("EndingBalance"), 0, True, Nothing)
                            End If
                        Next
                        sb.Append("<tr><td colspan=""")
                        sb.Append((nCols - 1).ToString)
                        sb.Append(""" align=""right""><b>Total Cash on Hand ")
                        sb.Append(mStartDate.ToShortDateString())
                        sb.Append(":</b></td>")
                        sb.Append("<td align=""right""><b>")
                        sb.Append(FormatCurrency(dBeginningBalance))
                        sb.Append("</b></td>")
                        sb.Append("</tr>")

                        sb.Append("<tr><td>&nbsp;</td></tr>")

                        sb.Append("<tr>")
                        sb.Append(vbCrLf)
                        sb.Append("<th align=""left"">Account</th>")
                        sb.Append(vbCrLf)
                        sb.Append("<th align=""right"">Beginning Balance</th>")
                        sb.Append(vbCrLf)
                        sb.Append("<th align=""right"">Increase</th>")
                        sb.Append(vbCrLf)
                        sb.Append("<th align=""right"">Decrease</th>")
                        sb.Append(vbCrLf)
                        sb.Append("<th align=""right"">Ending Balance</th>")
                        sb.Append(vbCrLf)
                        sb.Append("<th align=""right"">Net Change</th>")
                        sb.Append(vbCrLf)
                        sb.Append("</tr>")
                        sb.Append(vbCrLf)
                        sb.Append("</thead>")

                        Dim nCostCenterNetChange As Decimal = 0

                        For Each r As DataRow In mDS.Tables("Balances").Rows
                            ' Because And binds tighter than Or, a row is shown when its beginning
                            ' or ending balance is nonzero or zeros are included, and in every
                            ' case only if it belongs to this cost center.
                            If (Not mIncludeZero And xNullFunctions.decNull(r("BeginningBalance"), 0, True, Nothing) <> 0.0 Or xNullFunctions.decNull(r("EndingBalance"), 0, True, Nothing) <> 0.0 Or mIncludeZero = True) AndAlso (xNullFunctions.iNull(r("CostCenterID"), 0, True)) = costCenter.ID Then

                                Dim Inact As Boolean = False
                                ' Accounts not found in the loaded chart are shown without
                                ' strike-through.
                                Dim inAcct = mArAccounts.Find(Function(ac) ac.AccountID = xNullFunctions.iNull(r("AccountID"), 0, True))
                                If inAcct IsNot Nothing Then Inact = inAcct.Inactive

                                ' Net change is debit minus credit, not ending minus beginning; a
                                ' debit of 300 and a credit of 120 give 180. These values add up
                                ' to the section's Total Net Change.
                                Dim nChange As Decimal = xNullFunctions.decNull(r("DebitAmount"), 0, True, Nothing) - xNullFunctions.decNull(r("CreditAmount"), 0, True, Nothing)
                                nCostCenterNetChange += nChange

                                sb.Append("<tr>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""left"">")
                                If Inact Then
                                    sb.Append("<s>")
                                End If
                                ' The account label is "number - name", struck through when the
                                ' account is inactive.
                                sb.Append(xNullFunctions.sNull(r("AccountNumber"), 0, True))
                                sb.Append(" - ")
                                sb.Append(xNullFunctions.sNull(r("AccountName"), 0, True))
                                If Inact Then
                                    sb.Append("</s>")
                                End If
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(xNullFunctions.decNull(r("BeginningBalance"), 0, True, Nothing)))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(xNullFunctions.decNull(r("DebitAmount"), 0, True, Nothing)))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(xNullFunctions.decNull(r("CreditAmount"), 0, True, Nothing)))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(xNullFunctions.decNull(r("EndingBalance"), 0, True, Nothing)))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)
                                sb.Append("<td align=""right"">")
                                sb.Append(FormatCurrency(nChange))
                                sb.Append("</td>")
                                sb.Append(vbCrLf)

                                sb.Append("</tr>")
                                sb.Append(vbCrLf)

                            End If

                        Next

                        sb.Append("<tr><td>&nbsp;</td></tr>")
                        sb.Append("<tr><td>&nbsp;</td></tr>")

                        ' Sums nChange only over the rows shown, because hidden rows never reach
                        ' the accumulation.
                        sb.Append("<tr><td colspan=""")
                        sb.Append((nCols - 1).ToString)
                        sb.Append(""" align=""right""><b>Total Net Change ")
                        sb.Append(mStartDate.ToShortDateString())
                        sb.Append(" - ")
                        sb.Append(mEndDate.ToShortDateString())
                        sb.Append(":</b></td>")
                        sb.Append("<td align=""right""><b>")
                        sb.Append(FormatCurrency(nCostCenterNetChange))
                        sb.Append("</b></td>")
                        sb.Append("</tr>")

                        sb.Append("<tr><td>&nbsp;</td></tr>")

                        ' The closing cash figure is the sum of ending balances from the loop
                        ' above, not opening cash plus net change.
                        sb.Append("<tr><td colspan=""")
                        sb.Append((nCols - 1).ToString)
                        sb.Append(""" align=""right""><b>Total Cash on Hand ")
                        sb.Append(mEndDate.ToShortDateString())
                        sb.Append(":</b></td>")
                        sb.Append("<td align=""right""><b>")
                        sb.Append(FormatCurrency(dEndingBalance))
                        sb.Append("</b></td>")
                        sb.Append("</tr>")
                        sb.Append("</table>")

                        ' Adds a page break after every cost center except the last one in
                        ' mCostCenters. The position in the full list decides this, so a skipped
                        ' last entry still leaves a break after the last section written.
                        If mCostCenters.IndexOf(costCenter) < mCostCenters.Count - 1 Then
                            sb.Append("<p class=""break"">&nbsp;</p>")
                        End If
                        sb.Append("</td></tr>")

                    Next


                    sb.Append("</table>")
                    sb.Append(vbCrLf)

                    sb.Append("</body></html>")

                    ' The page is stored in mHTML only after the whole string has been built, so a
                    ' failed render leaves any earlier page in place.
                    mHTML = sb.ToString

                Catch ex As Exception
                    ' Errors while rendering, such as reading mDS before RunReport has filled it,
                    ' become a False result with the message in erMsg.
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If

        Catch exLog As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), exLog)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function
End Class
