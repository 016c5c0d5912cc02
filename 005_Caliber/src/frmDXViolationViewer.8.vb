' Builds the violation log as one HTML string from the rows currently shown in gvMain, and
' provides two helpers that write header labels into an Excel worksheet. RunReportWeb copies the
' grid rows in view order and writes a title and date-range line. It then emits a unit header and
' violation sub-header each time UnitID changes, followed by one row per violation. Each violation
' row is finished with the HTML returned by LoadActionsNotesAndPictures. The finished page goes
' into mh. Progress goes through bwLog, bLoadCancelled is checked per record, and bShowUnitNumber
' is set here for the group rows. The Excel helpers label fixed column offsets and underline
' twelve columns.
Imports System.Data
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports DevExpress.XtraTreeList.Nodes
Imports System.Text
Imports System.Windows.Forms

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Common_Objects
Imports Common_Objects.Globals
Imports AlmeVo.xNullFunctions
Imports Excel = Microsoft.Office.Interop.Excel

Partial Public Class frmDXViolationViewer
    Inherits DevExpress.XtraEditors.XtraUserControl



    ''' <summary>
    ''' Any failure inside the inner Try is shown in a message box and swallowed, leaving mh
    ''' unchanged. Only failures outside it reach the outer Catch, which logs and rethrows. The
    ''' Finally always logs the elapsed time.
    ''' </summary>
    Private Sub RunReportWeb()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)

        Dim s As Stopwatch = Stopwatch.StartNew()

        Try

            ' Unit and LastUnit drive grouping. LastUnit starts at 0, so a group header is written
            ' on the first row unless its UnitID is 0, and again on every later change of UnitID.
            Dim Unit As Integer = 0
            Dim RecCount As String = ""
            Dim bFirstGroup As Boolean = True


            ' Count numbers the records for progress and row shading. TotalRecs is only
            ' incremented.
            Dim Count As Integer = 0
            Dim TotalRecs As Integer = 0
            Dim LastUnit As Integer = 0

            Dim sb As New StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append("<head><title>Violation Log</title>")
            sb.AppendLine("<meta charset=""UTF-8"">")

            sb.Append("</head><body>")

            ' picCount is reset before any rows are processed.
            picCount = 0

            Try

                ' GetRow walks the view's row handles, so the grid's current filter and sort carry
                ' into the report. Each row is cast to DataRowView, which requires the grid to be
                ' bound to a DataView.
                Dim dt As List(Of DataRow) = New List(Of DataRow)
                For i As Integer = 0 To gvMain.RowCount() - 1
                    Dim r As DataRow = CType(gvMain.GetRow(i), DataRowView).Row
                    dt.Add(r)
                Next

                ' Builds the subtitle line from the viewer date settings. With no date option it
                ' reads "All", and with the after option it reads "Since" plus the start date. An
                ' end date at or before the null date gives only the start date. Otherwise it
                ' gives "start to end".
                If vs.DateOption = ViewerSettings.DateOptions.dtNoDate Then
                    RecCount = "All"
                ElseIf vs.DateOption = ViewerSettings.DateOptions.dtDateAfter Then
                    RecCount = "Since " & vs.DateStart.ToShortDateString
                ElseIf vs.DateEnd <= dNull(Nothing) Then
                    RecCount = vs.DateStart.ToShortDateString
                Else
                    RecCount = vs.DateStart.ToShortDateString & " to " & vs.DateEnd.ToShortDateString
                End If

                'Check to see if the UnitNumber and LotNumber columns are visible and return details
                If gvMain.Columns("UnitNumber") IsNot Nothing AndAlso gvMain.Columns("UnitNumber").Visible Then
                    If gvMain.Columns("LotNumber") IsNot Nothing AndAlso gvMain.Columns("LotNumber").Visible Then
                        bShowUnitNumber = (gvMain.Columns.IndexOf(gvMain.Columns("UnitNumber")) < gvMain.Columns.IndexOf(gvMain.Columns("LotNumber")))
                    Else
                        bShowUnitNumber = gvMain.Columns("UnitNumber").Visible
                    End If
                Else
                    bShowUnitNumber = False
                End If

                ' th is the total column count used in every full-width colspan, and it must match
                ' the fifteen spacer cells below.
                Dim th As Integer = 15

                If bShowRequiredAction Then th = 15

                ' The zero-border 1050px table starts with a 1px spacer row whose fifteen width
                ' cells fix the column grid. The percentages sum exactly to 100 (2.28 + 4.66 + ...
                ' + 6.00), so later colspans line up against them.
                sb.Append("<table border=""0"" valign=""top"" align=""left"" cellspacing=""0"" cellpadding=""0"" style=""font-family: Calibri; font-size: 11pt; color: #000000; width:1050px"">")
                sb.Append(vbNewLine)
                sb.Append("   <tr height=""1px"">")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""2.28%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""4.66%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""4.09%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""6.00%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""6.00%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""5.71%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""5.61%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""4.09%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""13.00%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""1.00%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""16.00%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""4.56%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""15.00%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""6.00%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("      <td width=""6.00%"">&nbsp;</td>")
                sb.Append(vbNewLine)
                sb.Append("   </tr>")
                sb.Append(vbNewLine)

                ' Title row spanning all th columns, followed by the text of the node selected in
                ' fMain.
                sb.Append("   <tr>")
                sb.Append(vbNewLine)
                sb.Append("      <td colspan=""")
                sb.Append(th.ToString)
                sb.Append(""" align=""center"" style=""font-family: Calibri; font-size: 14pt; color: #0000FF;"">")
                sb.Append(vbNewLine)
                sb.Append("         Violation Log - ")
                sb.Append(fMain.GetSelectedNodeText)
                sb.Append(vbNewLine)
                sb.Append("      </td>")
                sb.Append(vbNewLine)
                sb.Append("   </tr>")
                sb.Append(vbNewLine)
                ' Subtitle row holding the date-range text built above.
                sb.Append("   <tr>")
                sb.Append(vbNewLine)
                sb.Append("      <td colspan=""")
                sb.Append(th.ToString)
                sb.Append(""" align=""center"" style=""font-family: Calibri; font-size: 11pt; color: #000000;"">")
                sb.Append(vbNewLine)
                sb.Append("         ")
                sb.Append(RecCount)
                sb.Append("<br />")
                sb.Append(vbNewLine)
                sb.Append("      </td>")
                sb.Append(vbNewLine)
                sb.Append("   </tr>")
                sb.Append(vbNewLine)


                ' The main column header is written once, and only when the grid has rows. It
                ' receives bShowUnitNumber so its label matches the column used in the group rows.
                If gvMain.RowCount > 0 Then
                    bFirstGroup = True
                    sb.Append(DrawMainHeaderUnit(bShowUnitNumber))
                End If

                For Each dr As DataRow In dt
                    Unit = iNull(dr("UnitID"))


                    Dim ViolationID As Integer = iNull(dr("ViolationID"))
                    ' Exit Try leaves the inner Try before the table is closed and before mh is
                    ' assigned, so a cancelled run keeps the previous mh.
                    If bLoadCancelled Then
                        Exit Try
                    End If
                    Count += 1
                    TotalRecs += 1
                    ' Percent is Count * 100 / RowCount rounded by CInt. Record 3 of 12 gives 25,
                    ' and record 1 of 8 gives 12.5, which becomes 12.
                    bwLog.ReportProgress(CInt(Count * 100 / gvMain.RowCount()), "Generating Violation Log: (record " & Count & " of " & gvMain.RowCount & ")")


                    ' Grouping follows adjacent rows. If the grid order separates rows of the same
                    ' unit, that unit gets a header each time it reappears. The blank spacer row
                    ' goes between groups but not before the first.
                    If Unit <> LastUnit Then
                        If bFirstGroup Then
                            bFirstGroup = False
                        Else
                            sb.Append("   <tr>")
                            sb.Append(vbNewLine)
                            sb.Append("      <td valign=""top"" colspan=""")
                            sb.Append(th.ToString)
                            sb.Append(""">")
                            sb.Append(vbNewLine)
                            sb.Append("&nbsp;")
                            sb.Append(vbNewLine)
                            sb.Append("      </td>")
                            sb.Append(vbNewLine)
                            sb.Append("   </tr>")
                            sb.Append(vbNewLine)
                        End If
                        ' Group header cells span 2 + 4 + 3 + 3 + 3 = 15 columns, matching th. The
                        ' first cell shows the unit or lot number chosen by bShowUnitNumber.
                        sb.Append("   <tr height=""25px"" style=""color: #0000FF; font-weight: bold"">")

                        sb.Append(vbNewLine)
                        sb.Append("      <td valign=""top"" colspan=""2"">")
                        sb.Append(vbNewLine)
                        sb.Append("         ")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr(IIf(bShowUnitNumber, "UnitNumber", "LotNumber")))))
                        sb.Append(vbNewLine)
                        sb.Append("      </td>")
                        sb.Append(vbNewLine)
                        sb.Append("      <td valign=""top"" colspan=""4"">")
                        sb.Append(vbNewLine)
                        sb.Append("         ")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("Address"))))
                        sb.Append("      </td>")
                        sb.Append(vbNewLine)
                        sb.Append("      <td valign=""top"" colspan=""3"">")
                        sb.Append(vbNewLine)
                        sb.Append("         ")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("DisplayName"))))
                        sb.Append("      </td>")
                        sb.Append(vbNewLine)
                        sb.Append("      <td valign=""top"" colspan=""3"">")
                        sb.Append(vbNewLine)
                        sb.Append("         ")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("GroupName"))))
                        sb.Append("      </td>")
                        sb.Append(vbNewLine)
                        sb.Append("      <td valign=""top"" colspan=""3"">")
                        sb.Append(vbNewLine)
                        sb.Append("         ")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("PreferredLanguage"))))
                        sb.Append("      </td>")
                        sb.Append(vbNewLine)
                        sb.Append("   </tr>")
                        sb.Append(vbNewLine)
                        ' Each group repeats the violation column sub-header directly under its
                        ' unit row.
                        sb.Append(DrawSubHeaderViolation())

                    End If
                    LastUnit = Unit

                    ' Called before the row's tr is written because rowsToSpan sets the row
                    ' height. The returned text is appended after the row's own cells at the end
                    ' of the loop.
                    Dim rowsToSpan As Integer
                    Dim sTmp As String = LoadActionsNotesAndPictures(ViolationID, Count, bIncludePics, rowsToSpan)

                    ' A positive rowsToSpan becomes a pixel height on the row. Zero or less leaves
                    ' the height to the browser.
                    If rowsToSpan > 0 Then
                        sb.Append("   <tr style=""font-size:9pt; color:#8B0000;height: " & rowsToSpan & "px; background-color:")
                    Else
                        sb.Append("   <tr style=""font-size:9pt; color:#8B0000; background-color:")
                    End If

                    ' Shading alternates on Count, which starts at 1. The first violation is
                    ' white, the second light blue, and so on, counting across groups rather than
                    ' restarting per unit.
                    sb.Append(IIf(Count Mod 2 = 0, "#F0F8FF", "#FFFFFF"))
                    sb.Append(""" > ")
                    sb.Append(vbNewLine)
                    sb.Append("      <td valign=""top"">")
                    sb.Append(vbNewLine)
                    sb.Append("         ")
                    ' Choose is 1-based, so Status 0, 1 and 2 map to O, C and M. Any other value
                    ' makes Choose return Nothing, which appends nothing and leaves the cell
                    ' empty.
                    sb.Append(Choose(iNull(dr("Status")) + 1, "O", "C", "M"))
                    sb.Append(vbNewLine)
                    sb.Append("      </td>")
                    sb.Append(vbNewLine)
                    sb.Append("      <td valign=""top"" colspan=""2"">")
                    sb.Append(vbNewLine)
                    sb.Append("         ")
                    ' ViolationNumber is written without HTML encoding, unlike the text columns
                    ' around it.
                    sb.Append(sNull(dr("ViolationNumber")))
                    sb.Append(vbNewLine)
                    sb.Append("      </td>")
                    sb.Append(vbNewLine)
                    sb.Append("      <td valign=""top"" align=""center"">")
                    sb.Append(vbNewLine)
                    sb.Append("         ")
                    ' A violation date at or before the null date prints blank, while a missing
                    ' due date prints N/A. Both use the short M/d/yy form.
                    sb.Append(IIf(dNull(dr("ViolationDate")) <= dNull(Nothing), "", Format(dNull(dr("ViolationDate")), "M/d/yy")))
                    sb.Append(vbNewLine)
                    sb.Append("      </td>")
                    sb.Append(vbNewLine)
                    sb.Append("      <td valign=""top"" align=""center"">")
                    sb.Append(vbNewLine)
                    sb.Append("         ")
                    sb.Append(IIf(dNull(dr("DueDate")) <= dNull(Nothing), "N/A", Format(dNull(dr("DueDate")), "M/d/yy")))
                    sb.Append(vbNewLine)
                    sb.Append("      </td>")
                    sb.Append(vbNewLine)
                    sb.Append("      <td valign=""top"" colspan=""3"">")
                    sb.Append(vbNewLine)
                    sb.Append("         ")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("CategoryName"))))
                    sb.Append(vbNewLine)
                    sb.Append("      </td>")
                    sb.Append(vbNewLine)


                    ' ItemName narrows to 2 columns when the RequiredAction cell is added, so both
                    ' layouts fill 11 of the 15 columns (1 + 2 + 1 + 1 + 3 + 3, or 1 + 2 + 1 + 1 +
                    ' 3 + 2 + 1).
                    sb.Append("      <td valign=""top"" colspan=""")
                    sb.Append(IIf(bShowRequiredAction, 2, 3))
                    sb.Append(""">")
                    sb.Append(vbNewLine)

                    sb.Append("         ")
                    sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("ItemName"))))
                    sb.Append(vbNewLine)

                    sb.Append("      </td>")
                    sb.Append(vbNewLine)

                    If bShowRequiredAction Then
                        sb.Append("      <td valign=""top"">")
                        sb.Append(vbNewLine)
                        sb.Append("         ")
                        sb.Append(System.Net.WebUtility.HtmlEncode(sNull(dr("RequiredAction"))))
                        sb.Append(vbNewLine)
                        sb.Append("      </td>")
                        sb.Append(vbNewLine)

                    End If


                    ' The tr opened above is not closed in this method. The text from
                    ' LoadActionsNotesAndPictures follows the eleventh column and completes the
                    ' row.
                    sb.Append(sTmp)
                Next

                ' mh is assigned only after the whole table is written, so a partial page is never
                ' stored. The status bar caption is cleared and pending messages are pumped.
                sb.Append("</table>")
                sb.Append(vbNewLine)
                sb.Append("</body></html>")
                mh = sb.ToString
                sbMain.Caption = ""
                Application.DoEvents()

            Catch ex As Exception
                ' The message box helper is called with Me, and the report error is not rethrown.
                MessageBox_THREADSAFE(Me, ex.Message, "Violation Log Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub


    ''' <summary>
    ''' Writes the unit-level labels at offsets 0, 2, 6 and 9 from col, leaving the cells between
    ''' them blank so each label sits over a multi-column block. It then draws a bottom border
    ''' across col to col + 11. The worksheet object is only written to, never replaced.
    ''' </summary>
    Private Sub DrawMainHeader(ByRef sht As Excel.Worksheet, ByVal row As Integer, ByVal col As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sht, row, col}, False)
        Dim s As Stopwatch = Stopwatch.StartNew()

        Try

            With sht
                .Cells(row, col).FormulaR1C1 = "Unit"
                .Cells(row, col + 2).FormulaR1C1 = "Address"
                .Cells(row, col + 6).FormulaR1C1 = "Owner"
                .Cells(row, col + 9).FormulaR1C1 = "Group"
                'Only put the bottom border on the header
                .Range(.Cells(row, col), .Cells(row, col + 11)).Borders.Item(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous

            End With

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the whole sheet row to 9pt, then writes violation labels at offsets 0, 1, 3, 4, 7, 9,
    ''' 10 and 11. The two date labels are right-aligned, and the same twelve-column bottom border
    ''' as DrawMainHeader is drawn beneath them.
    ''' </summary>
    Private Sub DrawSubHeader(ByRef sht As Excel.Worksheet, ByVal row As Integer, ByVal col As Integer)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sht, row, col}, False)
        Dim s As Stopwatch = Stopwatch.StartNew()

        Try

            With sht
                .Rows(row).Font.Size = 9
                .Cells(row, col + 0).FormulaR1C1 = "St"
                .Cells(row, col + 1).FormulaR1C1 = "Viol #"
                .Cells(row, col + 3).FormulaR1C1 = "Viol Date"
                .Cells(row, col + 4).FormulaR1C1 = "Category"
                .Cells(row, col + 7).FormulaR1C1 = "Violation"
                .Cells(row, col + 9).FormulaR1C1 = "Action"
                .Cells(row, col + 10).FormulaR1C1 = "Date"
                .Cells(row, col + 11).FormulaR1C1 = "Due Date"
                .Range(.Cells(row, col + 10), .Cells(row, col + 11)).HorizontalAlignment = Excel.XlHAlign.xlHAlignRight
                .Range(.Cells(row, col), .Cells(row, col + 11)).Borders.Item(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous

            End With

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

End Class
