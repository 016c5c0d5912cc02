' Builds a month-by-month cash flow statement as an HTML string. The constructor fixes the client,
' the account ID list and a date range widened to whole days. RunReport then cuts that range into
' one-month periods, loads the client's GL accounts, and runs GetCashFlowAccountBalancesByPeriod
' once per account ID, merging every result into one Balances table in mDS. RunHTMLReport, called
' at the end of RunReport, reads that table and the period list to write one row per account, with
' a column per period, a YTD column, column totals, and opening and closing cash on hand. Both
' methods report failure by returning False with the message in erMsg, and both log their entry
' and elapsed time.
Option Explicit On

Imports CaliberData
Imports System.Data.OleDb
Imports AlmeVo

Public Class CashFlowReportByMonth
    Inherits CommonClasses.ReportBase

    ''' <summary>
    ''' GL accounts loaded in RunReport; RunHTMLReport looks each account ID up here only to read
    ''' its Inactive flag.
    ''' </summary>
    Private mArAccounts As List(Of GLAccount) = New List(Of GLAccount)
    ''' <summary>
    ''' The caller's own ArrayList, held by reference. It drives both the stored procedure calls and
    ''' the order of report rows, and RunReport adds 0 to it when it is empty.
    ''' </summary>
    Private mArAccountIDs As ArrayList
    Private mStartDate As Date
    Private mEndDate As Date

    ''' <summary>
    ''' Collects the Balances rows from every per-account stored procedure call; filled by RunReport
    ''' and read by RunHTMLReport.
    ''' </summary>
    Private mDS As DataSet

#Region " Constructors "

    ''' <summary>
    ''' Stores the report inputs. The start is moved to midnight and the end to 23:59:59 of its day,
    ''' so a range given as 1 March to 31 March covers every second of both days.
    ''' </summary>
    Sub New(ByVal _cp As ConnectionParameters, _
            ByVal iClientID As Integer, _
            ByVal arAccountIDS As ArrayList, _
            ByVal dStartDate As Date, _
            ByVal dEndDate As Date, _
            ByVal sReportName As String, _
            ByVal sClientName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BalanceSheetByMonth)
        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName
        ReportTitle = "Cash Flow Statement"
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub

    ''' <summary>
    ''' Same setup as the first constructor, with the date range widened to whole days in the same
    ''' way.
    ''' </summary>
    Sub New(ByVal _cp As ConnectionParameters, _
            ByVal iClientID As Integer, _
            ByVal arAccountIDS As ArrayList, _
            ByVal dStartDate As Date, _
            ByVal dEndDate As Date, _
            ByVal sReportName As String, _
            ByVal sClientName As String, _
            ByVal urd As UserReportDefinition)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BalanceSheetByMonth)

        ClientID = iClientID
        mArAccountIDs = arAccountIDS
        mStartDate = dStartDate
        mEndDate = dEndDate
        ReportTitle = sReportName
        ClientName = sClientName

        ReportTitle = "Cash Flow Statement"
        mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub


