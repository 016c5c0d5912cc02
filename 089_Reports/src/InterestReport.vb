' Renders an interest posting report as one XHTML string, built from the columns and rows of a
' Windows Forms DataGridView, and stores it in mHTML. The constructor captures the grid, the run
' and as-of dates and the client name, and derives the title. RunReport hands straight to
' RunHTMLReport. RunHTMLReport sorts a copy of the grid's columns and writes the head, print
' script and styles. It then writes the title and header rows, one body row per displayed grid
' row, and a footer row holding the sum of the amount column. Both public methods wrap their work
' in MethodTimeLogger enter, fault and elapsed-time calls.
Imports System.Reflection
Imports System.Text
Imports AlmeVo.xNullFunctions

Public Class InterestReport
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Read only when RunHTMLReport runs, so the report shows the grid's columns, visibility and
    ''' cell values as they are then, not as they were at construction.
    ''' </summary>
    Private mDG As DataGridView
    ''' <summary>
    ''' Used only to build ReportTitle in the constructor.
    ''' </summary>
    Private mAsOfDate As Date
    ''' <summary>
    ''' Printed as a short date in the third title row of the header.
    ''' </summary>
    Private mRunDate As DateTime

    Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal dg As DataGridView, ByVal runDate As DateTime, ByVal ASofDate As DateTime, ByVal sClientName As String)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.INTERESTREPORT)
        mDG = dg
        mRunDate = runDate
        mAsOfDate = ASofDate
        ClientName = sClientName

        ' ToShortDateString uses the current culture's short date pattern, so the title text
        ' follows the machine's regional settings; the same title feeds the page title, a header
        ' row and the footer test.
        ReportTitle = "Interest Posting As Of: " & mAsOfDate.ToShortDateString
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "InterestReport"
        End Get
    End Property

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        ' Looks the method up by its exact signature, one ByRef String parameter, so the logger
        ' gets the MethodBase of this override.
        Dim method As MethodBase = GetType(InterestReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The inner Try turns any failure while building into erMsg plus a False return; mHTML
            ' is assigned only at the very end, so a failed run leaves its previous value in
            ' place.
            Try
                Dim sb As StringBuilder = New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                Dim alColumns As New ArrayList
                ' The columns are copied into an ArrayList and sorted with dgDisplayOrderSorter;
                ' that sorted order, not the grid's collection order, sets the column order of the
                ' headers, body cells and footer alike.
                For Each dg As DataGridViewColumn In mDG.Columns
                    alColumns.Add(dg)
                Next
                Dim dgSorter As New dgDisplayOrderSorter
                alColumns.Sort(dgSorter)

                'Start of Html with Body
                sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sb.Append("<head><title>")
                sb.Append(ReportTitle)
                sb.Append("</title>")

                ' Create Script to enable grid printing
                sb.Append("<script language=""javascript"" type=""text/javascript""> ")
                sb.Append("function fPrint()")
                sb.Append("{")
                ' While window.print runs, the script hides the page elements with ids lPrint and
                ' lClose and shows them again afterwards; it relies on document.all.
                sb.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sb.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sb.Append(" window.print();")
                sb.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sb.Append(" document.all.lClose.style.visibility = ""visible"";")
                sb.Append("}")
                sb.Append("</script> </head><body>")

                'Style for tables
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
                sb.Append("table.bodyStyle td {")
                sb.Append(vbNewLine)
                sb.Append("font-family:Arial;font-size:8pt;")
                ' mso-number-format:\@ is the Office text-format hint, so cells opened in Excel
                ' keep their text as shown instead of being re-read as numbers or dates.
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
                ' When printing, the thead (client, title, run date and column headings) repeats
                ' at the top of every page.
                sb.Append("@media print {")
                sb.Append("thead {display: table-header-group;}")
                sb.Append("}")
                sb.Append(vbNewLine)
                sb.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sb.Append("</style>")
                sb.Append(vbNewLine)
                sb.Append("<table width = ""100%"" border = ""0"">")
                sb.Append(vbNewLine)
                ' An outer layout table wraps a single cell holding the report table, and the
                ' thead, body rows and footer all go into that inner table.
                sb.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' Put Header info; start with column names.
                Dim iColumnCount As Integer = mDG.Columns.Count
                'Adjust for checkbox column
                For Each hc As DataGridViewColumn In alColumns
                    ' Each blank-header column is subtracted whatever its Visible setting, so the
                    ' title rows span the count of non-blank-header columns, hidden ones included.
                    If hc.HeaderText = "" Then
                        iColumnCount -= 1
                    End If
                Next hc
                sb.Append("<thead>")
                ' Each of the three title rows is one cell spanning iColumnCount columns, so its
                ' centred text runs across the table.
                sb.Append("<tr><td class=""header"" colspan=""" & iColumnCount.ToString & """>")
                sb.Append(ClientName)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & iColumnCount.ToString & """>")
                sb.Append(ReportTitle)
                sb.Append("</td></tr>")
                sb.Append("<tr><td class=""header"" colspan=""" & iColumnCount.ToString & """>" & "Run Date: " & mRunDate.ToShortDateString & "</td></tr>")
                sb.Append("<tr><td>&nbsp;</td></tr>")
                'Create report headers using column names from grid
                sb.Append("<tr>")
                ' Only visible columns with a non-blank header get a th; the body and footer loops
                ' apply the same filter, so the cells line up under the headings.
                For Each dg As DataGridViewColumn In alColumns
                    If dg.Visible Then
                        If dg.HeaderText <> "" Then
                            If TypeOf dg Is DataGridViewTextBoxColumn Then
                                ' A text column whose trimmed header reads "amount" in any case is
                                ' right-aligned here, and the body loop sums it.
                                If dg.HeaderText.Trim.ToLower = "amount" Then
                                    sb.Append("<th align=""right"">")
                                    sb.Append(dg.HeaderText)
                                    sb.Append("</th>")
                                ElseIf dg.HeaderText = "ü" Then
                                    sb.Append("<th align=""right"">&nbsp;&nbsp;&nbsp;</th>")
                                Else
                                    sb.Append("<th align=""left"">")
                                    sb.Append(dg.HeaderText)
                                    sb.Append("</th>")
                                End If
                            ElseIf TypeOf dg Is DataGridViewCheckBoxColumn Then
                                sb.Append("<th align=""center"">")
                                sb.Append(dg.HeaderText)
                                sb.Append("</th>")
                            Else
                                sb.Append("<th align=""left"">")
                                sb.Append(dg.HeaderText)
                                sb.Append("</th>")
                            End If
                        Else
                            iColumnCount -= 1
                        End If
                    End If
                Next
                sb.Append("</tr>")
                sb.Append("</thead>")
                ' Add table rows from the grid. Start and end each with tr, and try putting td for each cell
                Dim mTotal As Decimal = Nothing
                ' Stays -1 until the first displayed row reaches an amount column; it then holds
                ' that column's zero-based position among visible non-blank columns, which the
                ' footer matches against.
                Dim mColIndexOfTotal As Integer = -1
                Dim iCC As Integer = 0
                For Each dr As DataGridViewRow In mDG.Rows
                    Dim bDisplayRow As Boolean = True
                    Try
                        ' When the grid has a column named colProcess, a row is skipped if bNull
                        ' returns False for the row's first cell; the test reads cell 0, not the
                        ' colProcess cell by name. Any exception here is swallowed and the row is
                        ' kept.
                        If mDG.Columns.Contains("colProcess") Then
                            If Not bNull(dr.Cells(0).Value, 0, True) Then bDisplayRow = False
                        End If
                    Catch
                    End Try
                    If bDisplayRow Then
                        sb.Append("<tr>")
                        For Each dc As DataGridViewColumn In alColumns
                            If dc.Visible Then
                                ' iCC counts visible columns up to and including the first amount
                                ' column, skipping blank-header ones the rows never render. With visible Account, Name,
                                ' Amount, iCC ends at 3 and the "Total:" label spans 2 columns.
                                If mColIndexOfTotal < 0 AndAlso dc.HeaderText <> "" Then iCC += 1
                                If dc.HeaderText <> "" Then
                                    If TypeOf dc Is DataGridViewTextBoxColumn Then
                                        If dc.HeaderText.Trim.ToLower = "amount" Then
                                            sb.Append("<td align=""right"">")
                                            ' Cells are fetched by the column's index in
                                            ' mDG.Columns because a column's place in the sorted
                                            ' list can differ from its cell index in the row.
                                            sb.Append(dr.Cells.Item(mDG.Columns.IndexOf(dc)).Value)
                                            sb.Append("</td>")
                                            ' The cell value is added through late binding; a
                                            ' value that cannot convert to Decimal throws, and the
                                            ' inner Catch then returns False with that message.
                                            mTotal += dr.Cells.Item(mDG.Columns.IndexOf(dc)).Value
                                            ' Set only at the first amount column; if several text
                                            ' columns are titled amount, all of them add into
                                            ' mTotal but only the first one's position gets the
                                            ' total in the footer.
                                            If mColIndexOfTotal < 0 Then mColIndexOfTotal = iCC - 1
                                        ElseIf dc.HeaderText = "ü" Then
                                            sb.Append("<td align=""right"">&nbsp;&nbsp;&nbsp;</td>")
                                        Else
                                            sb.Append("<td align=""left"">")
                                            sb.Append(dr.Cells.Item(mDG.Columns.IndexOf(dc)).Value)
                                            sb.Append("</td>")
                                        End If
                                    ElseIf TypeOf dc Is DataGridViewCheckBoxColumn Then
                                        ' A checkbox cell prints X when bNull returns True for its
                                        ' value, and a non-breaking space otherwise.
                                        If bNull(dr.Cells.Item(mDG.Columns.IndexOf(dc)).Value, 0, True) = True Then
                                            sb.Append("<td align=""center"">X</td>")
                                        Else
                                            sb.Append("<td align=""center"">&nbsp;</td>")
                                        End If
                                    Else
                                        sb.Append("<td align=""left"">")
                                        sb.Append(dr.Cells.Item(mDG.Columns.IndexOf(dc)).Value)
                                        sb.Append("</td>")
                                    End If
                                End If
                            End If
                        Next
                        sb.Append("</tr>")
                    End If
                Next
                sb.Append("<tr>")
                ' Walks the same visible non-blank columns as the rows, counting from zero, to
                ' find where the label and the total go.
                Dim iFooterCol As Integer = -1
                For Each dc As DataGridViewColumn In alColumns
                    If dc.Visible Then
                        ' When ReportTitle contains "gl report " in any case, no footer cells are
                        ' written and the footer row stays empty.
                        If ReportTitle.ToLower.IndexOf("gl report ") < 0 Then
                            If dc.HeaderText <> "" Then
                                iFooterCol += 1
                                ' Columns before mColIndexOfTotal - 1 write nothing because the
                                ' Total: cell's colspan covers them; with the label at position 1
                                ' and iCC 3, colspan 2 fills positions 0 and 1.
                                If iFooterCol = mColIndexOfTotal Then
                                    sb.Append("<td align=""right""><b>")
                                    ' FormatCurrency uses the current culture's currency symbol
                                    ' with two decimal places.
                                    sb.Append(FormatCurrency(mTotal, 2))
                                    sb.Append("</b></td>")
                                ElseIf iFooterCol = mColIndexOfTotal - 1 Then
                                    ' If the amount column is first (index 0), this branch never
                                    ' fires because iFooterCol starts at 0, so no label is
                                    ' written.
                                    sb.Append("<td colspan=""" & (iCC - 1) & """ align=""right""><b>Total:</b></td>")
                                ElseIf iFooterCol > mColIndexOfTotal Then
                                    sb.Append("<td>&nbsp;</td>")
                                End If
                            End If
                        End If
                    End If
                Next
                sb.Append("</tr>")
                sb.Append("</td></tr></table>")
                sb.Append("</table>")
                sb.Append(vbNewLine)
                sb.Append("</body></html>")
                mHTML = sb.ToString()
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, faultEx)
            Throw
        Finally
            ' Logs the elapsed milliseconds on success, on a False return and on a rethrow alike.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Delegates entirely to RunHTMLReport, so each call logs two nested timing entries, one per
    ''' method, under the same category.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        Dim method As MethodBase = GetType(InterestReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(method, "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Return RunHTMLReport(erMsg)
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(method, faultEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(method, sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

End Class
