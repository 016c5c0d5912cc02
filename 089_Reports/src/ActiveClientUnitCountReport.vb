' Builds an HTML page that lists each client whose Active value validates, with unit counts, a
' units total and active and inactive client counts. RunReport only wraps RunHTMLReport with
' timing and fault logging. RunHTMLReport fetches its own data, using the current user's RefID,
' then walks the rows and stores the finished page in mHTML. Exceptions raised while building are
' returned as erMsg with False; the outer handler logs and rethrows only what escapes the inner
' catch.
Imports CommonClasses
Imports System.Text
Imports System.Reflection
Imports LoggingService
Imports SharedObjects.Globals
Imports SharedObjects.Functions
Imports System.Data.OleDb
Imports AlmeVo.BuildParam
Imports AlmeVo.xNullFunctions

Public Class ActiveClientUnitCountReport
	Inherits ReportBase
	Private mStartDate As Date
	Private mEndDate As Date
	Private mDS As DataSet
	''' <summary>
	''' Set by the constructor; an empty name leaves out the top heading line.
	''' </summary>
	Private mMgmtCoName As String = ""
	Public Overrides ReadOnly Property ReportName() As String
		Get
			Return "ActiveClientUnitCountReport"
		End Get
	End Property
	Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal mgmtCoName As String)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.ActiveClientUnitCountReport)
		ReportTitle = "Active Client Unit Count"
		mMgmtCoName = mgmtCoName
	End Sub
	''' <summary>
	''' Returns RunHTMLReport's result unchanged; faults are logged and rethrown, and the elapsed
	''' time is logged in every case.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
		Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
		Try
			RunReport = RunHTMLReport(erMsg)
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
				sb.Append("<head><title>Active Client/Unit Count Report</title>")
				sb.Append("<style>")

				sb.Append("</style> ")
				sb.Append("</head>")
				sb.Append("<body>")
				sb.Append("<div style=""font-family: Arial; font-size: 11px;"">")
				' HTML-encoded so characters such as & or < in the name cannot break the markup.
				sb.Append(IIf(mMgmtCoName = "", "", "<center><span style=""font-size: 18px;"">" & System.Net.WebUtility.HtmlEncode(mMgmtCoName) & "</span><br /></center>"))
				sb.Append("<center><span style=""font-size: 18px;"">Active Client/Unit Count Report</span><br />")
				sb.Append(Date.Now)
				sb.Append("<br /><br /><br /></center>")
				'************************************************
				'Build Column Headings
				sb.Append("<table cellspacing=""0"" cellpadding=""0""><tr>")
				sb.Append("<th align=""left"" style=""border-bottom: solid 1px black"">Client</th><th style=""border-bottom: solid 1px black"">&nbsp;</th><th style=""border-bottom: solid 1px black"">Units</th></tr>")
				'************************************************

				Dim ds As New DataSet
				Dim total As Integer = 0
				Dim activeCount As Integer = 0
				Dim trainingClientName As String = ""
				Dim params(0) As OleDbParameter
				params(0) = BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0)
				' When the fill returns False, no data rows are written; the table still closes
				' with only its heading row and the method returns True.
				If DT.ExecuteSPFill("[RPT_ActiveClientUnitCountData]", params, "C", ds, erMsg) Then
					For Each row As DataRow In ds.Tables("C").Rows
						Dim isActive As Boolean = False
						Dim isTrainingClient As Boolean = bNull(row("IsTrainingClient"), 0, True)
						If Not (sNull(row("Active"), 0, True) = "") Then
							' The row counts as active only when the decoded value splits into
							' exactly two parts, the first equals the row's ClientID as an
							' integer, and the second is exactly "yes" (case-sensitive). For
							' example, with ClientID 42, "42|yes" is active, while "42|Yes" or
							' "41|yes" is not.
							Dim sActive() As String = DECRYPT64(sNull(row("Active"), 0, True)).Split("|"c)
							If sActive.Length = 2 Then
								If iNull(sActive(0), 0, True) = iNull(row("ClientID"), 0, True) And sActive(1) = "yes" Then isActive = True
							End If
						End If

						If isActive Then
							Dim cnt As Integer = iNull(row("UnitCount"), 0, True)
							activeCount += 1
							' A training client still counts toward activeCount, but its units are
							' forced to 0 so they never reach the total, and its row gets an
							' asterisk. trainingClientName is overwritten, so only the last
							' training client is named.
							If isTrainingClient Then
								cnt = 0
								trainingClientName = " (1 training client:  " & System.Net.WebUtility.HtmlEncode(sNull(row("ClientName"), 0, True)) & ")"
							End If
							total += cnt
							sb.Append("<tr")
							' activeCount is incremented before this test, so the first active row
							' is plain, the second is shaded, and so on.
							sb.Append(IIf(activeCount Mod 2 = 0, " style=""background-color: aliceblue""", ""))
							sb.Append("><td>")
							sb.Append(System.Net.WebUtility.HtmlEncode(sNull(row("ClientName"), 0, True)))
							sb.Append("</td><td width=""5px"">&nbsp;</td><td align=""right"">")
							sb.Append(cnt)
							sb.Append(IIf(isTrainingClient, "*", ""))
							sb.Append("</td></tr>")
						End If
					Next
					' No summary rows appear when total is 0, even if active clients exist, for
					' example when every active client has zero units or is a training client.
					If total > 0 Then
						sb.Append("<tr><td colspan=""2"" align=""right"">Total:&nbsp;&nbsp;</td><td align=""right"" style=""border-top: solid 1px black;"">")
						sb.Append(total)
						sb.Append("</td></tr>")
						sb.Append("<tr><td colspan=""3""><br />Total Active Clients:  ")
						sb.Append(activeCount)
						sb.Append(trainingClientName)
						' Inactive equals all fetched rows minus active ones; for example, 10 rows
						' with 7 active prints "Total Inactive Clients:  3". The line is omitted
						' when every row is active.
						sb.Append(IIf(activeCount < ds.Tables("C").Rows.Count, "<br />Total Inactive Clients:  " & ds.Tables("C").Rows.Count - activeCount, ""))
						sb.Append("</td></tr>")
					End If
				End If

				sb.Append("</table>")
				sb.Append("</div></body></html>")

				mHTML = sb.ToString
				Return True
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
		Catch ex As Exception
			MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
			Throw
		Finally
			sw.Stop()
			MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function
End Class