#End Region

    ''' <summary>
    ''' One DateRangeObject per month column, rebuilt by each RunReport call; each object's Total
    ''' collects that column's sum while the HTML is written.
    ''' </summary>
    Private mARDateRanges As ArrayList

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "CashFlowStatement"
        End Get
    End Property

    ''' <summary>
    ''' Gathers the data and then renders it. Returns False with erMsg set if the account load, any
    ''' stored procedure call or the rendering fails, and True once mHTML has been built. The inner
    ''' Try turns exceptions into erMsg, while the Finally still logs elapsed time on every exit,
    ''' including the early Return False paths.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        ' The MethodBase is found by name and a ByRef String parameter, so the logger records this
        ' overload.
        Dim logMethod As System.Reflection.MethodBase = GetType(CashFlowReportByMonth).GetMethod("RunReport", New System.Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(logMethod, "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try

            Try

                mARDateRanges = New ArrayList

                ' Periods are anchored on the start day, not on calendar months. Starting 15
                ' January 00:00 and ending 10 March 23:59:59 gives 15 Jan to 14 Feb 23:59:59 and
                ' 15 Feb to 14 Mar 23:59:59; then 15 March is past the end and the loop stops, so
                ' the last period can run past mEndDate. A start later than the end gives no
                ' periods.
                Dim dtPeriod As Date = mStartDate
                Dim drt As Date
                Do Until dtPeriod >= mEndDate
                    drt = dtPeriod.AddMonths(1)
                    drt = drt.AddSeconds(-1)
                    Dim dro As New DateRangeObject(dtPeriod, drt)
                    mARDateRanges.Add(dro)
                    ' Each step adds a month to the previous period start, so a day clipped by
                    ' AddMonths stays clipped: 31 January gives 28 February (29 in a leap year)
                    ' and then 28 March.
                    dtPeriod = dtPeriod.AddMonths(1)
                Loop

                mDS = New DataSet
                Dim ds As New DataSet
                Dim rptu As New RptUtil

                'Get account data for each AR id...
                If mArAccountIDs.Contains(-1) Then
                    ' With -1 in the ID list, the list itself is passed to LoadGLAccounts;
                    ' otherwise Nothing is passed. Either way the accounts land in mArAccounts,
                    ' and a False result stops the report with erMsg from that call.
                    If Not rptu.LoadGLAccounts(ClientID, _
                                               False, _
                                               mArAccountIDs, _
                                               mArAccounts, _
                                               erMsg) Then Return False
                Else
                    If Not rptu.LoadGLAccounts(ClientID, _
                                               False, _
                                               Nothing, _
                                               mArAccounts, _
                                               erMsg) Then Return False
                End If

                ' An empty list becomes a single ID of 0, so the loop below still makes one stored
                ' procedure call and RunHTMLReport renders a row for ID 0. Because the field
                ' shares the caller's ArrayList, the caller's list changes too.
                If mArAccountIDs.Count = 0 Then mArAccountIDs.Add(0)
                For Each i As Integer In mArAccountIDs
                    ' The parameter array is built through an ArrayList and ToArray with the
                    ' OleDbParameter type, which yields an OleDbParameter() array. Every call
                    ' sends the same client and full date range; only the account ID changes.
                    Dim prs() As OleDbParameter = New ArrayList(New System.Data.OleDb.OleDbParameter() _
                         {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0), _
                         AlmeVo.BuildParam.BuildParam(OleDbType.Integer, i, "@AccountID", ParameterDirection.Input, 0), _
                         AlmeVo.BuildParam.BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0), _
                         AlmeVo.BuildParam.BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0)}).ToArray(GetType(OleDbParameter))
                    ' A fresh DataSet per call means ds.Tables("Balances") holds only this
                    ' account's result when it is copied into mDS.
                    ds = New DataSet()
                    If Not DT.ExecuteSPFill("[GetCashFlowAccountBalancesByPeriod]", prs, "Balances", ds, erMsg) Then Return False
                    ' The first result is added as a copy because a DataTable can belong to only
                    ' one DataSet. Later results are merged into it, so mDS ends with every
                    ' account's rows in one table.
                    If mDS.Tables.Contains("Balances") Then
                        mDS.Tables("Balances").Merge(ds.Tables("Balances").Copy)
                    Else
                        mDS.Tables.Add(ds.Tables("Balances").Copy)
                    End If
                Next

                ' Rendering needs mDS and mARDateRanges as built above, so it runs only after
                ' every account has been fetched.
                If Not RunHTMLReport(erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(logMethod, exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(logMethod, swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

    ''' <summary>
    ''' Turns mDS and mARDateRanges, as left by RunReport, into HTML. The period objects are not
    ''' recreated here and their Totals are only added to, never reset, so running this alone after
    ''' an earlier render builds on the earlier column totals. Any exception while building is
    ''' returned through erMsg with False.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Dim logMethod As System.Reflection.MethodBase = GetType(CashFlowReportByMonth).GetMethod("RunHTMLReport", New System.Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(logMethod, "Shared.Report Execution", True)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Markup is built whether or not a user report definition was given. The definition
            ' does not change the layout.
            If True Then

                Try
                    Dim sbHtml As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    sbHtml.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sbHtml.Append("<head><title>")
                    sbHtml.Append(ReportTitle)
                    sbHtml.Append("</title>")
                    sbHtml.Append("</head><body>")
                    sbHtml.Append("<style type=""text/css"">")

                    sbHtml.Append("table.bodyStyle {")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("background-color: white;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("cellpadding:0;cellspacing:0;")
                    sbHtml.Append("}")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("table.bodyStyle th {")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sbHtml.Append("cellpadding:0;cellspacing:0;")
                    sbHtml.Append("border-style:groove;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("border-bottom-width:2px;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("border-top-width:0px;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("border-right-width:0px;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("border-left-width:0px;}")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("table.bodyStyle td.header {")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sbHtml.Append("}")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("table.bodyStyle td.headerSec {")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                    sbHtml.Append("}")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("table.bodyStyle td {")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("font-family:Arial;font-size:8pt;")
                    ' mso-number-format is a spreadsheet-import CSS property; the value \@ keeps
                    ' cell contents as text instead of converting them to numbers or dates.
                    sbHtml.Append("mso-number-format:\@;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("}")
                    sbHtml.Append("table.bodyStyle td.total {")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("font-family:Arial;font-size:8pt;")
                    sbHtml.Append("cellpadding:0;")
                    sbHtml.Append("border-style:groove;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("border-bottom-width:0px;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("border-top-width:1px;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("border-right-width:0px;")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("border-left-width:0px;}")
                    ' When printing, showing thead as a header group repeats the header rows at
                    ' the top of each printed page.
                    sbHtml.Append("@media print {")
                    sbHtml.Append("thead {display: table-header-group;}")
                    sbHtml.Append("}")
                    sbHtml.Append(vbNewLine)
                    sbHtml.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sbHtml.Append("</style>")
                    sbHtml.Append(vbNewLine)

                    ' Opening and closing cash on hand are sums of BeginningBalance and
                    ' EndingBalance across accounts. Only the first row met for each AccountID
                    ' counts, because the table can hold several rows per account (per-period rows
                    ' plus the null-dated row read for YTD), and a repeated ID in the input list
                    ' adds its rows again.
                    Dim decBalBeg As Decimal = 0
                    Dim decBalEnd As Decimal = 0
                    Dim arAccountIDs As New ArrayList
                    For Each dr As DataRow In mDS.Tables("Balances").Rows
                        If Not arAccountIDs.Contains(iNull(dr("AccountID"), 0, True)) Then
                            decBalBeg += decNull(dr("BeginningBalance"), 0, True, Nothing)
                            decBalEnd += decNull(dr("EndingBalance"), 0, True, Nothing)
                            arAccountIDs.Add(iNull(dr("AccountID"), 0, True))
                        End If
                    Next

                    sbHtml.Append("<thead>")
                    sbHtml.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                    ' Columns are one for the account, one per period and one for YTD. With 3
                    ' periods, colSpan is 5, and each cash-on-hand label spans 4 columns so its
                    ' amount falls under YTD.
                    Dim colSpan As Integer = mARDateRanges.Count + 2

                    sbHtml.Append("<tr><td colspan=""")
                    sbHtml.Append(colSpan.ToString)
                    sbHtml.Append(""" class=""header"">")
                    sbHtml.Append(ClientName)
                    sbHtml.Append("</td></tr>")

                    sbHtml.Append("<tr><td colspan=""")
                    sbHtml.Append(colSpan.ToString)
                    sbHtml.Append(""" class=""header"">")
                    sbHtml.Append(ReportTitle)
                    sbHtml.Append("</td></tr>")

                    sbHtml.Append("<tr><td colspan=""")
                    sbHtml.Append(colSpan.ToString)
                    sbHtml.Append(""" class=""header"">")
                    sbHtml.Append(mStartDate.ToShortDateString)
                    sbHtml.Append(" - ")
                    sbHtml.Append(mEndDate.ToShortDateString)
                    sbHtml.Append("</td></tr>")

                    sbHtml.Append("<tr><td>&nbsp;</td></tr>")
                    sbHtml.Append(vbCrLf)
                    sbHtml.Append("<tr><td colspan=""")
                    sbHtml.Append((colSpan - 1).ToString)
                    sbHtml.Append(""" align=""right""><b>Total Cash on Hand ")
                    sbHtml.Append(mStartDate.ToShortDateString)
                    sbHtml.Append(":</b></td>")
                    sbHtml.Append("<td align=""right""><b>")
                    sbHtml.Append(FormatCurrency(decBalBeg))
                    sbHtml.Append("</b></td>")
                    sbHtml.Append("</tr>")

                    sbHtml.Append("<tr><td>&nbsp;</td></tr>")
                    sbHtml.Append("<tr>")
                    sbHtml.Append(vbCrLf)
                    sbHtml.Append("<th align=""left"">Account</th>")
                    sbHtml.Append(vbCrLf)
                    ' Period headings come from the same list, in the same order, as the value
                    ' cells written below, which keeps each amount under its heading.
                    For Each dro As DateRangeObject In mARDateRanges
                        sbHtml.Append("<th align=""right"">")
                        sbHtml.Append(dro.DateRangeString)
                        sbHtml.Append("</th>")
                        sbHtml.Append(vbCrLf)
                    Next
                    sbHtml.Append("<th align=""right"">YTD</th>")
                    sbHtml.Append(vbCrLf)
                    sbHtml.Append("</tr>")
                    sbHtml.Append(vbCrLf)
                    sbHtml.Append("</thead>")
                    Dim decYTD As Decimal = 0
                    ' Rows follow the order of the ID list as given, including 0 or -1 when
                    ' present, not the order of rows in Balances.
                    For Each i As Integer In mArAccountIDs

                        Dim bInactive As Boolean = False
                        ' An ID with no loaded account keeps bInactive False and is shown without
                        ' strike-through.
                        Dim ga As GLAccount = mArAccounts.Find(Function(ac) ac.AccountID = i)
                        If ga IsNot Nothing Then bInactive = ga.Inactive
                        sbHtml.Append("<tr>")
                        sbHtml.Append(vbCrLf)
                        Dim rows() As DataRow = mDS.Tables("Balances").Select("AccountID = " & iNull(i, 1, True))

                        ' The first row for the account supplies the number and name; Exit For
                        ' stops after it.
                        For Each drRow As DataRow In rows
                            sbHtml.Append("<td align=""left"">")
                            If bInactive Then sbHtml.Append("<s>")
                            sbHtml.Append(sNull(drRow.Item("AccountNumber"), 0, True))
                            sbHtml.Append(" - ")
                            sbHtml.Append(sNull(drRow.Item("AccountName"), 0, True))
                            If bInactive Then
                                sbHtml.Append("</s>")
                            End If
                            sbHtml.Append("</td>")
                            sbHtml.Append(vbCrLf)
                            Exit For
                        Next

                        ' For each period, the rows selected are those whose StartDate and EndDate
                        ' equal the period's PostingStart and PostingEnd. The stored procedure's
                        ' periods must match the ones built in RunReport for a cell to appear, and
                        ' each matching row writes its own cell.
                        For Each dr As DateRangeObject In mARDateRanges
                            rows = mDS.Tables("Balances").Select("AccountID = " & iNull(i, 1, True) & " AND StartDate = " & sNull(dNull(dr.PostingStart, 0, True), 1, True) & " AND EndDate = " & sNull(dNull(dr.PostingEnd, 0, True), 1, True))
                            For Each drRow As DataRow In rows
                                sbHtml.Append("<td align=""right"">")
                                sbHtml.Append(FormatCurrency(decNull(drRow.Item("NetChange"), 0, True, Nothing)))
                                sbHtml.Append("</td>")
                                sbHtml.Append(vbCrLf)
                                With dr
                                    ' The column total adds the amount after FormatCurrency and
                                    ' CDbl, so it sums the figures as displayed. For example,
                                    ' 12.344 and 12.344 each show as 12.34 and total 24.68,
                                    ' whereas the raw sum 24.688 would show as 24.69.
                                    .Total += CDbl(FormatCurrency(decNull(drRow.Item("NetChange"), 0, True, Nothing)))
                                End With
                            Next
                        Next
                        ' The YTD cell reads the row whose StartDate and EndDate are both null.
                        ' Only the first such row is used and added to decYTD, with the same
                        ' display rounding as the period totals.
                        Dim aRow() As DataRow = mDS.Tables("Balances").Select("AccountID = " & iNull(i, 1, True) & " AND StartDate IS NULL AND EndDate IS NULL")
                        For Each dr As DataRow In aRow
                            sbHtml.Append("<td align=""right"">")
                            sbHtml.Append(FormatCurrency(decNull(dr.Item("NetChange"), 0, True, Nothing)))
                            sbHtml.Append("</td>")
                            sbHtml.Append(vbCrLf)
                            decYTD += CDbl(FormatCurrency(decNull(dr.Item("NetChange"), 0, True, Nothing)))
                            Exit For
                        Next
                        sbHtml.Append("</tr>")
                        sbHtml.Append(vbCrLf)
                    Next
                    sbHtml.Append("<tr>")
                    sbHtml.Append(vbCrLf)
                    sbHtml.Append("<td class=""total"" align=""left""><b>Total</b></td>")
                    sbHtml.Append(vbCrLf)
                    ' The totals row shows each period's Total, built up in the account loop
                    ' above, and then the YTD sum.
                    For Each dr As DateRangeObject In mARDateRanges
                        sbHtml.Append("<td class=""total"" align=""right""><b>")
                        sbHtml.Append(FormatCurrency(dr.Total))
                        sbHtml.Append("</b></td>")
                        sbHtml.Append(vbCrLf)
                    Next
                    sbHtml.Append("<td class=""total"" align=""right""><b>")

                    sbHtml.Append(FormatCurrency(decYTD))
                    sbHtml.Append("</b></td>")
                    sbHtml.Append(vbCrLf)

                    sbHtml.Append("</tr>")
                    sbHtml.Append(vbCrLf)

                    sbHtml.Append("<tr><td>&nbsp;</td></tr>")
                    ' Closing cash on hand uses decBalEnd from the first-row-per-account sums,
                    ' labelled with the end date and aligned under YTD like the opening line.
                    sbHtml.Append("<tr><td colspan=""")
                    sbHtml.Append((colSpan - 1).ToString)
                    sbHtml.Append(""" align=""right""><b>Total Cash on Hand ")
                    sbHtml.Append(mEndDate.ToShortDateString)
                    sbHtml.Append(":</b></td>")
                    sbHtml.Append("<td align=""right""><b>")
                    sbHtml.Append(FormatCurrency(decBalEnd))
                    sbHtml.Append("</b></td>")
                    sbHtml.Append("</tr>")

                    sbHtml.Append("</table>")
                    sbHtml.Append(vbCrLf)

                    sbHtml.Append("</body></html>")
                    ' The finished markup is kept in mHTML; only a True return means it was
                    ' refreshed by this call.
                    mHTML = sbHtml.ToString()

                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
            Return False
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(logMethod, exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(logMethod, swTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
