' Builds the architectural log as one HTML table in the shared field mh, and writes header labels
' onto an Excel worksheet. RunReportWeb copies the rows of gvMain in view order and adds a title,
' then writes one block per run of rows that share a UnitID: a spacer, a unit row and a
' sub-header, followed by one detail row per entry. While it loops it reports progress through
' bwLog and checks bLoadCancelled. The grid should be sorted by unit, because a unit whose rows
' are not adjacent gets a separate block for each run. The two Excel helpers use cells relative to
' a given row and column.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Menu
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Selection
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Card
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraPrinting
Imports AlmeVo
Imports System.Text.RegularExpressions
Imports Common_Libraries
Imports System.ComponentModel
Imports CommonObjects
Partial Public Class frmDXArchitecturalViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Architectural Viewer Web View"

    ''' <summary>
    ''' Builds the HTML in mh from fields shared with the rest of the class: vs for the date range,
    ''' bShowUnitNumber, bIncludePics, bLoadCancelled and bwLog. Errors while building are handled
    ''' by the inner Try. Errors outside it are logged and rethrown by the outer Try, which also
    ''' logs the elapsed time on every exit.
    ''' </summary>
    Private Sub RunReportWeb()
        Using MTL = LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer")
            Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                ' lastUnit holds the previous row's UnitID and starts at 0, so a first row whose
                ' UnitID converts to 0 gets no unit row or sub-header.
                Dim lastUnitID As Integer = 0
                Dim strTitle As String = ""
                Dim isFirstTime As Boolean = True
                Dim EntryCount As Integer = 0
                Dim RecordCount As Integer = 0
                Dim lastUnit As Integer = 0

                ' mh is rebuilt from empty on each run, and picCount is reset before any entries
                ' add pictures.
                mh = ""
                picCount = 0 'reset the picCount

                Try
                    ' The rows are copied first, so the loop works on the grid's current filtered
                    ' and sorted order rather than reading the view while it writes.
                    Dim records As New List(Of DataRow)
                    For intEmp As Integer = 0 To gvMain.RowCount - 1
                        Dim row As DataRow = CType(CType(gvMain.GetRow(intEmp), DataRowView).Row, DataRow)
                        records.Add(row)
                    Next

                    ' The subtitle follows the date option: AllDates gives "All", SinceDate gives
                    ' "Since" plus the start date, and any other option gives a range.
                    If vs.DateOption = Common_Objects.ViewerSettings.DateOptions.AllDates Then
                        strTitle = "All"
                    ElseIf vs.DateOption = Common_Objects.ViewerSettings.DateOptions.SinceDate Then
                        strTitle = "Since " & vs.DateStart.ToShortDateString
                    Else
                        ' An unset end date, meaning one at or below the null-date value, shows
                        ' only the start date instead of a range.
                        If vs.DateEnd <= xNullFunctions.dNull Then
                            strTitle = vs.DateStart.ToShortDateString
                        Else
                            strTitle = vs.DateStart.ToShortDateString & " to " & vs.DateEnd.ToShortDateString
                        End If
                    End If

                    ' The table is a fixed 1050px wide. The 13 cell widths in the next row add up
                    ' to exactly that (24+49+43+77+72+60+59+43+200+80+241+51+51), and every
                    ' colspan below adds up to 13.
                    mh &= "<table border=""0"" valign=""top"" align=""left"" cellspacing=""0"" cellpadding=""0"" style=""font-family: Calibri; font-size: 11pt; color: #000000; width:1050px"">" & vbCrLf
                    mh &= "   <tr height=""1px"">" & vbCrLf
                    mh &= "      <td width=""24px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""49px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""43px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""77px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""72px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""60px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""59px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""43px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""200px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""80px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""241px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""51px"">&nbsp;</td>" & vbCrLf
                    mh &= "      <td width=""51px"">&nbsp;</td>" & vbCrLf
                    mh &= "   </tr>" & vbCrLf

                    mh &= "   <tr>" & vbCrLf
                    mh &= "      <td colspan=""13"" align=""center"" style=""font-family: Calibri; font-size: 14pt; color: #0000FF;"">" & vbCrLf
                    ' The selected node text is placed as is, without HTML encoding.
                    mh &= "         Architectural Log - " & fMain.GetSelectedNodeText & vbCrLf
                    mh &= "      </td>" & vbCrLf
                    mh &= "   </tr>" & vbCrLf

                    mh &= "   <tr>" & vbCrLf
                    mh &= "      <td colspan=""13"" align=""center"" style=""font-family: Calibri; font-size: 11pt; color: #000000;"">" & vbCrLf
                    mh &= "         " & strTitle & "<br />" & vbCrLf
                    mh &= "      </td>" & vbCrLf
                    mh &= "   </tr>" & vbCrLf

                    ' The column header is drawn only when the grid has rows, so an empty grid
                    ' produces just the title rows.
                    If gvMain.RowCount > 0 Then
                        isFirstTime = True
                        DrawMainHeaderUnit(bShowUnitNumber)
                    End If

                    For Each drwUnit As DataRow In records
                        lastUnitID = xNullFunctions.iNull(drwUnit("UnitID"))
                        Dim ArcID As Integer = xNullFunctions.iNull(drwUnit("ArchitecturalID"))

                        ' On cancel the method returns at once, and mh keeps the partial table
                        ' with no closing tag. The Finally block still logs the time.
                        If bLoadCancelled Then Exit Sub

                        EntryCount += 1
                        RecordCount += 1

                        ' The percentage uses the grid's row count. For example, record 3 of 12
                        ' gives 25. CInt rounds halves to even, so record 1 of 8 (12.5) reports
                        ' 12.
                        bwLog.ReportProgress(CInt(EntryCount * 100 / gvMain.RowCount), "Generating ArchitecturalID Log: (record " & EntryCount & " of " & gvMain.RowCount & ")")

                        ' A new unit block starts only when UnitID differs from the previous
                        ' row's, so this works as a group break over sorted rows.
                        If lastUnitID <> lastUnit Then
                            ' Every unit after the first gets a full-width blank row before it.
                            ' The flag makes sure the first unit has none.
                            If isFirstTime Then
                                isFirstTime = False
                            Else
                                mh &= "   <tr>" & vbCrLf
                                mh &= "      <td valign=""top"" colspan=""13"">" & vbCrLf
                                mh &= "         &nbsp;" & vbCrLf
                                mh &= "      </td>" & vbCrLf
                                mh &= "   </tr>" & vbCrLf
                            End If
                            '
                            'Output the first row of the Unit
                            '
                            mh &= "   <tr height=""25px"" style=""color: #0000FF; font-weight: bold"">" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""2"">" & vbCrLf
                            ' The flag chooses whether the unit cell shows the UnitNumber or the
                            ' LotNumber column. The unit row spans 2+4+3+4 = 13 columns.
                            mh &= "         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwUnit.Item(IIf(bShowUnitNumber, "UnitNumber", "LotNumber")))) & vbCrLf
                            mh &= "      </td>" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""4"">" & vbCrLf
                            mh &= "         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwUnit("Address")))
                            mh &= "      </td>" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""3"">" & vbCrLf
                            mh &= "         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwUnit("DisplayName")))
                            mh &= "      </td>" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""4"">" & vbCrLf
                            mh &= "         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwUnit("GroupName")))
                            mh &= "      </td>" & vbCrLf
                            mh &= "   </tr>" & vbCrLf
                            '
                            'Output Header
                            '
                            DrawSubHeaderArchitectural()
                        End If
                        lastUnit = lastUnitID
                        ' Shading alternates with the running entry count, not within each unit.
                        ' Even entries are light blue and odd entries are white, so the shading
                        ' carries on across unit breaks.
                        mh &= "   <tr style=""height: 16px; font-size:9pt; color:#8B0000; background-color:" & IIf(((EntryCount Mod 2) = 0), "#F0F8FF", "#FFFFFF") & """ > " & vbCrLf
                        mh &= "      <td valign=""top"" colspan=""2"">" & vbCrLf
                        mh &= "         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwUnit("ApplicationNumber"))) & vbCrLf
                        mh &= "      </td>" & vbCrLf

                        mh &= "      <td valign=""top"" colspan=""2"">" & vbCrLf
                        mh &= "         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwUnit("StatusText"))) & vbCrLf
                        mh &= "      </td>" & vbCrLf

                        mh &= "      <td valign=""top"" align=""center"">" & vbCrLf
                        ' A missing start date, at or below the null date, leaves the cell blank.
                        ' Otherwise the date shows as month/day/two-digit year with no leading
                        ' zeros.
                        mh &= "         " & (IIf(xNullFunctions.dNull(drwUnit("ProcessStartDate")) <= xNullFunctions.dNull(), "", Format(xNullFunctions.dNull(drwUnit("ProcessStartDate")), "M/d/yy"))) & vbCrLf
                        mh &= "      </td>" & vbCrLf

                        mh &= "      <td valign=""top"" align=""center"" colspan=""2"">" & vbCrLf
                        ' A missing next action date shows "N/A" instead of a blank.
                        mh &= "         " & (IIf(xNullFunctions.dNull(drwUnit("NextActionDate")) <= xNullFunctions.dNull(), "N/A", Format(xNullFunctions.dNull(drwUnit("NextActionDate")), "M/d/yy"))) & vbCrLf
                        mh &= "      </td>" & vbCrLf

                        mh &= "      <td valign=""top"" colspan=""2"">" & vbCrLf
                        mh &= "         " & System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(drwUnit("RequestType"))) & vbCrLf
                        mh &= "      </td>" & vbCrLf


                        ' The detail row is still open at this point, with 9 of its 13 columns
                        ' filled. This method does not close it; it passes the entry's ArcID, its
                        ' running count and the picture flag to LoadActionsNotesAndPictures.
                        LoadActionsNotesAndPictures(ArcID, EntryCount, bIncludePics)
                    Next
                    ' The table is closed only when the loop finishes without being cancelled.
                    mh &= "</table>" & vbCrLf

                    ' Clears the status bar text and pumps pending UI messages once generation
                    ' ends.
                    sbMain.Caption = ""
                    Application.DoEvents()

                Catch exp As Exception
                    ' Errors while building are logged, shown to the user and not rethrown. The
                    ' partial table is dropped, so no report opens.
                    LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, exp)
                    MsgBox(exp.Message, MsgBoxStyle.Exclamation, "Violation Log Error")
                    mh = ""
                End Try
            Catch ex As Exception
                ' Only failures outside the inner Try reach this point, such as the logger's own
                ' calls; they are logged and rethrown.
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
                Throw
            Finally
                ' Runs on normal exit, on cancel and on error, so every call logs its elapsed
                ' milliseconds.
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Writes the unit-level labels for the Excel form of the log. Unit, Address, Owner and Group
    ''' go at offsets 0, 2, 6 and 9 from col, on the given row.
    ''' </summary>
    Private Sub DrawMainHeader(ByRef sht As Microsoft.Office.Interop.Excel.Worksheet, row As Integer, col As Integer)
        Using MTL = LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer", sht, row, col)
            Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                With sht
                    .Cells(row, col).FormulaR1C1 = "Unit"
                    .Cells(row, col + 2).FormulaR1C1 = "Address"
                    .Cells(row, col + 6).FormulaR1C1 = "Owner"
                    .Cells(row, col + 9).FormulaR1C1 = "Group"
                    ' The bottom border covers 12 cells, col through col+11, which matches the
                    ' span that DrawSubHeader also underlines.
                    .Range(.Cells(row, col), .Cells(row, col + 11)).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                End With
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Writes the entry-level labels on the given row at fixed offsets from col. Offsets 2, 5, 6
    ''' and 8 are left without labels because the text to their left runs across them.
    ''' </summary>
    Private Sub DrawSubHeader(ByRef sht As Microsoft.Office.Interop.Excel.Worksheet, row As Integer, col As Integer)
        Using MTL = LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Toolboxes.Architectural Viewer", sht, row, col)
            Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew
            Try
                With sht
                    ' The whole worksheet row is set to 9pt, not only the labelled cells.
                    .Rows(row).Font.Size = 9
                    .Cells(row, col + 0).FormulaR1C1 = "St"
                    .Cells(row, col + 1).FormulaR1C1 = "Viol #"
                    .Cells(row, col + 3).FormulaR1C1 = "Viol Date"
                    .Cells(row, col + 4).FormulaR1C1 = "Category"
                    .Cells(row, col + 7).FormulaR1C1 = "Violation"
                    .Cells(row, col + 9).FormulaR1C1 = "Action"
                    .Cells(row, col + 10).FormulaR1C1 = "Date"
                    .Cells(row, col + 11).FormulaR1C1 = "Due Date"
                    ' Only the two date columns, at offsets 10 and 11, are right-aligned, so their
                    ' labels line up with the date values under them.
                    .Range(.Cells(row, col + 10), .Cells(row, col + 11)).HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignRight
                    .Range(.Cells(row, col), .Cells(row, col + 11)).Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Microsoft.Office.Interop.Excel.XlLineStyle.xlContinuous
                End With
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
                Throw
            Finally
                sw.Stop()
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer")
            End Try
        End Using
    End Sub

#End Region

End Class
