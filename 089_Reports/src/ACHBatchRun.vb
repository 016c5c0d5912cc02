' Builds an HTML report of ACH batches for a date range. The constructor widens the given dates to
' cover whole days. RunReport then passes those bounds to the REPORTS_ACHBatchRun stored
' procedure, fills the "ACH" table of a fresh DataSet, and calls RunHTMLReport. RunHTMLReport
' turns each row of that table into one table row and stores the page in mHTML. RunHTMLReport
' relies on RunReport having filled mDS first; called alone, reading mDS throws, and that error
' comes back as False with the message in erMsg.
Imports System.Text
Imports Caliber.DataAccess
Imports Caliber.DTO
Imports Caliber.DataAccess.Tables
Imports CommonClasses
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports CaliberData
Imports System.Data.OleDb
Imports System.Collections
Imports System

Imports LoggingService
Imports System.Reflection

Public Class ACHBatchRun : Inherits ReportBase

#Region "Declarations"

    ''' <summary>
    ''' Start of the reporting window, always at midnight once the constructor has run.
    ''' </summary>
    Private mStartDate As Date
    ''' <summary>
    ''' End of the reporting window, always at 23:59:59 of its day once the constructor has run.
    ''' </summary>
    Private mEndDate As Date
    ''' <summary>
    ''' Holds the stored procedure results; RunReport replaces it on every run, so old rows are
    ''' never mixed in.
    ''' </summary>
    Private mDS As DataSet

#End Region

