' Produces a printable HTML list of account exceptions for one client as of a given date. A
' constructor stores the client, title, client name and as-of date, and optionally a
' UserReportDefinition. RunReport runs RPT_ExceptionReport into a fresh DataSet table named "EX"
' and then calls RunHTMLReport, which turns each row into one line of a ten-column table and
' stores the page in mHTML. Failures in the query or the page build come back as False with the
' message in erMsg. Both methods log their timing through LoggingService.MethodTimeLogger.
Imports System.Net
Imports System.Text
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects
Imports CommonObjects

Public Class ExceptionReport
	Inherits CommonClasses.ReportBase

#Region "Member Variables"
	''' <summary>
	''' Holds table "EX" from RunReport; RunHTMLReport reads it, so the query must run first.
	''' </summary>
	Private mDS As DataSet
	''' <summary>
	''' Printed in the page header and also passed to the stored procedure, extended to the end of
	''' that day.
	''' </summary>
	Private mASOfDate As Date
	''' <summary>
	''' Set only by the second constructor; RunHTMLReport builds its page only while this is
	''' Nothing.
	''' </summary>
	Private mURD As UserReportDefinition

#End Region

#Region "Properties"

	Public Overrides ReadOnly Property ReportName As String
		Get
			Return "ExceptionReport"
		End Get
	End Property

#End Region

#Region "Constructors"

	''' <summary>
	''' Sets the base-class ClientID, ReportTitle and ClientName and leaves mURD as Nothing, so the
	''' standard page is produced.
	''' </summary>
	Public Sub New(_cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.Exceptions)
		ClientID = iClientID
		ReportTitle = sReportName
		ClientName = sClientName
		mASOfDate = dAsOfDate
	End Sub

	''' <summary>
	''' Same as the first constructor, but also keeps the given UserReportDefinition in mURD.
	''' </summary>
	Public Sub New(_cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As Date, ByVal udr As UserReportDefinition, ByVal byCC As Boolean)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.Exceptions)
		ClientID = iClientID
		ReportTitle = sReportName
		ClientName = sClientName
		mASOfDate = dAsOfDate
		mURD = udr
	End Sub

#End Region

