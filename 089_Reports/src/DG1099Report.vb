' Renders the rows of a Windows Forms DataGridView as a printable HTML table and stores the markup
' in the inherited mHTML field. Columns are first put in the order given by dgDisplayOrderSorter,
' and that one ordering is used for both the header row and every data row, so headers and cells
' line up. Rows are grouped into runs of equal values in the second cell. After each run the
' report writes an item-count row and a currency subtotal row. RunReport only wraps RunHTMLReport
' in timing and logging.
Imports CommonClasses
Imports CaliberData
Imports AlmeVo.xNullFunctions
Imports LoggingService
Imports System.Windows.Forms

Public Class DG1099Report
    Inherits ReportBase

    ''' <summary>
    ''' The grid is held by reference, so the report shows whatever columns and rows the grid has
    ''' when RunHTMLReport runs, not when the constructor ran.
    ''' </summary>
    Private mDG As DataGridView

    Sub New(ByVal _cp As ConnectionParameters, ByVal dg As DataGridView, ByVal sReportTitle As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.DG1099Report)

        mDG = dg
        ReportTitle = sReportTitle

    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "DG1099Report"
        End Get
    End Property

    ''' <summary>
    ''' Any exception thrown while building the HTML is caught by the inner Try, its message goes to
    ''' erMsg and the method returns False, leaving mHTML unchanged. The outer Catch only logs and
    ''' rethrows what escapes the inner block. The Finally logs elapsed time on every path.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim str As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                ' The columns are copied into an ArrayList because the grid's own collection
                ' cannot be sorted in place.
                Dim orderedColumns As New ArrayList()
                For Each col As DataGridViewColumn In mDG.Columns
                    orderedColumns.Add(col)
                Next
                Dim dgOrdder As New dgDisplayOrderSorter()

                orderedColumns.Sort(dgOrdder)

                str.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                str.Append("<head><title>" & ReportTitle & "</title>")
                str.Append("<script language=""javascript"" type=""text/javascript""> ")
                str.Append("function fPrint()")
                str.Append("{")
                ' The print function hides the lPrint and lClose elements while window.print runs
                ' and shows them again afterwards, so those controls do not appear on paper.
                str.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                str.Append(" document.all.lClose.style.visibility = ""hidden"";")
                str.Append(" window.print();")
                str.Append(" document.all.lPrint.style.visibility = ""visible"";")
                str.Append(" document.all.lClose.style.visibility = ""visible"";")
                str.Append("}")
                str.Append("</script> </head><body>")
                str.Append("<style type=""text/css"">")
                str.Append("table.bodyStyle {")
                str.Append("" & Chr(13) & Chr(10) & "background-color: white;")
                str.Append("" & Chr(13) & Chr(10) & "cellpadding:0;cellspacing:0;")
                str.Append("}")
                str.Append("" & Chr(13) & Chr(10) & "table.bodyStyle th {")
                str.Append("" & Chr(13) & Chr(10) & "font-family:Arial;font-size:8pt; font-weight:bold;")
                str.Append("cellpadding:0;cellspacing:0;")
                str.Append("border-style:groove;")
                str.Append("" & Chr(13) & Chr(10) & "border-bottom-width:2px;")
                str.Append("" & Chr(13) & Chr(10) & "border-top-width:0px;")
                str.Append("" & Chr(13) & Chr(10) & "border-right-width:0px;")
                str.Append("" & Chr(13) & Chr(10) & "border-left-width:0px;}")
                str.Append("" & Chr(13) & Chr(10) & "table.bodyStyle td.header {")
                str.Append("" & Chr(13) & Chr(10) & "font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                str.Append("}")
                str.Append("" & Chr(13) & Chr(10) & "table.bodyStyle td {")
                str.Append("" & Chr(13) & Chr(10) & "font-family:Arial;font-size:8pt;")
                ' mso-number-format with \@ makes Excel treat each cell as text when it opens this
                ' HTML, so values such as account numbers keep their leading zeros.
                str.Append("mso-number-format:\@;")
                str.Append("" & Chr(13) & Chr(10) & "}")
                str.Append("table.bodyStyle td.total {")
                str.Append("" & Chr(13) & Chr(10) & "font-family:Arial;font-size:8pt;")
                str.Append("cellpadding:0;")
                str.Append("border-style:groove;")
                str.Append("" & Chr(13) & Chr(10) & "border-bottom-width:0px;")
                str.Append("" & Chr(13) & Chr(10) & "border-top-width:1px;")
                str.Append("" & Chr(13) & Chr(10) & "border-right-width:0px;")
                str.Append("" & Chr(13) & Chr(10) & "border-left-width:0px;}")
                str.Append("@media print {")
                ' Setting thead to table-header-group makes the browser repeat the title, run date
                ' and column headers at the top of each printed page.
                str.Append("thead {display: table-header-group;}")
                str.Append("}")
                str.Append("" & Chr(13) & Chr(10) & "p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                str.Append("</style>")
                str.Append("" & Chr(13) & Chr(10) & "<table width = ""100%"" border = ""0"">")
                str.Append("" & Chr(13) & Chr(10) & "<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' The colspan of the title and run-date rows uses the full column count, including
                ' columns that have blank headers.
                Dim numCols As Integer = mDG.Columns.Count
                str.Append("<thead>")
                str.Append("<tr><td class=""header"" colspan=""" & numCols.ToString & """>" & ReportTitle & "</td></tr>")
                str.Append("<tr><td class=""header"" colspan=""" & numCols.ToString & """>Run Date: " & System.DateTime.Today.ToShortDateString & "</td></tr>")
                str.Append("<tr><td>&nbsp;</td></tr>")
                str.Append("<tr>")
                For Each col As DataGridViewColumn In orderedColumns
                    ' A column with empty header text is left out of the header row, and the test
                    ' at the row loop leaves it out of every data row too, so hidden or helper
                    ' columns never show.
                    If Not col.HeaderText = "" Then
                        If TypeOf (col) Is DataGridViewTextBoxColumn Then
                            ' The header is trimmed and lowercased before the compare, so a header
                            ' such as " 1099 Amount " still counts as the amount column and is
                            ' right aligned.
                            If col.HeaderText.Trim().ToLower = "1099 amount" Then

                                str.Append("<th align=""right"">")
                                str.Append(col.HeaderText)
                                str.Append("</th>")
                            Else

                                str.Append("<th align=""left"">")
                                str.Append(col.HeaderText)
                                str.Append("</th>")
                            End If
                        ElseIf TypeOf (col) Is DataGridViewCheckBoxColumn Then
                            str.Append("<th align=""center"">")
                            str.Append(col.HeaderText)
                            str.Append("</th>")
                        Else
                            str.Append("<th align=""left"">")
                            str.Append(col.HeaderText)
                            str.Append("</th>")
                        End If

                    Else
                        numCols -= 1
                    End If
                Next
                str.Append("</tr>")
                str.Append("</thead>")
                Dim totalAmt As Decimal = 0D
                Dim totalAmtIdx As Integer = -1
                Dim homeownerName As String = ""
                Dim homeownerCount As Integer = 0
                Dim homeownerTotal As Decimal = 0
                ' Grouping depends on row order. A subtotal is written only when the second cell's
                ' value changes, so rows A, A, B, A give three groups: A with count 2, B with
                ' count 1, and A with count 1.
                For Each r As DataGridViewRow In mDG.Rows
                    If homeownerName <> r.Cells(1).Value Then
                        ' An empty homeownerName means no group is open yet, so the first row
                        ' starts a group without writing a subtotal first.
                        If homeownerName <> "" Then

                            str.Append("<tr><td>&nbsp;</td></tr>")
                            ' The label spans three cells so that the count, and on the next row
                            ' the total, fall in the fourth cell.
                            str.Append("<tr><td colspan=""3"" align=""right"">" & System.Net.WebUtility.HtmlEncode(homeownerName) & " Item Count:</td>")
                            str.Append("<td align=""right"">" & homeownerCount.ToString & "</td></tr>")
                            str.Append("<tr><td colspan=""3"" align=""right"">" & System.Net.WebUtility.HtmlEncode(homeownerName) & " Total:</td>")
                            ' FormatCurrency uses the current culture's currency symbol and
                            ' separators, with two decimal places.
                            str.Append("<td align=""right"">" & FormatCurrency(homeownerTotal, 2) & "</td></tr>")
                            str.Append("<tr><td>&nbsp;</td></tr>")
                            str.Append("<tr><td>&nbsp;</td></tr>")
                        End If
                        homeownerName = r.Cells(1).Value ' homeowner name
                        homeownerTotal = 0
                        homeownerCount = 0
                    End If
                    homeownerCount += 1
                    ' The fifth cell is added to the group total through late-bound conversion. A
                    ' value that cannot convert to Decimal throws, and the whole report then fails
                    ' with that message in erMsg.
                    homeownerTotal += r.Cells(4).Value ' amount
                    str.Append("<tr>")
                    For Each col As DataGridViewColumn In orderedColumns
                        If Not col.HeaderText = "" Then
                            If TypeOf (col) Is DataGridViewTextBoxColumn Then
                                If col.HeaderText.Trim().ToLower = "1099 amount" Then
                                    str.Append("<td align=""right"">")
                                    ' Amount cells are written as the raw value in its default
                                    ' string form. Only the subtotal rows are currency formatted.
                                    str.Append(r.Cells(mDG.Columns.IndexOf(col)).Value)
                                    str.Append("</td>")
                                    totalAmt += r.Cells(mDG.Columns.IndexOf(col)).Value
                                    ' totalAmtIdx keeps the grid index of the first column
                                    ' recognised as the amount column. Later matches do not
                                    ' overwrite it.
                                    If totalAmtIdx < 0 Then
                                        totalAmtIdx = mDG.Columns.IndexOf(col)
                                    End If
                                Else
                                    str.Append("<td align=""left"">")
                                    ' Spaces become &nbsp; so text cells do not wrap when
                                    ' printed. A cell value of Nothing throws here.
                                    str.Append(System.Net.WebUtility.HtmlEncode(r.Cells(mDG.Columns.IndexOf(col)).Value.ToString).Replace(" ", "&nbsp;"))
                                    str.Append("</td>")
                                End If
                            ElseIf TypeOf (col) Is DataGridViewCheckBoxColumn Then
                                ' Whether a check-box cell shows an X depends only on what bNull
                                ' returns for the cell value with the arguments 0 and True.
                                If bNull(r.Cells(mDG.Columns.IndexOf(col)).Value, 0, True) Then
                                    str.Append("<td align=""center"">X</td>")
                                Else
                                    str.Append("<td align=""center"">&nbsp;</td>")
                                End If
                            Else
                                str.Append("<td align=""left"">")
                                ' Cells of any other column type are appended with their raw
                                ' value, with no encoding and no space replacement.
                                str.Append(r.Cells(mDG.Columns.IndexOf(col)).Value)
                                str.Append("</td>")
                            End If
                        End If
                    Next
                    str.Append("</tr>")
                Next
                ' The loop writes a group's subtotal only when a new group begins, so the last
                ' group is written here. An empty grid leaves homeownerName empty and no subtotal
                ' is written.
                If homeownerName <> "" Then

                    str.Append("<tr><td>&nbsp;</td></tr>")
                    str.Append("<tr><td colspan=""3"" align=""right"">" & System.Net.WebUtility.HtmlEncode(homeownerName) & " Item Count:</td>")
                    str.Append("<td align=""right"">" & homeownerCount.ToString & "</td></tr>")
                    str.Append("<tr><td colspan=""3"" align=""right"">" & System.Net.WebUtility.HtmlEncode(homeownerName) & " Total:</td>")
                    str.Append("<td align=""right"">" & FormatCurrency(homeownerTotal, 2) & "</td></tr>")
                    str.Append("<tr><td>&nbsp;</td></tr>")
                    str.Append("<tr><td>&nbsp;</td></tr>")
                End If

                str.Append("<tr>")
                str.Append("</tr>")
                str.Append("</td></tr></table>")
                str.Append("</table>")
                str.Append("" & Chr(13) & Chr(10) & "</body></html>")
                ' mHTML is assigned only when the whole document was built, so a failed run leaves
                ' the previous HTML in place.
                mHTML = str.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' RunReport has no output of its own. It returns RunHTMLReport's result and erMsg, and it adds
    ''' a second timing entry around that call.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Return RunHTMLReport(erMsg)
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