#Region "Constructor"

    ''' <summary>
    ''' For example, a start of 3/5 14:30 becomes 3/5 00:00:00 and an end of 3/7 08:00 becomes 3/7
    ''' 23:59:59, so batches from all of 3/7 are included.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String)
        MyBase.New(_cp, ReportTypes.ACH)
        mStartDate = dStartDate
        mEndDate = dEndDate
        ' The caller's name becomes the page title and the first header row, not ReportName.
        ReportTitle = sReportName

        ' Set the beginning and ending datetimes to midnight and 1 second before midnight respectively
        ' This rounds any datetime to whole dates
        mStartDate = New DateTime(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
        mEndDate = New DateTime(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Fixed identifier that stays the same whatever title was passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "ACHBatchReport"
        End Get
    End Property

#End Region

#Region "Public Methods"

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Const MethodName As String = "RunReport"
        ' MakeByRefType is needed so that GetMethod matches the ByRef String signature; without it
        ' the lookup would not find this overload.
        MethodTimeLogger.Enter(GetType(ACHBatchRun).GetMethod(MethodName, New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()
        Try
            Try
                ' A new DataSet on each run keeps rows from an earlier run out of this report.
                mDS = New DataSet
                ' OleDb binds parameters by position, so the start date must stay before the end
                ' date to match the procedure's parameter order.
                Dim Params As Oledb.OleDbParameter() = New ArrayList From { _
                BuildParam(OleDbType.Date, mStartDate, "@StartDate", , 0), _
                BuildParam(OleDbType.Date, mEndDate, "@EndDate", , 0) _
                }.ToArray(GetType(Oledb.OleDbParameter))

                ' The table name "ACH" must match the name RunHTMLReport reads, or building the
                ' page fails on a missing table; a False result here stops the run before any HTML
                ' is built.
                If Not dt.ExecuteSPFill("[REPORTS_ACHBatchRun]", Params, "ACH", mDS, erMsg) Then Return False

                'Run report.
                If Not RunHTMLReport(erMsg) Then Return False

            Catch ex As Exception
                ' Errors during the fill or the page build are reported through erMsg and a False
                ' result, not thrown to the caller.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            ' Logs the fault against this method and rethrows it with its original stack.
            MethodTimeLogger.Fault(GetType(ACHBatchRun).GetMethod(MethodName, New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            ' Runs on every exit, including the early Return False paths, so elapsed time is
            ' always logged.
            sw.Stop()
            MethodTimeLogger.Log(GetType(ACHBatchRun).GetMethod(MethodName, New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Writes the page into a StringBuilder in this order: document head, inline styles, header
    ''' rows inside a thead, then one row per record; mHTML is set only when all of it succeeds.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Const MethodName As String = "RunHTMLReport"
        MethodTimeLogger.Enter(GetType(ACHBatchRun).GetMethod(MethodName, New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Diagnostics.Stopwatch = Diagnostics.Stopwatch.StartNew()

        Try
            Try

                Dim SBHTML As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                SBHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                SBHTML.Append("<head><title>")
                SBHTML.Append(ReportTitle)
                SBHTML.Append("</title>")
                SBHTML.Append("</head><body>")

                SBHTML.Append("<style type=""text/css"">")
                SBHTML.Append("table.bodyStyle {")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("background-color: white;")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("cellpadding:0;cellspacing:0;")
                SBHTML.Append("}")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("table.bodyStyle th {")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                SBHTML.Append("cellpadding:0;cellspacing:0;")
                SBHTML.Append("border-style:groove;")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("border-bottom-width:2px;")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("border-top-width:0px;")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("border-right-width:0px;")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("border-left-width:0px;}")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("table.bodyStyle td.header {")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                SBHTML.Append("}")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("table.bodyStyle td.headerSec {")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
                SBHTML.Append("}")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("table.bodyStyle td {")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("font-family:Arial;font-size:8pt;")
                SBHTML.Append("mso-number-format:\@;") 'Force cells to be text.
                SBHTML.Append(vbNewLine)
                SBHTML.Append("}")
                SBHTML.Append("table.bodyStyle td.total {")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("font-family:Arial;font-size:8pt;")
                SBHTML.Append("cellpadding:0;")
                SBHTML.Append("border-style:groove;")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("border-bottom-width:0px;")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("border-top-width:1px;")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("border-right-width:0px;")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("border-left-width:0px;}")
                ' Printing repeats the thead on every page, so the title, the date range and the
                ' column headings appear at the top of each printed sheet.
                SBHTML.Append("@media print {")
                SBHTML.Append("thead {display: table-header-group;}")
                SBHTML.Append("}")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                SBHTML.Append("</style>")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("<table width = ""100%"" border = ""0"">")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' Must equal the seven th cells below (blank, Client, Batch Date, Posted, spacer,
                ' Count, Total), so that the colspan title rows span the full width.
                Dim ColCount As Integer = 7
                SBHTML.Append("<thead>")
                SBHTML.Append("<tr><td colspan=""")
                SBHTML.Append(ColCount.ToString)
                SBHTML.Append(""" class=""header"">")
                SBHTML.Append(ReportTitle)
                SBHTML.Append("</td></tr>")
                SBHTML.Append("<tr><td colspan=""")
                SBHTML.Append(ColCount.ToString)
                SBHTML.Append(""" class=""header"">")
                ' Short date strings follow the current culture, so the range reads like "3/5/2024
                ' - 3/7/2024" under en-US; the time parts set by the constructor are dropped.
                SBHTML.Append(mStartDate.ToShortDateString)
                SBHTML.Append(" - ")
                SBHTML.Append(mEndDate.ToShortDateString)
                SBHTML.Append("</td></tr>")
                ' Blank spacer row between the date range and the column headings.
                SBHTML.Append("<tr><td>&nbsp;</td></tr>")
                SBHTML.Append(vbNewLine)
                SBHTML.Append("<tr>")
                SBHTML.Append("<th></th>")
                SBHTML.Append("<th align=""left"">Client</th>")
                SBHTML.Append("<th align=""center"">Batch Date</th>")
                SBHTML.Append("<th align=""center"">Posted</th>")
                SBHTML.Append("<th align=""center"">&nbsp;&nbsp;</th>")
                SBHTML.Append("<th align=""right"">Count</th>")
                SBHTML.Append("<th align=""right"">Total</th>")
                SBHTML.Append("</tr>")
                SBHTML.Append("</thead>")

                ' Rows are written in the order the procedure returns them; this code does no
                ' sorting or grouping.
                For Each dr As DataRow In mDS.Tables("ACH").Rows
                    SBHTML.Append("<tr>")
                    SBHTML.Append(vbNewLine)
                    SBHTML.Append("<td></td>")
                    SBHTML.Append("<td>")
                    ' The client name is HTML-encoded, so characters such as & or < in a name
                    ' cannot break the markup.
                    SBHTML.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("ClientName"))))
                    SBHTML.Append("</td>")
                    SBHTML.Append("<td align=""center"">")
                    ' The batch date is converted with CDate and shown as a short date without its
                    ' time.
                    SBHTML.Append(CDate(dNull(dr("ACHBatchDate"))).ToShortDateString)
                    SBHTML.Append("</td>")
                    SBHTML.Append("<td align=""center"">")
                    ' Turns the Committed flag into the word shown under the Posted heading.
                    SBHTML.Append(IIf(bNull(dr("Committed")), "Yes", "No"))
                    SBHTML.Append("</td>")
                    ' Empty cell that matches the spacer column in the header row.
                    SBHTML.Append("<td align=""center"">&nbsp;&nbsp;</td>")
                    SBHTML.Append("<td align=""right"">")
                    SBHTML.Append(iNull(dr("Transactions")))
                    SBHTML.Append("</td>")
                    SBHTML.Append("<td align=""right"">")
                    ' FormatCurrency uses the current culture; under en-US a total of 1234.5
                    ' appears as "$1,234.50".
                    SBHTML.Append(FormatCurrency(decNull(dr("Total"))))
                    SBHTML.Append("</td>")
                    SBHTML.Append("</tr>")
                    SBHTML.Append(vbNewLine)
                Next

                ' Closes the inner report table and the outer row and cell that hold it.
                SBHTML.Append("</table></td></tr>")
                SBHTML.Append(vbNewLine)

                SBHTML.Append("</table>")
                SBHTML.Append(vbNewLine)

                SBHTML.Append("</body></html>")
                ' mHTML keeps its earlier value if an exception is thrown before this line.
                mHTML = SBHTML.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(ACHBatchRun).GetMethod(MethodName, New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(ACHBatchRun).GetMethod(MethodName, New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

#End Region

End Class
