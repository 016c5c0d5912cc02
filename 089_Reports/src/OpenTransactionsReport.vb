' Turns a Windows Forms DataGridView into one printable XHTML page, along with an optional extra
' row and a block of name, mailing and property address text. The constructor only copies its
' arguments into fields and into the base properties ClientName and ReportTitle. Nothing is read
' from the grid until RunReport or RunHTMLReport runs. RunReport just calls RunHTMLReport, which
' builds the page in a StringBuilder and stores it in mHTML, or returns False with erMsg set if
' building throws. Header spans, header cells and data cells all follow the grid's visible
' columns, so the address block lines up with the table below it.
Imports CaliberData
Imports ThemeTools.ThemeTools
Imports CommonClasses
Imports CommonClasses.ReportBase
Imports LoggingService
Imports System.Net

''' <summary>
''' Report over a grid the caller has already filled. It keeps references to the grid and the row,
''' so the page shows their state when RunHTMLReport runs, not when the object was built.
''' </summary>
Public Class OpenTransactionsReport
	Inherits ReportBase
	''' <summary>
	''' Source grid: its visible columns give the headers and spans, and its visible rows give the
	''' body.
	''' </summary>
	Private mdg As DataGridView
	''' <summary>
	''' Optional row written before the grid's own rows; may be Nothing. Its cells are read by the
	''' grid's column indexes.
	''' </summary>
	Private mdgvr As DataGridViewRow
	''' <summary>
	''' Unit* fields fill the right-hand Property Address side of the heading; Mailing* fields fill
	''' the left side under the display name.
	''' </summary>
	Private mUnitUnitNumber As String = ""
	Private mUnitAddress1 As String = ""
	Private mUnitAddress2 As String = ""
	Private mUnitCSV As String = ""
	Private mMailingUnitNumber As String = ""
	Private mMailingAddress1 As String = ""
	Private mMailingAddress2 As String = ""
	Private mMailingCSZ As String = ""
	''' <summary>
	''' Account number; when empty, the Account# heading row is left out.
	''' </summary>
	Private mTransAccount As String = ""
	Private mDisplayName As String = ""

	Private mURD As UserReportDefinition = Nothing

	Public Sub New(ByVal _cp As ConnectionParameters, ByVal dg As DataGridView, ByVal ndgvr As DataGridViewRow, ByVal sReportName As String, ByVal UnitUnitNumber As String, ByVal sDisplayName As String, ByVal UnitAddress1 As String, ByVal UnitAddress2 As String, ByVal MailingAddressLine1 As String, ByVal MailingAddressLine2 As String, ByVal MailingUnitNumber As String, ByVal MailingCSZ As String, ByVal UnitCSZ As String, ByVal TransactionAccount As String, ByVal sClientName As String)
		MyBase.New(_cp, AlmeVo.Enums.ReportTypes.OpenTransactions)

		mdg = dg
		mdgvr = ndgvr
		mMailingAddress1 = MailingAddressLine1
		mMailingAddress2 = MailingAddressLine2
		mMailingUnitNumber = MailingUnitNumber
		mMailingCSZ = MailingCSZ
		ClientName = sClientName
		ReportTitle = sReportName
		mUnitUnitNumber = UnitUnitNumber
		mDisplayName = sDisplayName
		mUnitAddress1 = UnitAddress1
		mUnitAddress2 = UnitAddress2
		mUnitCSV = UnitCSZ
		mTransAccount = TransactionAccount
	End Sub

	''' <summary>
	''' Fixed identifier, independent of the title passed to the constructor.
	''' </summary>
	Public Overrides ReadOnly Property ReportName() As String
		Get
			Return "OpenTransactionReport"
		End Get
	End Property

	''' <summary>
	''' Builds the page in one pass: style and print script, heading rows, one header row, then the
	''' optional extra row and every visible grid row. On success it sets mHTML and returns True. On
	''' an exception during the build it returns False with erMsg set, and mHTML keeps its previous
	''' value.
	''' </summary>
	Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
		' The timing scope and Stopwatch wrap the whole build, and Finally logs the elapsed
		' milliseconds whether the method returns or throws.
		Using MethodTimeLogger.Enter(CurrentMethod, "Shared.Report Execution", False)
			Dim sw = Stopwatch.StartNew()
			Try

				If mURD Is Nothing Then
					Try
						Dim sHTML As New Text.StringBuilder
						sHTML.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
						sHTML.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
						sHTML.Append("<head><title>")
						sHTML.Append(ReportTitle)
						sHTML.Append("</title>")
						' fPrint hides the elements with ids lPrint and lClose, prints the window,
						' then shows them again so they stay off the printout.
						sHTML.Append("<script language=""javascript"" type=""text/javascript""> ")
						sHTML.Append("function fPrint()")
						sHTML.Append("{")
						sHTML.Append(" document.all.lPrint.style.visibility = ""hidden"";")
						sHTML.Append(" document.all.lClose.style.visibility = ""hidden"";")
						sHTML.Append(" window.print();")
						sHTML.Append(" document.all.lPrint.style.visibility = ""visible"";")
						sHTML.Append(" document.all.lClose.style.visibility = ""visible"";")
						sHTML.Append("}")
						sHTML.Append("</script> </head><body>")
						sHTML.Append("<style type=""text/css"">")
						sHTML.Append("table.bodyStyle {")

						sHTML.Append(vbCrLf)
						sHTML.Append("background-color: white;")
						sHTML.Append(vbCrLf)
						sHTML.Append("cellpadding:0;cellspacing:0;")
						sHTML.Append("}")
						sHTML.Append(vbCrLf)
						sHTML.Append("table.bodyStyle th {")

						sHTML.Append(vbCrLf)
						sHTML.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
						sHTML.Append("cellpadding:0;cellspacing:0;")
						sHTML.Append("border-style:groove;")
						sHTML.Append(vbCrLf)
						sHTML.Append("border-bottom-width:2px;")
						sHTML.Append(vbCrLf)
						sHTML.Append("border-top-width:0px;")
						sHTML.Append(vbCrLf)
						sHTML.Append("border-right-width:0px;")
						sHTML.Append(vbCrLf)
						sHTML.Append("border-left-width:0px;}")
						sHTML.Append(vbCrLf)
						sHTML.Append("table.bodyStyle td.header {")

						sHTML.Append(vbCrLf)
						sHTML.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
						sHTML.Append("}")
						sHTML.Append(vbCrLf)
						sHTML.Append("table.bodyStyle td.headerL {")

						sHTML.Append(vbCrLf)
						sHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:left;")
						sHTML.Append("}")
						sHTML.Append(vbCrLf)
						sHTML.Append("table.bodyStyle td.headerR {")

						sHTML.Append(vbCrLf)
						sHTML.Append("font-family:Arial;font-size:9pt; font-weight:bold;text-align:right;")
						sHTML.Append("}")
						sHTML.Append(vbCrLf)
						sHTML.Append("table.bodyStyle td {")

						sHTML.Append(vbCrLf)
						sHTML.Append("font-family:Arial;font-size:8pt;")
						' mso-number-format:\@ tells Office to treat cell values as text, so
						' values such as account numbers keep leading zeros when the page is
						' opened in Excel.
						sHTML.Append("mso-number-format:\@;")
						sHTML.Append(vbCrLf)
						sHTML.Append("}")
						sHTML.Append("table.bodyStyle td.total {")

						sHTML.Append(vbCrLf)
						sHTML.Append("font-family:Arial;font-size:8pt;")
						sHTML.Append("cellpadding:0;")
						sHTML.Append("border-style:groove;")
						sHTML.Append(vbCrLf)
						sHTML.Append("border-bottom-width:0px;")
						sHTML.Append(vbCrLf)
						sHTML.Append("border-top-width:1px;")
						sHTML.Append(vbCrLf)
						sHTML.Append("border-right-width:0px;")
						sHTML.Append(vbCrLf)
						sHTML.Append("border-left-width:0px;}")
						sHTML.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
						sHTML.Append("</style>")
						sHTML.Append(vbCrLf)
						sHTML.Append("<table width = ""100%"" border = ""0"">")
						sHTML.Append(vbCrLf)

						sHTML.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

						' colCount drives the loops, which skip hidden columns inside them, while
						' visibleCount gives the spans. Mixing the two would misalign the heading
						' with the table.
						Dim colCount As Integer = mdg.Columns.Count
						Dim visibleCount As Integer = mdg.Columns.GetColumnCount(DataGridViewElementStates.Visible)
						Dim midpoint As Integer = Math.Floor(colCount / 2)
						Dim isUneven As Boolean = IIf(colCount Mod 2 = 0, False, True)

						' The right side is fixed at two cells and the left takes the rest: 7
						' visible columns give 5 + 2, so each heading row spans the table width.
						' The spans only work out with at least two visible columns.
						Dim leftColSpan As Integer = 0
						Dim rightColSpan As Integer = 2

						' The spans are computed from the visible columns, the same columns for
						' which header and data cells are written.
						leftColSpan = visibleCount - rightColSpan
						sHTML.Append("<tr><td class=""header"" colspan=""")
						sHTML.Append(visibleCount)
						sHTML.Append(""">")
						sHTML.Append(ReportTitle)
						sHTML.Append("</td></tr>")
						' Client name and account rows are optional, written only for non-empty
						' values, and span every visible column.
						If ClientName <> "" Then
							sHTML.Append("<tr><td class=""header"" colspan=""")
							sHTML.Append(visibleCount)
							sHTML.Append(""">")
							sHTML.Append(ClientName)
							sHTML.Append("</td></tr>")
						End If

						If mTransAccount <> "" Then
							sHTML.Append("<tr><td class=""header"" colspan=""")
							sHTML.Append(visibleCount)
							sHTML.Append(""">Account#: ")
							sHTML.Append(mTransAccount)
							sHTML.Append("</td></tr>")
						End If
						' The display name sits in the left span. The underlined Property Address
						' caption labels the right span, which holds the Unit* address lines
						' below.
						sHTML.Append("<tr><td class=""headerL"" align=""left"" colspan=""")
						sHTML.Append(leftColSpan.ToString)
						sHTML.Append(""">")
						sHTML.Append(WebUtility.HtmlEncode(mDisplayName))
						sHTML.Append("</td>")
						sHTML.Append("<td class=""headerL"" align=""left"" colspan=""")
						sHTML.Append(rightColSpan.ToString)
						sHTML.Append("""><u>Property Address</u></td></tr>")

						sHTML.Append("<tr><td class=""headerL"" align=""left"" colspan=""")
						sHTML.Append(leftColSpan.ToString)
						sHTML.Append(""">")
						sHTML.Append(WebUtility.HtmlEncode(mMailingAddress1))
						' A unit number is appended as " #n" only when non-empty; for example, 12
						' Main St with unit 4B gives 12 Main St #4B.
						sHTML.Append(IIf(mMailingUnitNumber <> "", " #" & WebUtility.HtmlEncode(mMailingUnitNumber), ""))
						sHTML.Append("</td>")
						sHTML.Append("<td class=""headerL"" align=""right"" colspan=""")
						sHTML.Append(rightColSpan.ToString)
						sHTML.Append(""">")
						sHTML.Append(WebUtility.HtmlEncode(mUnitAddress1))
						sHTML.Append(IIf(mUnitUnitNumber <> "", " #" & WebUtility.HtmlEncode(mUnitUnitNumber), ""))
						sHTML.Append("</td></tr>")

						If mMailingAddress2 <> "" Or mUnitAddress2 <> "" Then
							sHTML.Append("<tr><td class=""headerL"" align=""left"" colspan=""")
							sHTML.Append(leftColSpan.ToString)
							sHTML.Append(""">")
							sHTML.Append(WebUtility.HtmlEncode(mMailingAddress2))
							sHTML.Append("</td>")
							sHTML.Append("<td class=""headerL"" align=""right"" colspan=""")
							sHTML.Append(rightColSpan.ToString)
							sHTML.Append(""">")
							sHTML.Append(WebUtility.HtmlEncode(mUnitAddress2))
							sHTML.Append("</td></tr>")
						End If
						sHTML.Append("<tr><td class=""headerL"" align=""left"" colspan=""")
						sHTML.Append(leftColSpan.ToString)
						sHTML.Append(""">")
						sHTML.Append(WebUtility.HtmlEncode(mMailingCSZ))
						sHTML.Append("</td>")
						sHTML.Append("<td class=""headerL"" align=""right"" colspan=""")
						sHTML.Append(rightColSpan.ToString)
						sHTML.Append(""">")
						sHTML.Append(WebUtility.HtmlEncode(mUnitCSV))
						sHTML.Append("</td></tr>")

						' Blank spacer row between the address block and the column headers.
						sHTML.Append("<tr><td>&nbsp;</td></tr>")

						' Header cells follow the column collection order, skipping hidden
						' columns. They use the same MiddleRight test as the data cells, so each
						' header aligns with its values.
						sHTML.Append("<tr>")
						For i As Integer = 0 To colCount - 1
							Dim dgvc As DataGridViewColumn = mdg.Columns(i)
							If dgvc.Visible = True Then
								If dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
									sHTML.Append("<th align=""right"">")
								Else
									sHTML.Append("<th align=""left"">")
								End If
								sHTML.Append(WebUtility.HtmlEncode(dgvc.HeaderText))
								sHTML.Append("</th>")
							End If
						Next
						sHTML.Append("</tr>")

						' The extra row comes first, and only when it exists and is visible. It is
						' indexed by the grid's column index j, so it needs a cell for every grid
						' column.
						If Not mdgvr Is Nothing Then
							If mdgvr.Visible = True Then
								sHTML.Append("<tr>")
								For j As Integer = 0 To colCount - 1
									Dim dgvc As DataGridViewColumn = mdg.Columns(j)
									If dgvc.Visible = True Then
										If dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
											sHTML.Append("<td align=""right"">")
										Else
											sHTML.Append("<td align=""left"">")
										End If

										' Each value passes through sNull and then HtmlEncode, so
										' characters such as < or & in cell text are escaped.
										sHTML.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(mdgvr.Cells(j).Value, , True).ToString))
										sHTML.Append("</td>")
									End If
								Next

								sHTML.Append("</tr>")
							End If
						End If

						' Every grid row follows in collection order; rows with Visible set to
						' False are left out, so the page matches what the grid shows.
						For Each dgVR As DataGridViewRow In mdg.Rows()
							If dgVR.Visible = True Then
								sHTML.Append("<tr>")
								For j As Integer = 0 To colCount - 1
									Dim dgvc As DataGridViewColumn = mdg.Columns(j)
									If dgvc.Visible = True Then
										If dgvc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight Then
											sHTML.Append("<td align=""right"">")
										Else
											sHTML.Append("<td align=""left"">")
										End If

										sHTML.Append(WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(dgVR.Cells(j).Value, , True).ToString))
										sHTML.Append("</td>")
									End If
								Next

								sHTML.Append("</tr>")
							End If
						Next
						sHTML.Append("</td></tr></table>")
						sHTML.Append("</table>")
						sHTML.Append(vbCrLf)
						sHTML.Append("</body></html>")
						' Only a complete build reaches this assignment, so a failure never leaves
						' a half-built page in mHTML.
						mHTML = sHTML.ToString
					Catch Ex As Exception
						' Build errors come back through erMsg and False rather than being thrown;
						' the outer handler logs and rethrows anything else.
						erMsg = Ex.Message
						Return False
					End Try
					Return True
				End If
			Catch ex As Exception
				MethodTimeLogger.Fault(CurrentMethod, ex) : Throw
			Finally
				sw.Stop() : MethodTimeLogger.Log(CurrentMethod, sw.ElapsedMilliseconds, String.Format("Shared.Report Execution"))
			End Try

		End Using
	End Function

	''' <summary>
	''' Override of the base entry point: adds its own timing scope around RunHTMLReport and returns
	''' that result unchanged.
	''' </summary>
	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		Using MethodTimeLogger.Enter(CurrentMethod, "Shared.Report Execution", False)
			Dim sw = Stopwatch.StartNew()
			Try
				Return RunHTMLReport(erMsg)
			Catch ex As Exception
				MethodTimeLogger.Fault(CurrentMethod, ex) : Throw
			Finally
				sw.Stop() : MethodTimeLogger.Log(CurrentMethod, sw.ElapsedMilliseconds, String.Format("Shared.Report Execution"))
			End Try

		End Using
	End Function

End Class
