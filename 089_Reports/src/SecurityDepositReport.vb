' Produces a client's security deposit report as of a given day. RunReport trims the date to
' midnight, runs the REPORT_SecurityDeposits procedure into mDS, then calls RunHTMLReport.
' RunHTMLReport walks the first result table, keeps at most the rows its primary-row rules allow,
' negates each kept balance for display and the total, and stores the finished page in mHtml. The
' HTML step depends on mDS having been filled by RunReport first.
Imports CommonClasses.RenderingExtensions
Imports DevExpress.XtraPrinting
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports CommonObjects
Imports ThemeTools
Imports Integrations

Public Class SecurityDepositReport
	Inherits CommonClasses.ReportBase

	''' <summary>
	''' Filled by RunReport and read by RunHTMLReport, whose row loop also writes IsPrimary back
	''' into these rows.
	''' </summary>
	Dim mDS As DataSet
	Dim mASOfDate As Date
	Dim mARSQFTObjects As ArrayList
	''' <summary>
	''' The first constructor leaves this Nothing, which is the case in which RunHTMLReport builds
	''' the page.
	''' </summary>
	Dim mURD As UserReportDefinition = Nothing
	Sub New(_cp As ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dAsOfDate As Date)
		MyBase.New(_cp, Enums.ReportTypes.vSecurityDeposits)
		Me.ClientID = iClientID
		ReportTitle = sReportName
		ClientName = sClientName
		mASOfDate = dAsOfDate
	End Sub
	Sub New(_cp As ConnectionParameters, iClientID As Integer, sReportName As String, sClientName As String, dAsOfDate As Date, uURD As UserReportDefinition)
		MyBase.New(_cp, Enums.ReportTypes.vSecurityDeposits)
		Me.ClientID = iClientID
		ReportTitle = sReportName
		ClientName = sClientName
		mASOfDate = dAsOfDate
		mURD = uURD
	End Sub
	Public Overrides ReadOnly Property ReportName() As String
		Get
			Return "SecurityDepositReport"
		End Get
	End Property
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		TimingLogger.Log($"{Me.GetType().FullName}.RunReport")

		Try
			mDS = New DataSet
			Dim sSQL As String = ""
			' Drops the time part, so 3:45 PM on a day becomes 12:00 AM that day before it is sent
			' to the procedure and shown in the header.
			mASOfDate = New Date(mASOfDate.Year, mASOfDate.Month, mASOfDate.Day, 0, 0, 0)

			' The client ID and the midnight date are the procedure's two arguments, formatted by
			' iNull and dNull.
			sSQL = "EXEC [REPORT_SecurityDeposits] " & iNull(ClientID) & ", " & dNull(mASOfDate, 1)

			' If the fill fails, the method returns before any HTML is built, with erMsg as filled
			' by SelectFillDataset.
			If Not DT.SelectFillDataset(sSQL, "data", mDS, erMsg) Then
				Return False
			End If
			If Not RunHTMLReport(erMsg) Then Return False
		Catch ex As Exception
			erMsg = ex.Message
			Return False
		End Try
		Return True
	End Function
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		TimingLogger.Log($"{Me.GetType().FullName}.RunHTMLReport")

		' With a report definition present, no HTML is written, mHtml is left as it was and the
		' function still returns True.
		If mURD IsNot Nothing Then
		Else
			Try
				'Creates the HTML code to be displayed.
				Dim html As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

				html.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
				html.Append("<head><title>")
				html.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
				html.Append("</title>")
				' fPrint hides the elements with ids lPrint and lClose while the browser prints,
				' then shows them again.
				html.Append("<script language=""javascript"" type=""text/javascript""> ")
				html.Append("function fPrint()")
				html.Append("{")
				html.Append(" document.all.lPrint.style.visibility = ""hidden"";")
				html.Append(" document.all.lClose.style.visibility = ""hidden"";")
				html.Append(" window.print();")
				html.Append(" document.all.lPrint.style.visibility = ""visible"";")
				html.Append(" document.all.lClose.style.visibility = ""visible"";")
				html.Append("}")
				html.Append("</script> </head><body>")
				'*****************CSS****************
				html.Append("<style type=""text/css"">")
				html.Append("table.bodyStyle {")
				html.Append(vbNewLine)
				html.Append("background-color: white;")
				html.Append(vbNewLine)
				html.Append("cellpadding:0;cellspacing:0;")
				html.Append("}")
				html.Append(vbNewLine)
				html.Append("table.bodyStyle th {")
				html.Append(vbNewLine)
				html.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
				html.Append("cellpadding:0;cellspacing:0;")
				html.Append("border-style:groove;")
				html.Append(vbNewLine)
				html.Append("border-bottom-width:2px;")
				html.Append(vbNewLine)
				html.Append("border-top-width:0px;")
				html.Append(vbNewLine)
				html.Append("border-right-width:0px;")
				html.Append(vbNewLine)
				html.Append("border-left-width:0px;}")
				html.Append(vbNewLine)
				html.Append("table.bodyStyle td.header {")
				html.Append(vbNewLine)
				html.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
				html.Append("}")
				html.Append(vbNewLine)
				html.Append("table.bodyStyle td {")
				html.Append(vbNewLine)
				html.Append("font-family:Arial;font-size:8pt;")
				' Office's mso-number-format with \@ makes Excel read these cells as text if the
				' page is opened there.
				html.Append("mso-number-format:\@;")
				html.Append(vbNewLine)
				html.Append("}")
				html.Append("table.bodyStyle td.total {")
				html.Append(vbNewLine)
				html.Append("font-family:Arial;font-size:8pt;")
				html.Append("cellpadding:0;")
				html.Append("border-style:groove;")
				html.Append(vbNewLine)
				html.Append("border-bottom-width:0px;")
				html.Append(vbNewLine)
				html.Append("border-top-width:1px;")
				html.Append(vbNewLine)
				html.Append("border-right-width:0px;")
				html.Append(vbNewLine)
				html.Append("border-left-width:0px;}")
				' Showing thead as a table-header-group repeats the title and column headings on
				' every printed page.
				html.Append("@media print {")
				html.Append("thead {display: table-header-group;}")
				html.Append("}")
				html.Append(vbNewLine)
				html.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
				html.Append("</style>")
				html.Append(vbNewLine)
				'***************END CSS**************
				html.Append("<table width = ""100%"" border = ""0"">")
				html.Append(vbNewLine)
				html.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
				'Number of columns for the header.
				Dim iColSpanCnt As Integer = 5
				html.Append("<thead>")
				html.Append("<tr><td class=""header"" colspan=""")
				html.Append(iColSpanCnt.ToString)
				html.Append(""">")
				html.Append(System.Net.WebUtility.HtmlEncode(ReportTitle))
				html.Append("</td></tr>")

				html.Append("<tr><td class=""header"" colspan=""")
				html.Append(iColSpanCnt.ToString)
				html.Append(""">")
				html.Append(System.Net.WebUtility.HtmlEncode(ClientName))
				html.Append("</td></tr>")

				html.Append("<tr><td class=""header"" colspan=""")
				html.Append(iColSpanCnt.ToString)
				html.Append(""">")
				html.Append(mASOfDate.ToShortDateString)
				html.Append("</td></tr>")
				html.Append("<tr><td>&nbsp;</td></tr>")
				'ROW 1 OF HEADER
				html.Append("<tr>")
				html.Append("<th></th>")
				html.Append("<th align=""left"">Cost Center</th>")
				html.Append("<th align=""left"">Unit Address</th>")
				html.Append("<th align=""left"">Owner</th>")
				html.Append("<th align=""right"">Security Deposit Balance</th>")
				html.Append("</tr>")
				html.Append("</thead>")

				'*********Make data rows***********
				Dim dTotal As Decimal = 0.0@
				For Each drTrans As DataRow In mDS.Tables(0).Rows
					Dim writeLine As Boolean = True
					' A row whose IsCurrent is false and whose balance is zero is never shown;
					' every other non-primary row goes through the unit-account check below.
					If (Not bNull(drTrans("IsCurrent"))) And decNull(drTrans("SecDepBalance")) = 0 Then
						writeLine = False
					ElseIf (Not bNull(drTrans("IsPrimary"))) Then
						' Another row of the same unit account is already primary, possibly
						' because an earlier pass of this loop marked it, so this row is dropped.
						If (mDS.Tables(0).Select("IsPrimary = 1 AND UnitAccountid = " & iNull(drTrans("UnitAccountID"))).Length > 0) Then
							writeLine = False
						Else
							' No primary exists yet: each row of the account with a nonzero
							' balance is marked primary, and this row is written only if it is one
							' of them. Example: rows A (0) and B (-100) of account 7; at A, B
							' becomes primary and A is skipped; at B, IsPrimary is now true, so B
							' is written once.
							writeLine = False
							Dim boolPrimaryExists As Boolean = False
							For Each drAccount As DataRow In mDS.Tables(0).Select("UnitAccountID = " & iNull(drTrans("UnitAccountID")))
								If (decNull(drAccount("SecDepBalance")) <> 0) Then
									boolPrimaryExists = True
									If (drAccount Is drTrans) Then
										writeLine = True
									End If
									drAccount("IsPrimary") = True
								End If
							Next
							' All rows of the account have zero balances, so this first one
							' becomes primary and is written; later rows of that account then hit
							' the check at the top and are skipped.
							If (Not writeLine And Not boolPrimaryExists) Then
								drTrans("IsPrimary") = True
								writeLine = True
							End If
						End If
					End If

					If writeLine = True Then
						' Balances are negated, so a stored -250 is shown as 250 and adds 250 to
						' the total.
						dTotal += (decNull(drTrans("SecDepBalance")) * -1)
						html.Append("<tr>")
						html.Append("<td></td>")
						html.Append("<td align=""left"">")
						html.Append(System.Net.WebUtility.HtmlEncode(sNull(drTrans("CostCenterName"))))
						html.Append("</td>")
						html.Append("<td align=""left"">")
						html.Append(System.Net.WebUtility.HtmlEncode(sNull(drTrans("Address1"))))
						html.Append("</td>")
						html.Append("<td align=""Left"">")
						html.Append(System.Net.WebUtility.HtmlEncode(sNull(drTrans("DisplayName"))))
						html.Append("</td>")
						html.Append("<td align=""right"">")
						' Passing -1 as the digit count uses the regional default number of
						' decimals.
						html.Append(FormatCurrency(decNull(drTrans("SecDepBalance")) * -1, -1))
						html.Append("</td>")
						html.Append("</tr>")
					End If
				Next
				'**************************


				'*********FOOTER********
				html.Append("<tr>")
				html.Append("<td class=""total""></td>")
				html.Append("<td class=""total"" align=""left"">&nbsp;</td>")
				html.Append("<td class=""total"" align=""left"">&nbsp;</td>")
				html.Append("<td class=""total"" align=""Right""><b>Total:</b></td>")
				html.Append("<td class=""total"" align=""right""><b>")
				' The total is the sum of only the rows written above; it is zero when no row
				' passes.
				html.Append(FormatCurrency(dTotal))
				html.Append("</b></td>")
				html.Append("</tr>")

				html.Append("<tr><td>&nbsp;</td></tr>")
				html.Append("</table>")
				html.Append("</td></tr>")
				html.Append("</table>")
				html.Append(vbNewLine)
				html.Append("</body></html>")
				' mHtml holds the finished page for the caller, and is set only when the whole
				' build succeeds.
				mHtml = html.ToString
			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
		End If

		Return True
	End Function


End Class
