' Renders the visible columns and rows of a DevExpress GridView as a standalone XHTML document and
' stores it in mHTML. RunReport simply calls RunHTMLReport. That method gathers the visible
' columns and orders them with dgDXGVDisplayOrderSorter by VisibleIndex. It then writes the title
' block, a header row, one row per grid row and a final total row. Columns whose field name is
' amount are right-aligned and summed into that total, Boolean columns show an X, and an unnamed
' column called colSpacer gives blank padding. All output is read from the grid and titles at run
' time, so the constructor must supply them before either run method is called.
Imports CommonClasses
Imports CaliberData
Imports System.Text
Imports DevExpress.XtraGrid.Columns
Imports System.Diagnostics


Public Class DXGridViewReport
    Inherits CommonClasses.ReportBase
    ''' <summary>
    ''' Grid whose columns, cell values and row count are read on each run; since it is held by
    ''' reference, the output reflects the grid's state at run time, not at construction.
    ''' </summary>
    Private mDG As DevExpress.XtraGrid.Views.Grid.GridView

    ''' <summary>
    ''' Passes the DXGridReport type to the base and stores the titles and client ID in inherited
    ''' properties; the title later feeds the page title, the heading row, the report name and two
    ''' exact-text checks.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, _
    ByVal dg As DevExpress.XtraGrid.Views.Grid.GridView, _
    ByVal sReportTitle As String, _
    ByVal reportSecondLine As String, ByVal iClientID As Integer)

        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.DXGridReport)
        mDG = dg
        ReportTitle = sReportTitle
        ReportSubTitle = reportSecondLine
        ClientID = iClientID
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            ' The name is not stored separately; it is derived from the title each time through
            ' Functions.FilterFilename.
            Return Functions.FilterFilename(ReportTitle)
        End Get
    End Property

    ''' <summary>
    ''' Escapes text for HTML. Ampersand is replaced first so the entities added by the later
    ''' replacements are not escaped a second time; for example a&lt;b&amp;c becomes
    ''' a&amp;lt;b&amp;amp;c.
    ''' </summary>
    Private Shared Function HtmlText(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("&", "&amp;").Replace("<", "&lt;").Replace(">", "&gt;").Replace("""", "&quot;")
    End Function

    ''' <summary>
    ''' Builds the whole document in one StringBuilder and assigns mHTML only at the end, so a
    ''' failure part way leaves mHTML as it was. Returns True on success; any exception while
    ''' building becomes False with its message in erMsg.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim stopper As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim sReturn As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")

                ' Hidden columns are dropped here, so they never appear in the header, the data
                ' rows or the total row.
                Dim columns As New ArrayList
                For Each dc As GridColumn In mDG.Columns
                    If dc.Visible Then
                        columns.Add(dc)
                    End If
                Next

                ' Sorting by VisibleIndex makes the column order match what the grid shows, rather
                ' than the order of the Columns collection.
                Dim sort As New dgDXGVDisplayOrderSorter
                columns.Sort(sort)

                sReturn.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                sReturn.Append("<head><title>")
                sReturn.Append(HtmlText(ReportTitle))
                sReturn.Append("</title>")

                ' fPrint hides the elements with ids lPrint and lClose while the print dialog runs
                ' and shows them again afterwards.
                sReturn.Append("<script language=""javascript"" type=""text/javascript""> ")
                sReturn.Append("function fPrint()")
                sReturn.Append("{")
                sReturn.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                sReturn.Append(" document.all.lClose.style.visibility = ""hidden"";")
                sReturn.Append(" window.print();")
                sReturn.Append(" document.all.lPrint.style.visibility = ""visible"";")
                sReturn.Append(" document.all.lClose.style.visibility = ""visible"";")
                sReturn.Append("}")
                sReturn.Append("</script> </head><body>")

                ' The style block is written after the body tag. The td rule sets
                ' mso-number-format to text so that spreadsheet imports keep cell values as
                ' written.
                sReturn.Append("<style type=""text/css"">")


                sReturn.Append("table.bodyStyle {")
                sReturn.Append(vbCrLf)
                sReturn.Append("background-color: white;")
                sReturn.Append(vbCrLf)
                sReturn.Append("cellpadding:0;cellspacing:0;")
                sReturn.Append("}")
                sReturn.Append(vbCrLf)
                sReturn.Append("table.bodyStyle th {")
                sReturn.Append(vbCrLf)
                sReturn.Append("font-family:Arial;font-size:8pt; font-weight:bold;")
                sReturn.Append("cellpadding:0;cellspacing:0;")
                sReturn.Append("border-style:groove;")
                sReturn.Append(vbCrLf)
                sReturn.Append("border-bottom-width:2px;")
                sReturn.Append(vbCrLf)
                sReturn.Append("border-top-width:0px;")
                sReturn.Append(vbCrLf)
                sReturn.Append("border-right-width:0px;")
                sReturn.Append(vbCrLf)
                sReturn.Append("border-left-width:0px;}")
                sReturn.Append(vbCrLf)
                sReturn.Append("table.bodyStyle td.header {")
                sReturn.Append(vbCrLf)
                sReturn.Append("font-family:Arial;font-size:10pt; font-weight:bold;text-align:center;")
                sReturn.Append("}")
                sReturn.Append(vbCrLf)
                sReturn.Append("table.bodyStyle td {")
                sReturn.Append(vbCrLf)
                sReturn.Append("font-family:Arial;font-size:8pt;")
                sReturn.Append("mso-number-format:\@;")
                sReturn.Append(vbCrLf)
                sReturn.Append("}")
                sReturn.Append("table.bodyStyle td.total {")
                sReturn.Append(vbCrLf)
                sReturn.Append("font-family:Arial;font-size:8pt;")
                sReturn.Append("cellpadding:0;")
                sReturn.Append("border-style:groove;")
                sReturn.Append(vbCrLf)
                sReturn.Append("border-bottom-width:0px;")
                sReturn.Append(vbCrLf)
                sReturn.Append("border-top-width:1px;")
                sReturn.Append(vbCrLf)
                sReturn.Append("border-right-width:0px;")
                sReturn.Append(vbCrLf)
                sReturn.Append("border-left-width:0px;}")
                ' When printing, thead repeats on each page, so the title rows and column headers
                ' appear on every printed page.
                sReturn.Append("@media print {")
                sReturn.Append("thead {display: table-header-group;}")
                sReturn.Append("}")
                sReturn.Append(vbCrLf)
                sReturn.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                sReturn.Append("</style>")
                sReturn.Append(vbCrLf)
                sReturn.Append("<table width = ""100%"" border = ""0"">")
                sReturn.Append(vbCrLf)
                sReturn.Append("<tr><td><table width=""100%"" class=""bodyStyle"" cellspacing=""0"" cellpadding=""0"" border=""0"">")
                ' The heading colspan starts from the count of all grid columns, hidden ones
                ' included, subtracts each visible column with an empty field name, then adds one
                ' for the leading blank column. Example: 6 columns, 5 visible, one a blank-field
                ' spacer gives 6 - 1 + 1 = 6.
                Dim iLastcolspan As Integer = mDG.Columns.Count
                For Each col As GridColumn In columns
                    If col.FieldName = "" Then
                        iLastcolspan = iLastcolspan - 1
                    End If
                Next
                iLastcolspan = iLastcolspan + 1

                sReturn.Append("<thead>")
                sReturn.Append("<tr><td class=""header"" colspan=""")
                sReturn.Append(iLastcolspan.ToString)
                sReturn.Append(""">")
                sReturn.Append(HtmlText(ReportTitle))
                sReturn.Append("</td></tr>")

                ' The subtitle row is written only when ReportSubTitle is not empty; IIf evaluates
                ' both branches, so the escaped subtitle is built either way.
                sReturn.Append(IIf(ReportSubTitle = "", "", "<tr><td class=""header"" colspan=""" & iLastcolspan.ToString & """>" & HtmlText(ReportSubTitle) & "</td></tr>"))

                sReturn.Append("<tr><td class=""header"" colspan=""")
                sReturn.Append(iLastcolspan.ToString)
                sReturn.Append(""">")
                ' The "Run Date: " label appears only when the title is exactly 1096 Output; other
                ' reports show the bare date, formatted by the current culture.
                sReturn.Append(IIf(ReportTitle = "1096 Output", "Run Date: ", ""))
                sReturn.Append(Date.Today.ToShortDateString)
                sReturn.Append("</td></tr>")



                ' A blank spacer row comes first, then the header row, which begins with an empty
                ' cell matching the blank first cell of every data row.
                sReturn.Append("<tr><td>&nbsp;</td></tr>")
                sReturn.Append("<tr>")
                sReturn.Append("<th>&nbsp;</th>")
                For Each dc As GridColumn In columns
                    If dc.Visible Then
                        ' Header text is the field name itself, not a caption. Boolean columns are
                        ' centred, a field named amount (ignoring case and surrounding spaces) is
                        ' right-aligned like its values, ü gets a blank padded header, and all
                        ' others are left-aligned.
                        If dc.FieldName <> "" Then
                            If dc.ColumnType.Name = "Boolean" Then
                                sReturn.Append("<th align=""center"">")
                                sReturn.Append(dc.FieldName)
                                sReturn.Append("</th>")
                                sReturn.Append(vbCrLf)
                            ElseIf dc.FieldName.Trim.ToLower = "amount" Then
                                sReturn.Append("<th align=""right"">")
                                sReturn.Append(dc.FieldName)
                                sReturn.Append("</th>")
                                sReturn.Append(vbCrLf)
                            ElseIf dc.FieldName = "ü" Then
                                sReturn.Append("<th align=""right"">&nbsp;&nbsp;&nbsp;</th>")
                                sReturn.Append(vbCrLf)
                            Else
                                sReturn.Append("<th align=""left"">")
                                sReturn.Append(dc.FieldName)
                                sReturn.Append("</th>")
                                sReturn.Append(vbCrLf)
                            End If

                        Else
                            ' Of the columns with no field name, only one named colSpacer gets a
                            ' cell; the rest produce no cell here nor in the data rows, which
                            ' keeps header and body aligned.
                            If dc.Name = "colSpacer" Then
                                sReturn.Append("<th align=""left"">&nbsp;</th>")
                                sReturn.Append(vbCrLf)
                            Else
                                iLastcolspan = iLastcolspan - 1
                            End If
                        End If
                    End If
                Next

                sReturn.Append("</tr>")
                sReturn.Append(vbCrLf)
                sReturn.Append("</thead>")
                sReturn.Append(vbCrLf)
                ' Running sum of every amount cell across all rows, starting at zero.
                Dim dTotal As Decimal

                ' Position, in the sorted columns list, of the first amount column, or -1 if there
                ' is none. iTotalColSpan counts visible columns up to and including it and sizes
                ' the Total label cell.
                Dim iTotalColIndex As Integer = -1
                Dim iTotalColSpan As Integer = 0

                For irow As Integer = 0 To mDG.RowCount - 1
                    sReturn.Append("<tr>")
                    sReturn.Append("<td>&nbsp;</td>")
                    For Each dc As GridColumn In columns
                        If dc.Visible Then
                            ' Counting stops once the amount column is found, so the count
                            ' includes that column. Example: Name, Date, Amount, Notes gives a
                            ' span of 3 and index 2. With no amount column the count keeps growing
                            ' on every row but is never used.
                            If iTotalColIndex < 0 Then iTotalColSpan = iTotalColSpan + 1

                            If dc.FieldName <> "" Then
                                If dc.ColumnType.Name = "Boolean" Then
                                    ' Writes X when bNull returns True for the cell value,
                                    ' otherwise a blank centred cell.
                                    If AlmeVo.xNullFunctions.bNull(mDG.GetRowCellValue(irow, dc), 0, True) Then
                                        sReturn.Append("<td align=""center"">" & "X" & "</td>")
                                        sReturn.Append(vbCrLf)
                                    Else
                                        sReturn.Append("<td align=""center"">" & "&nbsp;" & "</td>")
                                        sReturn.Append(vbCrLf)
                                    End If
                                ElseIf dc.FieldName.Trim.ToLower = "amount" Then
                                    sReturn.Append("<td align=""right"">")
                                    ' The value's text is written escaped. A Nothing value
                                    ' appends nothing, leaving an empty cell.
                                    sReturn.Append(HtmlText(mDG.GetRowCellValue(irow, dc)))
                                    sReturn.Append("</td>")
                                    sReturn.Append(vbCrLf)
                                    ' The cell is read again and converted with decNull for the
                                    ' running total; the displayed text is the raw value, not a
                                    ' formatted currency.
                                    dTotal += AlmeVo.xNullFunctions.decNull(mDG.GetRowCellValue(irow, dc), 0, True, Nothing)
                                    ' Only the first amount column's position is recorded, but
                                    ' every amount column adds into the same total.
                                    If iTotalColIndex < 0 Then iTotalColIndex = columns.IndexOf(dc)
                                ElseIf dc.FieldName = "ü" Then
                                    sReturn.Append("<th align=""right"">&nbsp;&nbsp;&nbsp;</th>")
                                    sReturn.Append(vbCrLf)
                                Else
                                    sReturn.Append("<td align=""left"">")
                                    sReturn.Append(HtmlText(mDG.GetRowCellValue(irow, dc)))
                                    sReturn.Append("</td>")
                                    sReturn.Append(vbCrLf)
                                End If
                            Else
                                ' Matches the header row: colSpacer gets a padded blank cell and
                                ' other unnamed columns get none.
                                If dc.Name = "colSpacer" Then
                                    sReturn.Append("<td align=""right"">&nbsp;&nbsp;&nbsp;</td>")
                                    sReturn.Append(vbCrLf)
                                End If
                            End If
                        End If
                    Next
                    sReturn.Append("</tr>")
                    sReturn.Append(vbCrLf)
                Next

                ' The total row is always opened. When the title contains gl report in any case,
                ' it holds only the leading blank cell.
                sReturn.Append("<tr>")
                sReturn.Append("<td>&nbsp;</td>")
                For Each dc As GridColumn In columns
                    ' IndexOf gives the column's position in the sorted list, the same numbering
                    ' used for iTotalColIndex.
                    Dim iIndex As Integer = columns.IndexOf(dc)
                    If ReportTitle.ToLower.IndexOf("gl report ") < 0 Then
                        If dc.FieldName <> "" Then
                            ' For Name, Date, Amount, Notes (index 2, span 3): Name writes
                            ' nothing, Date writes Total: with colspan 2 covering Name and Date,
                            ' Amount writes the total, and Notes writes a blank cell. With index
                            ' -1 every named column gets a blank cell. If amount is first, the
                            ' total has no label.
                            If iIndex = iTotalColIndex Then
                                If dc.Visible Then
                                    sReturn.Append("<td align=""right""><b>")
                                    ' FormatCurrency uses the current culture, so amounts 10.50
                                    ' and 4.50 show as $15.00 under en-US.
                                    sReturn.Append(FormatCurrency(dTotal))
                                    sReturn.Append("</b></td>")
                                    sReturn.Append(vbCrLf)

                                End If

                            ElseIf iIndex = iTotalColIndex - 1 Then
                                sReturn.Append("<td colspan=""" & iTotalColSpan - 1 & """ align=""right""><b>Total:</b></td>")
                                sReturn.Append(vbCrLf)
                            ElseIf iIndex > iTotalColIndex Then
                                If dc.Visible Then
                                    sReturn.Append("<td>&nbsp;</td>")
                                    sReturn.Append(vbCrLf)
                                End If
                            End If
                        End If
                    End If
                Next
                sReturn.Append("</tr>")
                sReturn.Append(vbCrLf)
                sReturn.Append("</td></tr></table>")
                sReturn.Append(vbCrLf)
                sReturn.Append("</table>")
                sReturn.Append(vbCrLf)
                sReturn.Append("</body></html>")

                mHTML = sReturn.ToString
            Catch Ex As Exception
                ' Build failures are returned through erMsg and False rather than rethrown, so the
                ' outer Fault logging does not see them.
                erMsg = Ex.Message
                Return False
            End Try
            Return True
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), faultEx)
            Throw
        Finally
            ' Runs on every exit, so elapsed time is logged for True, False and thrown outcomes
            ' alike.
            stopper.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopper.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' Delegates entirely to RunHTMLReport, so a single run logs entry and elapsed time twice, once
    ''' for each method.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Report Execution", True)
        Dim stopper As Stopwatch = Stopwatch.StartNew()
        Try
            Return RunHTMLReport(erMsg)
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), faultEx)
            Throw
        Finally
            stopper.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopper.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class

''' <summary>
''' Orders GridColumn objects ascending by VisibleIndex for ArrayList.Sort; any other object type
''' makes DirectCast throw.
''' </summary>
Public Class dgDXGVDisplayOrderSorter
    Implements System.Collections.IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim r1 As GridColumn = DirectCast(x, GridColumn)
        Dim r2 As GridColumn = DirectCast(y, GridColumn)

        If r1.VisibleIndex > r2.VisibleIndex Then
            Return 1
        ElseIf r1.VisibleIndex < r2.VisibleIndex Then
            Return -1
        Else
            ' Equal indexes compare as 0, and ArrayList.Sort is not stable, so such columns may
            ' end up in either order.
            Return 0
        End If

    End Function
End Class
