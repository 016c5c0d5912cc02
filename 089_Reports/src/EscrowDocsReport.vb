' Produces a printable HTML listing of escrow document records for a date range and a client
' selection. The listing is grouped by client, with a document count for each client and a grand
' total. The constructor only stores the range, the client ID string and the title. RunReport runs
' the GetEDReportData procedure into a fresh DataSet table named "ED" and then hands off to
' RunHTMLReport, which reads that table and writes the page into mHTML. Both methods report
' failure through their Boolean result and the erMsg string, and time themselves through
' LoggingService.MethodTimeLogger.
Imports System.Net
Imports System.Text
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects
Imports CommonObjects

Public Class EscrowDocsReport
	Inherits CommonClasses.ReportBase

#Region "Member Variables"

	''' <summary>
	''' Date range and client selection are kept from the constructor and passed, in this order, as
	''' the three stored procedure arguments in RunReport.
	''' </summary>
	Private mStartDate As Date
	Private mEndDate As Date
	Private mClientIDString As String
	''' <summary>
	''' Filled by RunReport with table "ED", which is the only table RunHTMLReport reads, so
	''' RunHTMLReport must run after a successful RunReport. If RunHTMLReport is called alone while
	''' this is Nothing, the resulting exception is caught and comes back as False with its message
	''' in erMsg.
	''' </summary>
	Private mDS As DataSet

#End Region

#Region "Properties"

	Public Overrides ReadOnly Property ReportName As String
		Get
			Return "EscrowDocsReport"
		End Get
	End Property

#End Region

