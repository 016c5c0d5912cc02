' Produces an HTML table of web login counts by month, year and client. RunReport fills a DataSet
' table named "CWUsage" from a stored procedure over a fixed date range ending today, then calls
' RunHTMLReport. RunHTMLReport turns each row into one table row and stores the page in the
' inherited mHTML field. Both methods return False with a message in erMsg on failure, and
' RunHTMLReport needs RunReport's fill to have happened first.
Imports System.Text
Imports System.Reflection
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports CommonObjects

Public Class CaliberWebUsageSummary
    Inherits ReportBase

    ''' <summary>
    ''' Replaced on each RunReport call and read only by RunHTMLReport.
    ''' </summary>
    Private mDS As DataSet

	''' <summary>
	''' Takes no client or date filters; the range is fixed inside RunReport.
	''' </summary>
	Public Sub New(ByVal _cp As ConnectionParameters, ReportName As String)
        MyBase.New(_cp, Enums.ReportTypes.dOutInvMatrix)
        ReportTitle = ReportName

    End Sub

	Public Overrides ReadOnly Property ReportName() As String
		Get
			' A fixed identifier, separate from the display title passed to the constructor.
			Return "CaliberWebUsageSummary"
		End Get
	End Property

	''' <summary>
	''' Renders mDS.Tables("CWUsage") into mHTML. It returns False with the exception message if the
	''' table, a column, or a value conversion fails.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Using _timer = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Try
                Dim sb = New StringBuilder
                sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                ' fPrint hides the lPrint and lClose elements while window.print runs and then
                ' shows them again.
                sb.Append("<head><title>" & ReportTitle & "</title><script language=""javascript"" type=""text/javascript""> function fPrint(){ document.all.lPrint.style.visibility = ""hidden""; document.all.lClose.style.visibility = ""hidden""; window.print(); document.all.lPrint.style.visibility = ""visible""; document.all.lClose.style.visibility = ""visible"";}</script>")
                sb.Append(vbCrLf)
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
                ' Asks spreadsheet programs that honour this property to keep cell values as text.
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
                sb.Append(vbCrLf)
                sb.Append("@media print {thead {display: table-header-group;}}")
                sb.Append("table.bodyStyle a {")
                sb.Append(vbCrLf)
                sb.Append("text-decoration: none;")
                sb.Append(vbCrLf)
                sb.Append("color: black;}")
                sb.Append("table.bodyStyle a:hover {")
                sb.Append(vbCrLf)
                sb.Append("text-decoration: underline;}")
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbCrLf)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbCrLf)

                sb.Append("</head><body>")
                sb.Append(vbCrLf)
                ' Empty inline block that only adds 20px of space above the table.
                sb.Append("<div style='display: inline-block; margin-bottom: 20px;'></div>")
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbCrLf)
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
                mHTML += "<style type=""text/css"">"

                mHTML += "table.bodyStyle {" & vbCrLf & "background-color: white;" & vbCrLf & "cellpadding:0;cellspacing:0;}" & vbCrLf & "table.bodyStyle th {" & vbCrLf & "font-family:Arial;font-size:8pt; font-weight:bold;cellpadding:0;cellspacing:0;border-style:groove;" & vbCrLf & "border-bottom-width:2px;" & vbCrLf & "border-top-width:0px;" & vbCrLf & "border-right-width:0px;" & vbCrLf & "border-left-width:0px;}" & vbCrLf & "table.bodyStyle td.header {" & vbCrLf & "font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;}" & vbCrLf & "table.bodyStyle td.headerSec {" & vbCrLf & "font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;}" & vbCrLf & "table.bodyStyle td {" & vbCrLf & "font-family:Arial;font-size:8pt;mso-number-format:\@;" & vbCrLf & "}table.bodyStyle td.total {" & vbCrLf & "font-family:Arial;font-size:8pt;cellpadding:0;border-style:groove;" & vbCrLf & "border-bottom-width:0px;" & vbCrLf & "border-top-width:1px;" & vbCrLf & "border-right-width:0px;" & vbCrLf & "border-left-width:0px;}table.bodyStyle a {" & vbCrLf & "text-decoration: none;" & vbCrLf & "color: black;}table.bodyStyle a:hover {" & vbCrLf & "text-decoration: underline;}"

                mHTML += "@media print {thead {display: table-header-group;}}" & vbCrLf
                ' The five header cells here must stay in step with the five data cells written
                ' for each row below.
                sb.Append("<tr>")
                sb.Append("<th align=""left"">Month</th>")
                sb.Append("<th align=""left"">Year</th>")
                sb.Append("<th align=""left"">Client</th>")
                sb.Append("<th align=""center"">Total Logins</th>")
                sb.Append("<th align=""center"">Unique Logins</th>")
                sb.Append("</tr>")
                sb.Append("</thead>")
                ' Rows are written in the order the procedure returns them; there is no sorting,
                ' grouping or totals row here.
                For Each r As DataRow In mDS.Tables("CWUsage").Rows
                    sb.Append("<tr>")
                    sb.Append("<td>")
                    ' Converts the month number to its abbreviated name. A value outside the range
                    ' MonthName accepts throws, and the Catch turns the whole report into a False
                    ' result.
                    sb.Append(MonthName(CInt(iNull(r("Month"))), True))
                    sb.Append("</td>")
                    sb.Append("<td>")
                    ' Numeric fields are appended directly without HTML encoding; only the Client
                    ' text is encoded.
                    sb.Append(iNull(r("Year")))
                    sb.Append("</td>")
                    sb.Append("<td>")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(r("Client"))))
                    sb.Append("</td>")
                    sb.Append("<td align=""center"">")
                    sb.Append(iNull(r("Logins")))
                    sb.Append("</td>")
                    sb.Append("<td align=""center"">")
                    sb.Append(iNull(r("UniqueLogins")))
                    sb.Append("</td>")
                    sb.Append("</tr>")
                Next
                sb.Append("<tr><td>&nbsp;</td></tr>")
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbCrLf)
                sb.Append("</body></html>")
                ' Assigns the finished page to mHTML, replacing its previous value; callers read
                ' it after a True return.
                mHTML = sb.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using _timer = LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Try

                ' A fresh DataSet each run, so repeated calls never stack old rows.
                mDS = New DataSet

                ' The end bound is tomorrow at midnight minus one second, which is today at
                ' 23:59:59, so logins from all of today are included. The start is a fixed
                ' literal, and both bounds go through dNull before being joined into the call
                ' text. If the fill fails, the method stops without rendering.
                If Not DT.SelectFill("EXEC [REPORT_GetCaliberWebUsageSummary] " & dNull("1/1/2000", 1) & ", " & dNull(DateAdd(DateInterval.Second, -1, DateAdd(DateInterval.Day, 1, Today)), 1), "CWUsage", mDS, erMsg) Then Return False

                ' Rendering happens only after a successful fill, so the CWUsage table exists when
                ' RunHTMLReport reads it.
                If Not RunHTMLReport(erMsg) Then Return False

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        End Using
    End Function

End Class
