' Builds a printable HTML list of web users for one client, with no date range. The constructor
' stores the title, client name and ID. RunReport fills mDS's "CWUsage" table from the
' LoadCaliberWebUsageReportData procedure using only the client ID, then calls RunHTMLReport.
' RunHTMLReport writes an eight-column XHTML table, one row per record, under a two-line heading,
' and stores the page in mHTML. RunReport must run first, because RunHTMLReport only reads mDS.
' Both methods log entry and elapsed time, and ordinary failures return False with erMsg set.
Imports CommonClasses
Imports System.Text
Imports AlmeVo
Imports CaliberData
Imports System.Reflection
Imports System.Net

Public Class CaliberWebUsageReport
    Inherits ReportBase
    ''' <summary>
    ''' Filled only by RunReport, replaced on each run, and read by RunHTMLReport; it is Nothing
    ''' until the first fill.
    ''' </summary>
    Dim mDS As DataSet
    Public Sub New(_cp As ConnectionParameters, sReportName As String, sClientName As String, iClientID As Integer)

        ' Passes the same report type value as the details report. Unlike the details report, the
        ' client name is stored without any "%20" replacement.
        MyBase.New(_cp, Enums.ReportTypes.CaliberWebUsageDetails)
        MyBase.ReportTitle = sReportName
        MyBase.ClientName = sClientName
        MyBase.ClientID = iClientID
    End Sub
    ''' <summary>
    ''' Fixed identifier for this report, independent of the title passed to the constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "CaliberWebUsageReport"
        End Get
    End Property
    ''' <summary>
    ''' Returns True once the page is stored. Any exception while building becomes False with its
    ''' message in erMsg, including a missing column or an unfilled mDS.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		Const MethodName As String = NameOf(RunHTMLReport)
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
		Dim sw = Stopwatch.StartNew()
		Try
			Try
				Dim sb As New StringBuilder( _
				"<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
				sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
				sb.Append("<head><title>")
				sb.Append(WebUtility.HtmlEncode(ReportTitle))
				sb.Append("</title>")

				' fPrint hides the lPrint and lClose elements while window.print runs, then makes
				' them visible again.
				sb.Append("<script language=""javascript"" type=""text/javascript""> ")
				sb.Append("function fPrint()")
				sb.Append("{")
				sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
				sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
				sb.Append(" window.print();")
				sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
				sb.Append(" document.all.lClose.style.visibility = ""visible"";")
				sb.Append("}")
				sb.Append("</script> ")

				sb.Append("<style type=""text/css"">")
				sb.Append("table.bodyStyle {")
				sb.Append(vbNewLine)
				sb.Append("background-color: white;")
				sb.Append(vbNewLine)
				sb.Append("cellpadding:0;cellspacing:0;")
				sb.Append("}")
				sb.Append(vbNewLine)
				sb.Append("table.bodyStyle th {")
				sb.Append(vbNewLine)
				sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
				sb.Append("cellpadding:0;cellspacing:0;")
				sb.Append("border-style:groove;")
				sb.Append(vbNewLine)
				sb.Append("border-bottom-width:2px;")
				sb.Append(vbNewLine)
				sb.Append("border-top-width:0px;")
				sb.Append(vbNewLine)
				sb.Append("border-right-width:0px;")
				sb.Append(vbNewLine)
				sb.Append("border-left-width:0px;}")
				sb.Append(vbNewLine)
				sb.Append("table.bodyStyle td.header {")
				sb.Append(vbNewLine)
				sb.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
				sb.Append("}")
				sb.Append(vbNewLine)
				sb.Append("table.bodyStyle td.headerSec {")
				sb.Append(vbNewLine)
				sb.Append("font-family:Arial;font-size:8pt; font-weight:bold;text-align:left;")
				sb.Append("}")
				sb.Append(vbNewLine)
				sb.Append("table.bodyStyle td {")
				sb.Append(vbNewLine)
				sb.Append("font-family:Arial;font-size:8pt;")
				' mso-number-format:\@ makes Excel read every cell as text when the page is opened
				' there, keeping leading zeros in values such as zip codes.
				sb.Append("mso-number-format:\@;")
				sb.Append(vbNewLine)
				sb.Append("}")
				sb.Append("table.bodyStyle td.total {")
				sb.Append(vbNewLine)
				sb.Append("font-family:Arial;font-size:8pt;")
				sb.Append("cellpadding:0;")
				sb.Append("border-style:groove;")
				sb.Append(vbNewLine)
				sb.Append("border-bottom-width:0px;")
				sb.Append(vbNewLine)
				sb.Append("border-top-width:1px;")
				sb.Append(vbNewLine)
				sb.Append("border-right-width:0px;")
				sb.Append(vbNewLine)
				sb.Append("border-left-width:0px;}")
				' Keeps the column headings at the top of each printed page.
				sb.Append("@media print {")
				sb.Append("thead {display: table-header-group;}")
				sb.Append("}")
				sb.Append(vbNewLine)
				sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
				sb.Append("</style>")
				sb.Append(vbNewLine)
				sb.Append("</head><body>")
				sb.Append("<table width = ""100%"" border = ""0"">")
				sb.Append(vbNewLine)
				sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""2"" border=""0"">")
				Dim iColCount As Integer
				' Must equal the eight th columns below so both heading cells span the full table
				' width; update it whenever a column is added or removed.
				iColCount = 8
				sb.Append("<thead>")
				sb.Append("<tr><td class=""header"" colspan=""")
				sb.Append(iColCount.ToString)
                sb.Append(""">")
                ' The client name goes on the first heading line and the report title on the
                ' second, both HTML-encoded because they come from the caller.
                sb.Append(WebUtility.HtmlEncode(ClientName))
                sb.Append("</td></tr>")
				sb.Append("<tr><td class=""header"" colspan=""")
				sb.Append(iColCount.ToString)
				sb.Append(""">")
				sb.Append(WebUtility.HtmlEncode(ReportTitle))
				sb.Append("</td></tr>")

				sb.Append("<tr><td>&nbsp;</td></tr>")
				sb.Append("<tr>")
				sb.Append("<th align=""left"">Name</th>")
				sb.Append("<th align=""left"">Username</th>")
				sb.Append("<th align=""left"">Unit #</th>")
				sb.Append("<th align=""left"">Address</th>")
				sb.Append("<th align=""left"">City</th>")
				sb.Append("<th align=""left"">State</th>")
				sb.Append("<th align=""left"">ZipCode</th>")
				sb.Append("<th align=""left"">Last Logged In</th>")
				sb.Append("</tr>")
				sb.Append("</thead>")

				' One row per record, in the procedure's order. The names read here must match its
				' result columns or Item throws; with no rows, only the headings appear.
				For Each r As DataRow In mDS.Tables("CWUsage").Rows
					sb.Append("<tr>")
					sb.Append("<td>")
					' The Name column is filled from the LoginName field.
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r.Item("LoginName"))))
					sb.Append("</td>")

					sb.Append("<td>")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r.Item("Username"))))
					sb.Append("</td>")

					sb.Append("<td>")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r.Item("UnitNumber"))))
					sb.Append("</td>")

					sb.Append("<td>")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r.Item("Address1"))))
					sb.Append("</td>")

					sb.Append("<td>")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r.Item("City"))))
					sb.Append("</td>")

					sb.Append("<td>")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r.Item("State"))))
					sb.Append("</td>")

					sb.Append("<td>")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r.Item("ZipCode"))))
					sb.Append("</td>")


					sb.Append("<td>")
					' Unlike the details report, this value is shown as text through sNull and
					' HtmlEncode rather than formatted as a date, so its appearance depends on
					' what the procedure returns.
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(r.Item("LastLoggedIn"))))
					sb.Append("</td>")

					sb.Append("</tr>")
				Next
				sb.Append("<tr><td>&nbsp;</td></tr>")
				sb.Append("</td></tr></table>")
				sb.Append("</table>")
				sb.Append(vbNewLine)
				sb.Append("</body></html>")
				mHTML = sb.ToString ' put the finished web page into the mHTML member variable
				Return True

			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try

		Catch ex As Exception
			' Logs and rethrows anything that escapes the inner handler. Finally records the
			' elapsed time on every exit.
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

		Const MethodName = NameOf(RunReport)
		LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
		Dim sw = Stopwatch.StartNew()
		Try
			Try
				mDS = New DataSet
				' Only the client ID, passed through iNull, is appended to the command text. erMsg
				' goes to SelectFill, and a failed fill returns False with that message.
				If Not DT.SelectFill("EXEC [LoadCaliberWebUsageReportData] " & xNullFunctions.iNull(ClientID), "CWUsage", mDS, erMsg) Then
					Return False
				End If

				' Runs only after a successful fill, since the HTML step reads mDS; its failure
				' and message are passed straight back.
				If Not RunHTMLReport(erMsg) Then Return False
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch ex As Exception
			LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function
End Class