#Region "Constructors"

	''' <summary>
	''' Only stores values; no data is read until RunReport is called.
	''' </summary>
	Public Sub New(_cp As CaliberData.ConnectionParameters, ByVal StartDate As Date, ByVal EndDate As Date, ByVal ClientIDString As String, ByVal ReportTitle As String)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.EscrowDocs)
		mStartDate = StartDate
		mEndDate = EndDate
		mClientIDString = ClientIDString
		Me.ReportTitle = ReportTitle
	End Sub

#End Region

#Region "Functions"

	''' <summary>
	''' Builds the whole page in one StringBuilder and assigns it to mHTML only at the end, so a
	''' failure partway leaves mHTML untouched. The inner Try turns any build error into a False
	''' result with the exception message in erMsg. The outer Try logs and rethrows anything else,
	''' and the Finally always logs the elapsed time.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

		' The MethodInfo is looked up with a ByRef String parameter type so that GetMethod matches
		' this signature; the same lookup is repeated for the fault and timing calls.
		LoggingService.MethodTimeLogger.Enter(GetType(EscrowDocsReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Try
				Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

				sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
				sb.Append("<head><title>")
				sb.Append(WebUtility.HtmlEncode(ReportTitle))
				sb.Append("</title>")
				' fPrint hides the page elements named lPrint and lClose while window.print runs
				' and shows them again afterwards.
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

				sb.Append("<style type=""text/css"">")
				sb.Append("table.bodyStyle {")
				sb.Append(vbCrLf)
				sb.Append("page-break-after:auto; ")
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
				sb.Append("table.bodyStyle td {")
				sb.Append(vbCrLf)
				sb.Append("font-family:Arial;font-size:8pt;")
				' mso-number-format:\@ asks Excel to treat cell contents as text when this HTML is
				' opened there.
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
				' Repeating the thead group on each printed page keeps the title and run date at
				' the top of every sheet.
				sb.Append("@media print {")
				sb.Append("thead {display: table-header-group;}")
				sb.Append("}")
				sb.Append(vbCrLf)
				sb.Append("p.break { page-break-before: always; }")
				sb.Append(vbCrLf)
				sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
				sb.Append("</style>")
				sb.Append(vbCrLf)
				sb.Append("<table width = ""100%"" border = ""0"">")
				sb.Append(vbCrLf)
				sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

				' Used only as the colspan of full-width rows such as titles, client headers and
				' count footers.
				Dim iColumns As Integer = 10

				sb.Append("<thead>")
				sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>")
				' The title is encoded first and then each " - " is turned into a line break, so
				' "Escrow Docs - Client A" prints as two header lines while any markup in the
				' title stays escaped.
				sb.Append(WebUtility.HtmlEncode(ReportTitle).Replace(" - ", "<br />"))
				sb.Append("</td></tr>")
				sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>")
				sb.Append(Date.Today.ToShortDateString)
				sb.Append("</td></tr>")
				sb.Append("<tr><td>&nbsp;</td></tr>")
				sb.Append("</thead>")

				' sClient is the client name of the group being written, iClientCount counts that
				' group's rows, and iTotalCount counts all rows.
				Dim sClient As String = ""
				Dim iClientCount As Integer = 0
				Dim iTotalCount As Integer = 0

				' Rows must arrive ordered by ClientName, because a new group starts whenever the
				' name differs from the previous row's; an unsorted table would show the same
				' client in several groups. A row whose name equals the empty string starts no
				' group, because sClient starts empty.
				For Each dr As DataRow In mDS.Tables("ED").Rows
					If xNullFunctions.sNull(dr.Item("ClientName"), 0, True) <> sClient Then
						' Before a later group starts, this writes the previous group's count
						' footer, closes the current table, and opens a fresh nested table with a
						' spacer row. The first group skips this because sClient is still empty.
						If sClient <> "" Then
							sb.Append("<tr>")
							sb.Append("<td align=""left"" colspan=""" & iColumns.ToString & """ height=""22"">")
							sb.Append(WebUtility.HtmlEncode(sClient))
							sb.Append(":&nbsp;&nbsp;")
							sb.Append(iClientCount.ToString)
							sb.Append(" document")
							' IIf picks the plural suffix: a count of 1 gives "1 document", while
							' 0 or 2 give "documents".
							sb.Append(IIf(iClientCount = 1, "", "s"))
							sb.Append("</td>")
							sb.Append("</tr>")
							sb.Append("</td></tr></table>")
							sb.Append("</table>")
							sb.Append(vbCrLf)
							sb.Append("<table width = ""100%"" border = ""0"">")
							sb.Append(vbCrLf)
							sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
							sb.Append("<tr><td colspan=""")
							sb.Append(iColumns.ToString)
							sb.Append(""">&nbsp;</td></tr>")
						End If
						sb.Append("<tr>")
						sb.Append("<th colspan=""" & iColumns.ToString & """ align=""left"">")
						sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("ClientName"), 0, True)))
						sb.Append("</th>")
						sb.Append("</tr>")
						sb.Append("<tr>")
						sb.Append("<th align=""left"">Date</th>")
						sb.Append("<th align=""left"">Unit Address</th>")
						sb.Append("<th align=""left"">Owner</th>")
						sb.Append("<th align=""left"">Template</th>")
						sb.Append("<th align=""left"">Preparer</th>")
						sb.Append("<th align=""center"">Delivery Method</th>")
						sb.Append("<th align=""left"">Email</th>")
						sb.Append("</tr>")
						' The running group name and count are reset only after the header is
						' written, so the row below is counted as the group's first.
						sClient = xNullFunctions.sNull(dr.Item("ClientName"), 0, True)
						iClientCount = 0
					End If

					sb.Append("<tr>")
					sb.Append("<td align=""left"">")
					' TransactionDate is converted with CDate and shown in the current culture's
					' short date format.
					sb.Append(CDate(xNullFunctions.dNull(dr.Item("TransactionDate"), 0, True)).ToShortDateString)
					sb.Append("</td>")
					sb.Append("<td align=""left"">")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("UnitAddress"), 0, True)))
					sb.Append("</td>")
					sb.Append("<td align=""left"">")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("Owner"), 0, True)))
					sb.Append("</td>")
					sb.Append("<td align=""left"">")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("Template"), 0, True)))
					sb.Append("</td>")
					sb.Append("<td align=""left"">")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("Preparer"), 0, True)))
					sb.Append("</td>")
					sb.Append("<td align=""center"">")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("DeliveryMethod"), 0, True)))
					sb.Append("</td>")
					sb.Append("<td align=""left"">")
					sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("Email"), 0, True)))
					sb.Append("</td>")
					sb.Append("</tr>")
					iClientCount += 1
					iTotalCount += 1
				Next

				' The last group has no following client change to trigger its footer, so it is
				' written here. Example: names A, A, B give "A: 2 documents" inside the loop, "B:
				' 1 document" here and "Grand Total: 3 documents" below. With no rows, neither
				' footer appears.
				If mDS.Tables("ED").Rows.Count > 0 Then
					sb.Append("<tr>")
					sb.Append("<td align=""left"" colspan=""" & iColumns.ToString & """ height=""22"">")
					sb.Append(WebUtility.HtmlEncode(sClient))
					sb.Append(":&nbsp;&nbsp;")
					sb.Append(iClientCount.ToString)
					sb.Append(" document")
					sb.Append(IIf(iClientCount = 1, "", "s"))
					sb.Append("</td>")
					sb.Append("</tr>")
				End If

				If iTotalCount > 0 Then
					sb.Append("<tr>")
					sb.Append("<td align=""left"" colspan=""" & iColumns.ToString & """ height=""22"">Grand Total:&nbsp;&nbsp;")
					sb.Append(iTotalCount.ToString)
					sb.Append(" document")
					sb.Append(IIf(iTotalCount = 1, "", "s"))
					sb.Append("</td>")
					sb.Append("</tr>")
				End If

				sb.Append("</td></tr></table>")
				sb.Append("</table>")
				sb.Append(vbCrLf)
				sb.Append("</body></html>")

				mHTML = sb.ToString
			Catch ex As Exception
				erMsg = ex.Message
				Return False

			End Try
			Return True
		Catch exLog As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(EscrowDocsReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), exLog)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(EscrowDocsReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

	''' <summary>
	''' Replaces mDS on every call, so a rerun never mixes old rows with new ones. Returns False,
	''' with erMsg set by SelectFill, if the query fails; otherwise it returns RunHTMLReport's
	''' result. Exceptions are logged through MethodTimeLogger.Fault and rethrown rather than turned
	''' into False.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

		LoggingService.MethodTimeLogger.Enter(GetType(EscrowDocsReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Dim SQL As String

			mDS = New DataSet
			SQL = ""

			' The SQL text is built by concatenating the start date, the end date and the client
			' ID string, each formatted by xNullFunctions, in the order the procedure receives
			' them.
			SQL = "EXEC GetEDReportData " & xNullFunctions.dNull(mStartDate, 1, True) & ", " & xNullFunctions.dNull(mEndDate, 1, True) & ", " & xNullFunctions.sNull(mClientIDString, 1, True)

			' The table name "ED" must match the name RunHTMLReport reads.
			If Not Globals.DT.SelectFill(SQL, "ED", mDS, erMsg) Then
				Return False
			End If

			Return RunHTMLReport(erMsg)
		Catch exLog As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(EscrowDocsReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), exLog)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(EscrowDocsReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

#End Region

End Class