#Region "Functions"

	''' <summary>
	''' Unlike the escrow report, the inner Try here also catches exceptions from the query and the
	''' page build, returning False with ex.Message in erMsg. The outer catch logs and rethrows only
	''' what escapes the inner Try. A new DataSet replaces any earlier result on each run.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

		LoggingService.MethodTimeLogger.Enter(GetType(ExceptionReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Dim SQL As String

			Try
				mDS = New DataSet
				SQL = ""

				' The as-of date is rebuilt with the time 23:59:59, so a date at midnight becomes
				' the last second of the same day and the whole day is covered. The client ID and
				' that value are formatted by xNullFunctions and concatenated into the EXEC text.
				SQL = "EXEC  [RPT_ExceptionReport] " & xNullFunctions.iNull(ClientID, 0, True) & ", " & xNullFunctions.dNull(New DateTime(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 23, 59, 59), 1, True)

				If Not Globals.DT.SelectFill(SQL, "EX", mDS, erMsg) Then
					Return False
				End If

				' A False result from RunHTMLReport, together with the erMsg it set, is passed
				' straight back.
				If Not RunHTMLReport(erMsg) Then
					Return False
				End If

			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch exLog As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(ExceptionReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), exLog)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(ExceptionReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

	''' <summary>
	''' Builds the page into a StringBuilder and assigns mHTML only once every row is written.
	''' Timing is logged in the Finally whichever path is taken.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

		LoggingService.MethodTimeLogger.Enter(GetType(ExceptionReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
		Dim sw As Stopwatch = Stopwatch.StartNew()
		Try
			Dim sb As StringBuilder

			If mURD Is Nothing Then

				Try
					sb = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

					sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
					sb.Append("<head><title>")
					sb.Append(WebUtility.HtmlEncode(ReportTitle))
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
					sb.Append("@media print {")
					sb.Append("thead {display: table-header-group;}")
					sb.Append("}")
					sb.Append(vbCrLf)
					sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
					sb.Append("</style>")
					sb.Append(vbCrLf)
					sb.Append("<table width = ""100%"" border = ""0"">")
					sb.Append(vbCrLf)
					sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

					Dim iColumns As Integer = 10

					' The header rows sit inside thead, which the print style repeats on each
					' page. The ten column headings match both iColumns and the ten cells written
					' for each row.
					sb.Append("<thead>")
					sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>")
					sb.Append(WebUtility.HtmlEncode(ClientName))
					sb.Append("</td></tr>")
					sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>")
					sb.Append(WebUtility.HtmlEncode(ReportTitle))
					sb.Append("</td></tr>")
					sb.Append("<tr><td class=""header"" colspan=""" & iColumns.ToString & """>")
					sb.Append(mASOfDate.ToShortDateString)
					sb.Append("</td></tr>")
					sb.Append("<tr><td>&nbsp;</td></tr>")
					sb.Append("<tr>")
					sb.Append("<th></th>")
					sb.Append("<th align=""left"">Account Number</th>")
					sb.Append("<th align=""left"">Homeowner</th>")
					sb.Append("<th align=""left"">Address</th>")
					sb.Append("<th align=""left"">Lot #</th>")
					sb.Append("<th align=""right"">Exception Type</th>")
					sb.Append("<th align=""right"">End Date</th>")
					sb.Append("<th align=""right"">&nbsp;&nbsp;</th>")
					sb.Append("<th align=""left"">Reason</th>")
					sb.Append("<th align=""right"">Last Payment Date</th>")
					sb.Append("</tr>")
					sb.Append("</thead>")

					' Rows are written in the order the procedure returns them, with no grouping
					' or totals.
					For Each dr As DataRow In mDS.Tables("EX").Rows
						sb.Append("<tr>")
						sb.Append("<td></td>")
						sb.Append("<td align=""left"">")
						sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("AccountNumber"), 0, True)))
						sb.Append("</td>")
						sb.Append("<td align=""left"">")
						sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("DisplayName"), 0, True)))
						sb.Append("</td>")
						sb.Append("<td align=""left"">")
						sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("Address1"), 0, True)))
						' The unit number is appended after a space only when present; for
						' example, Address1 "12 Main St" and UnitNumber "4B" give "12 Main St 4B".
						' Each part is encoded separately.
						sb.Append(IIf(xNullFunctions.sNull(dr.Item("UnitNumber"), 0, True) = "", "", " " & WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("UnitNumber"), 0, True))))
						sb.Append("</td>")
						sb.Append("<td align=""left"">")
						sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("LotNumber"), 0, True)))
						sb.Append("</td>")
						Dim etp As String = ""
						' Only the two listed exception types get a label; any other value leaves
						' the cell empty.
						Select Case CType(xNullFunctions.iNull(dr.Item("ExceptionType"), 0, True), AlmeVo.Enums.ExceptionTypes)
							Case AlmeVo.Enums.ExceptionTypes.DelinquencyException
								etp = "Delinquency"
							Case AlmeVo.Enums.ExceptionTypes.BillingException
								etp = "Billing"
						End Select
						sb.Append("<td align=""left"">")
						sb.Append(etp)
						sb.Append("</td>")
						sb.Append("<td align=""right"">")
						' EndDate is always converted with CDate, unlike LastPaymentDate below,
						' which is checked first.
						sb.Append(CDate(xNullFunctions.dNull(dr.Item("EndDate"), 0, True)).ToShortDateString)
						sb.Append("</td>")
						sb.Append("<td align=""right"">&nbsp;&nbsp;</td>")
						sb.Append("<td align=""left"">")
						sb.Append(WebUtility.HtmlEncode(xNullFunctions.sNull(dr.Item("Reason"), 0, True)))
						sb.Append("</td>")
						' When the string form of LastPaymentDate is empty, the cell is left blank
						' instead of being converted to a date.
						If xNullFunctions.sNull(dr.Item("LastPaymentDate"), 0, True) = "" Then
							sb.Append("<td align=""right""></td>")
						Else
							sb.Append("<td align=""right"">")
							sb.Append(CDate(xNullFunctions.dNull(dr.Item("LastPaymentDate"), 0, True)).ToShortDateString)
							sb.Append("</td>")
						End If
						sb.Append("</tr>")

					Next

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
			End If

		Catch exLog As Exception
			LoggingService.MethodTimeLogger.Fault(GetType(ExceptionReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), exLog)
			Throw
		Finally
			sw.Stop()
			LoggingService.MethodTimeLogger.Log(GetType(ExceptionReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

	Private Function GetAddress(ByVal dr As DataRow) As String
		Dim sAddress As String = ""
		If xNullFunctions.sNull(dr.Item("Address1"), 0, True) <> "" Then sAddress = sAddress & xNullFunctions.sNull(dr.Item("Address1"), 0, True)
		If xNullFunctions.sNull(dr.Item("Address1"), 0, True) <> "" Then sAddress &= IIf(sAddress = "", "", " ") & xNullFunctions.sNull(dr.Item("Address1"), 0, True)
		Return sAddress
	End Function

#End Region

End Class
