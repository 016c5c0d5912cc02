' Produces an HTML journal-entry listing for one client over a date range. The constructor widens
' the range to whole days. RunReport fills the "GLE" table of mDS through a stored procedure, then
' calls RunHTMLReport, which reads that table and writes the page into mHTML. RunHTMLReport
' therefore needs RunReport to have filled mDS first; called alone, mDS is Nothing and the inner
' catch turns the resulting exception into erMsg and False. Rows are grouped by TransactionID with
' a blank spacer row between groups, and each amount lands in either the Debit or Credit column.
Imports System.Text
Imports System.Reflection
Imports Caliber.Base.ClientServer
Imports System.Data.OleDb
Imports CommonClasses
Imports LoggingService
Imports SharedObjects.Globals
Imports SharedObjects.Functions
Imports SharedObjects.ClientData
Imports AlmeVo.BuildParam
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums.AllianceRelated

Public Class AllJEReport
	Inherits ReportBase
	Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal iClientID As Integer, ByVal dStartDate As Date, ByVal dEndDate As Date, ByVal sReportName As String, ByVal sClientName As String)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.AllJEReport)
		ClientID = iClientID
		mStartDate = dStartDate
		mEndDate = dEndDate
		ReportTitle = sReportName
		ClientName = sClientName
		' Truncates the start to midnight and extends the end to 23:59:59 so the whole last day is
		' included; for example, 3/1 14:20 to 3/5 09:00 becomes 3/1 00:00:00 to 3/5 23:59:59.
		mStartDate = New Date(mStartDate.Year, mStartDate.Month, mStartDate.Day, 0, 0, 0)
		mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
	End Sub

	''' <summary>
	''' mDS is filled by RunReport and read by RunHTMLReport.
	''' </summary>
	Private mStartDate As Date
	Private mEndDate As Date
	Private mDS As DataSet

	Public Overrides ReadOnly Property ReportName As String
		Get
			Return "AllJEReport"
		End Get
	End Property

	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
		Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
		Try
			Try
				mDS = New DataSet

				' OleDb binds parameters by position, so this order (client, start, end) must
				' match the stored procedure's parameter order.
				Dim params() As OleDbParameter = New ArrayList From {
					BuildParam(OleDbType.Integer, ClientID, "@ClientID", ParameterDirection.Input, 0),
					BuildParam(OleDbType.Date, mStartDate, "@StartDate", ParameterDirection.Input, 0),
					BuildParam(OleDbType.Date, mEndDate, "@EndDate", ParameterDirection.Input, 0)}.ToArray(GetType(OleDb.OleDbParameter))
				' On failure, erMsg comes from the fill, the HTML is not built, and mHTML keeps
				' whatever it held before.
				If Not DT.ExecuteSPFill("[GetAllJEReportData]", params, "GLE", mDS, erMsg) Then
					Return False
				End If

				If Not RunHTMLReport(erMsg) Then
					Return False
				End If
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
		Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
		Try
			Try
				Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

				sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
				sb.Append("<head><title>")
				sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
				sb.Append("</title>")
				sb.Append("</head><body>")
				' mso-number-format:\@ on cells asks Office applications to treat cell contents as
				' text instead of reformatting them.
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
				' Repeats the thead rows at the top of each printed page.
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
				' Must equal the nine th cells below, because the title and spacer rows span this
				' many columns; adding a column means updating both.
				Dim numCols As Integer = 9
				sb.Append("<thead>")

				sb.Append("<tr><td colspan=""")
				sb.Append(numCols.ToString)
				sb.Append(""" class=""header"">")
				sb.Append(System.Net.WebUtility.HtmlEncode(ClientName))
				sb.Append("</td></tr>")

				sb.Append("<tr><td colspan=""")
				sb.Append(numCols.ToString)
				sb.Append(""" class=""header"">")
				sb.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
				sb.Append("</td></tr>")

				sb.Append("<tr><td colspan=""")
				sb.Append(numCols.ToString)
				sb.Append(""" class=""header"">")
				sb.Append(mStartDate.ToShortDateString)
				sb.Append(" - ")
				sb.Append(mEndDate.ToShortDateString)
				sb.Append("</td></tr>")
				sb.Append("<tr><td>&nbsp;</td></tr>")

				sb.Append(vbCrLf)
				sb.Append("<tr>")
				sb.Append("<th></th>")
				sb.Append("<th align=""left"">Account</th>")
				sb.Append("<th align=""center"">Posting Date</th>")
				sb.Append("<th align=""center"">GLID</th>")
				sb.Append("<th align=""right"">Debit</th>")
				sb.Append("<th align=""center"">Credit</th>")
				sb.Append("<th align=""center"">&nbsp;&nbsp;</th>")
				sb.Append("<th align=""left"">Description</th>")
				sb.Append("<th align=""left"">Cost Center</th>")
				sb.Append("</tr>")
				sb.Append("</thead>")


				'for each row in the GLE table create a row in this grid
				Dim txID As Integer = 0
				' Grouping only notices a change between consecutive rows, so the procedure's row
				' order decides the groups; unsorted IDs would split one transaction into several
				' groups.
				For Each row As DataRow In mDS.Tables("GLE").Rows

					If Not (iNull(row("TransactionID"), 0, True) = txID) Then
						' txID starts at 0, so no spacer precedes the first group. For example,
						' IDs 5, 5, 8 give two rows, a spacer, then one row.
						If txID > 0 Then
							sb.Append("<tr><td colspan = """)
							sb.Append(numCols)
							sb.Append(""">&nbsp;</td></tr>")
						End If
						txID = iNull(row("TransactionID"), 0, True)
					End If
					'Debit vs Credit
					sb.Append("<tr>")
					sb.Append(vbCrLf)
					sb.Append("<td></td>")
					sb.Append("<td>")
					sb.Append(System.Net.WebUtility.HtmlEncode(sNull(row("Account"), 0, True)))
					sb.Append("</td>")
					sb.Append("<td align=""center"">")
					' The date prints in the current culture's short format.
					sb.Append(CDate(dNull(row("PostingDate"), 0, True)).ToShortDateString)
					sb.Append("</td>")
					sb.Append("<td align=""center"">")
					sb.Append(iNull(row("GLID"), 0, True))
					sb.Append("</td>")
					' The Debit flag only picks the column; the amount is printed as stored, so
					' its sign comes from the data. FormatCurrency uses the current culture, so
					' 125.5 shows as $125.50 under en-US.
					If bNull(row("Debit"), 0, True) Then
						'debit
						sb.Append("<td align=""right"">")
						sb.Append(FormatCurrency(decNull(row("Amount"), 0, True, Nothing)))
						sb.Append("</td>")
						sb.Append("<td>&nbsp;</td>")
					Else
						sb.Append("<td>&nbsp;</td>")
						sb.Append("<td align=""right"">")
						sb.Append(FormatCurrency(decNull(row("Amount"), 0, True, Nothing)))
						sb.Append("</td>")
					End If
					' Fills the blank separator column that matches the empty th in the header.
					sb.Append("<td align=""center"">&nbsp;&nbsp;</td>")
					sb.Append("<td align=""left"">")
					sb.Append(System.Net.WebUtility.HtmlEncode(sNull(row("Description"), 0, True)))
					sb.Append("</td>")
					sb.Append("<td align=""left"">")
					sb.Append(System.Net.WebUtility.HtmlEncode(sNull(row("CostCenter"), 0, True)))
					sb.Append("</td>")
					sb.Append("</tr>")
					sb.Append(vbCrLf)
				Next
				' Closes the inner report table and the outer cell that wraps it.
				sb.Append("</table></td></tr>")
				sb.Append(vbCrLf)

				sb.Append("</table>")
				sb.Append(vbCrLf)
				sb.Append("</body></html>")

				mHTML = sb.ToString
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			Return True
		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

End Class
