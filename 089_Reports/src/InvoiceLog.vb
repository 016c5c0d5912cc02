' Builds a printable XHTML invoice log page from two grids, an Actions grid and a General Ledger
' Entries grid, and assigns it to mHTML. The constructor stores both grid references and the
' title. RunReport calls RunHTMLReport, which writes the page head, styles, a title and date
' header, and then one table per grid. Both tables use the same column rules for headers and
' cells. A failure while building the page comes back as False with erMsg set, and each run method
' is timed through MethodTimeLogger under one shared category.
Imports ControlsLib
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums
Imports CommonClasses
Imports LoggingService
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Apart from the two grid references, the report's state (connection, report type, title) is
''' handed to or kept through MyBase.
''' </summary>
Public Class InvoiceLog
	Inherits ReportBase

    ''' <summary>
    ''' The grids are kept by reference and read only when the report runs. The output reflects the
    ''' grid contents at that moment, not at construction.
    ''' </summary>
    Dim mDGWFA As DJDataGridView
    ''' <summary>
    ''' Feeds the General Ledger Entries section, while mDGWFA feeds the Actions section above it.
    ''' </summary>
    Dim mdgGLEntries As DJDataGridView


    ''' <summary>
    ''' sReportTitle is used both as the page title and as the first header row.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal dgWFA As DJDataGridView, ByVal dgGLEntries As DJDataGridView, ByVal sReportTitle As String)

        ' The base receives the connection parameters and the InvoiceLog report type. ReportTitle
        ' is set only after this call returns, so the value passed in replaces whatever the base
        ' holds at that point.
        MyBase.New(_cp, ReportTypes.InvoiceLog)
        mDGWFA = dgWFA
        mdgGLEntries = dgGLEntries
        MyBase.ReportTitle = sReportTitle

    End Sub


	Public Overrides ReadOnly Property ReportName() As String
		Get
			' A fixed name that does not depend on the title passed to the constructor.
			Return "InvoiceLog"
		End Get
	End Property


    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' The logger scope is disposed when the Using block ends, after the Finally block below
        ' has written the elapsed time.
        Using MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            ' The stopwatch starts before the Try, so the time logged in Finally covers the whole
            ' build, including failed runs.
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                ' The inner Try turns any failure while building the page into a False result with
                ' erMsg set. Such failures are swallowed here and never reach the Fault log in the
                ' outer handler.
                Try
                    ' The whole page is accumulated in this builder and turned into a string only
                    ' once every section has been appended.
                    Dim sbHTMLBody As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                    Dim dTodaysDate As Date
                    sbHTMLBody.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                    sbHTMLBody.Append("<head><title>")
                    sbHTMLBody.Append(MyBase.ReportTitle)
                    sbHTMLBody.Append("</title>")
                    ' fPrint hides the elements named lPrint and lClose while window.print runs,
                    ' then shows them again, so they do not appear on paper.
                    sbHTMLBody.Append("<script language=""javascript"" type=""text/javascript""> ")
                    sbHTMLBody.Append("function fPrint()")
                    sbHTMLBody.Append("{")
                    sbHTMLBody.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                    sbHTMLBody.Append(" document.all.lClose.style.visibility = ""hidden"";")
                    sbHTMLBody.Append(" window.print();")
                    sbHTMLBody.Append(" document.all.lPrint.style.visibility = ""visible"";")
                    sbHTMLBody.Append(" document.all.lClose.style.visibility = ""visible"";")
                    sbHTMLBody.Append("}")
                    sbHTMLBody.Append("</script> </head><body>")
                    sbHTMLBody.Append("<style type=""text/css"">")
                    sbHTMLBody.Append("table.bodyStyle {")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("background-color: white;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("cellpadding:0;cellspacing:0;")
                    sbHTMLBody.Append("}")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("table.bodyStyle th {")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sbHTMLBody.Append("cellpadding:0;cellspacing:0;")
                    sbHTMLBody.Append("border-style:groove;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("border-bottom-width:2px;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("border-top-width:0px;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("border-right-width:0px;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("border-left-width:0px;}")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("table.bodyStyle td.SubHeader {")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                    sbHTMLBody.Append("cellpadding:0;cellspacing:0;}")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("table.bodyStyle td.header {")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                    sbHTMLBody.Append("}")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("table.bodyStyle td {")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("font-family:Arial;font-size:8pt;")
                    ' mso-number-format:\@ makes Excel treat each cell as text when this HTML is
                    ' opened there, so values are not reformatted as numbers or dates.
                    sbHTMLBody.Append("mso-number-format:\@;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("}")
                    sbHTMLBody.Append("table.bodyStyle td.total {")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("font-family:Arial;font-size:8pt;")
                    sbHTMLBody.Append("cellpadding:0;")
                    sbHTMLBody.Append("border-style:groove;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("border-bottom-width:0px;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("border-top-width:1px;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("border-right-width:0px;")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("border-left-width:0px;}")
                    ' Inside the print media block, thead rows are set to display as a table
                    ' header group, which browsers repeat at the top of each printed page.
                    sbHTMLBody.Append("@media print {")
                    sbHTMLBody.Append("thead {display: table-header-group;}")
                    sbHTMLBody.Append("}")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                    sbHTMLBody.Append("</style>")
                    sbHTMLBody.Append(vbNewLine)
                    ' The outer table has one column. Its rows hold the title, the date, a spacer,
                    ' and then each section's table nested in its own cell.
                    sbHTMLBody.Append("<table width = ""100%"" class=""bodyStyle"" border = ""0"">")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("<tr><td class=""header"">")
                    sbHTMLBody.Append(MyBase.ReportTitle)
                    sbHTMLBody.Append("</td></tr>")
                    sbHTMLBody.Append("<tr><td class=""header"">")
                    ' Uses the local machine date, printed in the current culture's short date
                    ' format.
                    dTodaysDate = DateTime.Today
                    sbHTMLBody.Append(dTodaysDate.ToShortDateString)
                    sbHTMLBody.Append("</td></tr>")
                    sbHTMLBody.Append("<tr><td>&nbsp;</td></tr>")
                    ' The Actions section table opens inside a row of the outer table, and its
                    ' header row and data rows are appended next.
                    sbHTMLBody.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                    ' colspan is fixed at 4 and does not follow the number of printed columns.
                    sbHTMLBody.Append("<tr><td class=""subHeader"" colspan=""4"" >Actions</td></tr>")

                    ' The header row holds one th per printed column.
                    sbHTMLBody.Append("<tr>")

                    ' Column order follows the Columns collection. DisplayIndex is not consulted,
                    ' so user-reordered columns print in their original order.
                    For Each c As DataGridViewColumn In Me.mDGWFA.Columns
                        If c.Visible Then
                            ' A visible column with an empty header is dropped entirely, in both
                            ' the header and the rows.
                            If (c.HeaderText <> "") Then
                                ' The type checks run in this order: text box column, checkbox
                                ' column, then anything else. Any other column type, such as a
                                ' combo box column, gets a left-aligned header with its text.
                                If TypeOf c Is DataGridViewTextBoxColumn Then
                                    ' The "amount" match is trimmed and case-insensitive. For
                                    ' example, " Amount " matches, but the "ü" check below is an
                                    ' exact comparison.
                                    If c.HeaderText.Trim.ToLower = "amount" Then
                                        ' For example, with visible text columns "Date" and
                                        ' "Amount", a hidden column and a checkbox column
                                        ' "Posted", the header prints Date left-aligned, Amount
                                        ' right-aligned and Posted centred. Each data row then
                                        ' gets exactly three cells.
                                        sbHTMLBody.Append("<th align=""right"">")
                                        sbHTMLBody.Append(c.HeaderText)
                                        sbHTMLBody.Append("</th>")
                                    ElseIf c.HeaderText = "ü" Then
                                        ' The heading text itself is not printed. The cell holds
                                        ' three non-breaking spaces, which keeps the column narrow
                                        ' but present.
                                        sbHTMLBody.Append("<th align=""right"">&nbsp;&nbsp;&nbsp;</th>")
                                    Else
                                        sbHTMLBody.Append("<th align=""left"">")
                                        sbHTMLBody.Append(c.HeaderText)
                                        sbHTMLBody.Append("</th>")
                                    End If
                                ElseIf TypeOf c Is DataGridViewCheckBoxColumn Then
                                    sbHTMLBody.Append("<th align=""center"">")
                                    sbHTMLBody.Append(c.HeaderText)
                                    sbHTMLBody.Append("</th>")
                                Else
                                    sbHTMLBody.Append("<th align=""left"">")
                                    sbHTMLBody.Append(c.HeaderText)
                                    sbHTMLBody.Append("</th>")
                                End If
                            End If
                        End If

                    Next
                    sbHTMLBody.Append("</tr>")
                    ' Rows come from AllRows with no visibility or selection filter applied here.
                    For Each row As DataGridViewRow In Me.mDGWFA.AllRows
                        ' Each grid row becomes one tr, with a cell for each column that passed
                        ' the header filters.
                        sbHTMLBody.Append("<tr>")

                        ' The row loop must apply the same filters and branch order as the header
                        ' loop above: visible, non-empty header, then column type. Otherwise cells
                        ' shift under the wrong headings, so change both loops together.
                        For Each c As DataGridViewColumn In Me.mDGWFA.Columns
                            If c.Visible Then
                                If (c.HeaderText <> "") Then
                                    If TypeOf c Is DataGridViewTextBoxColumn Then
                                        If c.HeaderText.Trim.ToLower = "amount" Then
                                            sbHTMLBody.Append("<td align=""right"">")
                                            ' Columns.IndexOf(c) maps the column back to its
                                            ' position in the Columns collection, which
                                            ' GetCellValue takes along with the row. The lookup is
                                            ' repeated for every cell.
                                            sbHTMLBody.Append(xNullFunctions.decNull(Me.mDGWFA.GetCellValue(row, Me.mDGWFA.Columns.IndexOf(c))))
                                            sbHTMLBody.Append("</td>")
                                        ElseIf (c.HeaderText = "ü") Then
                                            ' The cell value is never read for this column, so
                                            ' every row prints the same blank padding whatever the
                                            ' grid holds.
                                            sbHTMLBody.Append("<td align=""right"">&nbsp;&nbsp;&nbsp;</td>")
                                        Else
                                            sbHTMLBody.Append("<td align=""left"">")
                                            sbHTMLBody.Append(Me.mDGWFA.GetCellValue(row, Me.mDGWFA.Columns.IndexOf(c)))
                                            sbHTMLBody.Append("</td>")
                                        End If
                                    ElseIf TypeOf c Is DataGridViewCheckBoxColumn Then
                                        ' A checkbox cell prints "X" when bNull returns True and a
                                        ' blank otherwise.
                                        If xNullFunctions.bNull(Me.mDGWFA.GetCellValue(row, Me.mDGWFA.Columns.IndexOf(c))) Then
                                            sbHTMLBody.Append("<td align=""center"">X</td>")
                                        Else
                                            sbHTMLBody.Append("<td align=""center"">&nbsp;</td>")
                                        End If
                                    Else
                                        ' Columns that are neither text box nor checkbox columns
                                        ' have their value passed through sNull before it is
                                        ' appended.
                                        sbHTMLBody.Append("<td align=""left"">")
                                        sbHTMLBody.Append(xNullFunctions.sNull(Me.mDGWFA.GetCellValue(row, Me.mDGWFA.Columns.IndexOf(c))))
                                        sbHTMLBody.Append("</td>")
                                    End If
                                End If
                            End If

                        Next

                        sbHTMLBody.Append("</tr>")

                    Next
                    sbHTMLBody.Append("<tr>")
                    sbHTMLBody.Append("</tr>")

                    sbHTMLBody.Append("</td></tr></table>")

                    ' The General Ledger Entries table follows in the next row, preceded by two
                    ' blank spacer rows.
                    sbHTMLBody.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")

                    sbHTMLBody.Append("<tr><td>&nbsp;</td></tr>")
                    sbHTMLBody.Append("<tr><td>&nbsp;</td></tr>")

                    ' colspan is fixed at 6 and does not follow the number of printed columns.
                    sbHTMLBody.Append("<tr><td class=""subHeader"" colspan=""6"" >General Ledger Entries</td></tr>")

                    sbHTMLBody.Append("<tr>")

                    ' Same column rules as the Actions section. The four loops in this method must
                    ' stay in step with one another.
                    For Each c As DataGridViewColumn In Me.mdgGLEntries.Columns
                        If c.Visible Then
                            If (c.HeaderText <> "") Then
                                If TypeOf c Is DataGridViewTextBoxColumn Then
                                    If c.HeaderText.Trim.ToLower = "amount" Then
                                        sbHTMLBody.Append("<th align=""right"">")
                                        sbHTMLBody.Append(c.HeaderText)
                                        sbHTMLBody.Append("</th>")
                                    ElseIf c.HeaderText = "ü" Then
                                        sbHTMLBody.Append("<th align=""right"">&nbsp;&nbsp;&nbsp;</th>")
                                    Else
                                        sbHTMLBody.Append("<th align=""left"">")
                                        sbHTMLBody.Append(c.HeaderText)
                                        sbHTMLBody.Append("</th>")
                                    End If
                                ElseIf TypeOf c Is DataGridViewCheckBoxColumn Then
                                    sbHTMLBody.Append("<th align=""center"">")
                                    sbHTMLBody.Append(c.HeaderText)
                                    sbHTMLBody.Append("</th>")
                                Else
                                    sbHTMLBody.Append("<th align=""left"">")
                                    sbHTMLBody.Append(c.HeaderText)
                                    sbHTMLBody.Append("</th>")
                                End If
                            End If
                        End If

                    Next
                    sbHTMLBody.Append("</tr>")
                    ' As in the Actions section, every row from AllRows is printed, with no
                    ' filtering in this method.
                    For Each row As DataGridViewRow In Me.mdgGLEntries.AllRows
                        sbHTMLBody.Append("<tr>")

                        For Each c As DataGridViewColumn In Me.mdgGLEntries.Columns
                            If c.Visible Then
                                If (c.HeaderText <> "") Then
                                    If TypeOf c Is DataGridViewTextBoxColumn Then
                                        ' The amount match is the same trimmed, lower-cased
                                        ' comparison used in the header loop. This keeps the
                                        ' right-aligned cells under the right-aligned heading.
                                        If c.HeaderText.Trim.ToLower = "amount" Then
                                            sbHTMLBody.Append("<td align=""right"">")
                                            sbHTMLBody.Append(xNullFunctions.decNull(Me.mdgGLEntries.GetCellValue(row, Me.mdgGLEntries.Columns.IndexOf(c))))
                                            sbHTMLBody.Append("</td>")
                                        ElseIf (c.HeaderText = "ü") Then
                                            sbHTMLBody.Append("<td align=""right"">&nbsp;&nbsp;&nbsp;</td>")
                                        Else
                                            sbHTMLBody.Append("<td align=""left"">")
                                            ' Plain text cells in this section are passed through
                                            ' sNull before they are appended.
                                            sbHTMLBody.Append(xNullFunctions.sNull(Me.mdgGLEntries.GetCellValue(row, Me.mdgGLEntries.Columns.IndexOf(c))))
                                            sbHTMLBody.Append("</td>")
                                        End If
                                    ElseIf TypeOf c Is DataGridViewCheckBoxColumn Then
                                        ' As in the Actions section, the checkbox cell shows "X"
                                        ' only when bNull returns True for the value.
                                        If xNullFunctions.bNull(Me.mdgGLEntries.GetCellValue(row, Me.mdgGLEntries.Columns.IndexOf(c))) Then
                                            sbHTMLBody.Append("<td align=""center"">X</td>")
                                        Else
                                            sbHTMLBody.Append("<td align=""center"">&nbsp;</td>")
                                        End If
                                    Else
                                        sbHTMLBody.Append("<td align=""left"">")
                                        sbHTMLBody.Append(xNullFunctions.sNull(Me.mdgGLEntries.GetCellValue(row, Me.mdgGLEntries.Columns.IndexOf(c))))
                                        sbHTMLBody.Append("</td>")
                                    End If
                                End If
                            End If

                        Next

                        sbHTMLBody.Append("</tr>")

                    Next
                    sbHTMLBody.Append("<tr>")
                    sbHTMLBody.Append("</tr>")

                    sbHTMLBody.Append("</td></tr></table>")
                    ' Closes the one-column outer table opened before the title row.
                    sbHTMLBody.Append("</table>")
                    sbHTMLBody.Append(vbNewLine)
                    sbHTMLBody.Append("</body></html>")

                    ' This is the only place mHTML is assigned in this method, so a caller sees a
                    ' new page only when the method returns True.
                    mHTML = sbHTMLBody.ToString
                Catch ex As Exception
                    ' Only the exception message is passed back, and mHTML keeps its previous
                    ' value.
                    erMsg = ex.Message
                    ' Returning here skips the Return True below. The outer Finally still runs, so
                    ' a failed build is still timed and logged.
                    Return False
                End Try

                Return True

            Catch ex As Exception
                ' Exceptions that escape the inner Try are recorded as a fault and then rethrown
                ' unchanged. Throw keeps the original stack trace, so the caller sees the same
                ' exception.
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                ' Runs on every exit path (the False return, the True return or a rethrow), so
                ' exactly one timing entry is written per call.
                sw.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
            End Try
        End Using
    End Function


    ''' <summary>
    ''' Delegates to RunHTMLReport, which is timed separately, so one run writes two timing entries
    ''' under the same category.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Using MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Shared.Report Execution")
            Dim sw As Stopwatch = Stopwatch.StartNew()
            Try
                ' The result and erMsg come straight from RunHTMLReport. Because erMsg is passed
                ' ByRef, a message set there reaches this method's caller without being copied.
                Return RunHTMLReport(erMsg)

            Catch ex As Exception
                ' Given the inner handling in RunHTMLReport, this handler sees only exceptions
                ' that escape it. Each one is logged as a fault under this method and then
                ' rethrown unchanged.
                MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                ' The elapsed time logged here includes the nested RunHTMLReport call and its own
                ' logging, so it is never shorter than that method's entry.
                sw.Stop()
                MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Shared.Report Execution")
            End Try
        End Using
    End Function
End Class
