' Builds the maintenance viewer's HTML log in the form's shared field mh. It runs on the bwLog
' background worker: it reports progress through ReportProgress and checks bLoadCancelled before
' each row. The header, sub-header and action helpers append straight to mh, so they must be
' called in the order shown, between the row pieces this method writes. picCount and bIncludePics
' are shared with LoadActionsNotesAndPictures. MethodTimeLogger times each run.
Imports AlmeVo.xNullFunctions

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Builds the maintenance log as one HTML page in mh from the rows the grid shows, in the order
    ''' shown, as the violation viewer builds its log: a title with the selected tree node, the date
    ''' filter, then a block per location (unit, common area or other place, by the row's RefType and
    ''' RefID) headed by DrawMainHeaderUnit / DrawMainHeaderCommonArea / DrawMainHeaderAdhoc, and a
    ''' row per problem (DrawSubHeaderProblem's columns) finished by LoadActionsNotesAndPictures. The
    ''' table is 12 columns wide, as every header row. A cancelled run leaves mh empty.
    ''' </summary>
    Private Sub RunReportWeb()
        ' Enter marks the start. Fault is logged only for an error that escapes the inner handler,
        ' and Log records the elapsed time in Finally on every path.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim s As Stopwatch = Stopwatch.StartNew()
        Try
            mh = ""
            ' picCount is reset together with mh, so a second run does not continue the count from
            ' the first.
            picCount = 0
            Try
                Dim rows As New List(Of DataRow)
                ' RowCount and GetRow follow the grid's current filter and sort, so the log lists
                ' exactly the visible rows in their visible order. Copying them first also gives
                ' the total needed for progress.
                For i As Integer = 0 To gvMain.RowCount() - 1
                    rows.Add(CType(gvMain.GetRow(i), DataRowView).Row)
                Next
                ' A column the load did not return reads as empty text.
                Dim Col = Function(dr As DataRow, name As String) If(dr.Table.Columns.Contains(name), sNull(dr(name)), "")
                ' A caption ending in ", " loses the trailing comma; an empty caption is shown as
                ' All.
                Dim dateCaption As String = GetDateFilterInfo().Trim.TrimEnd(","c)

                Dim html As New Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                html.Append("<html xmlns=""http://www.w3.org/1999/xhtml""><head><title>Maintenance Log</title>")
                html.AppendLine("<meta charset=""UTF-8"">")
                html.Append("</head><body>")
                html.Append("<table border=""0"" valign=""top"" align=""left"" cellspacing=""0"" cellpadding=""0"" style=""font-family: Calibri; font-size: 11pt; color: #000000; width:1050px"">" & vbNewLine)
                ' The 12 widths add up to 100%.
                html.Append("   <tr height=""1px"">" & vbNewLine)
                ' The hidden spacer row fixes the twelve column widths, so the colspans in later
                ' rows line up.
                For Each w As String In {"3.00", "6.00", "4.00", "7.00", "6.00", "6.00", "6.00", "14.00", "14.00", "14.00", "12.00", "8.00"}
                    html.Append("      <td width=""" & w & "%"">&nbsp;</td>" & vbNewLine)
                Next
                html.Append("   </tr>" & vbNewLine)
                html.Append("   <tr><td colspan=""12"" align=""center"" style=""font-family: Calibri; font-size: 14pt; color: #0000FF;"">Maintenance Log - " & fMain.GetSelectedNodeText & "</td></tr>" & vbNewLine)
                html.Append("   <tr><td colspan=""12"" align=""center"">" & If(dateCaption = "", "All", dateCaption) & "<br /></td></tr>" & vbNewLine)
                ' mh must already hold the page start, because the Draw helpers append to it.
                mh = html.ToString

                Dim lastLocation As String = Nothing
                Dim count As Integer = 0
                For Each dr As DataRow In rows
                    ' Exit Try leaves the inner Try, which skips the closing tags, so a cancelled
                    ' run ends with mh empty.
                    If bLoadCancelled Then
                        mh = ""
                        Exit Try
                    End If
                    count += 1
                    ' The percentage is rounded by CInt. For example, record 3 of 8 gives 3 * 100
                    ' / 8 = 37.5, which becomes 38.
                    bwLog.ReportProgress(CInt(count * 100 / rows.Count), "Generating Maintenance Log: (record " & count & " of " & rows.Count & ")")

                    ' A missing RefType column reads as 0.
                    Dim refType As Integer = If(dr.Table.Columns.Contains("RefType"), iNull(dr("RefType")), 0)
                    ' Each row is compared only with the previous one. Rows for locations A, A, B,
                    ' A give three blocks, with A heading two of them.
                    Dim location As String = refType & "|" & Col(dr, "RefID") & "|" & Col(dr, "UnitAddress") & Col(dr, "CommonArea")
                    If location <> lastLocation Then
                        ' A blank row separates blocks; none comes before the first.
                        If lastLocation IsNot Nothing Then mh &= "   <tr><td colspan=""12"">&nbsp;</td></tr>" & vbCrLf
                        ' Unit row: 2 + 3 + 2 + 2 = 9 columns, then the 3-column GroupName cell
                        ' makes 12.
                        If refType = Enums.ObjectTypes.Unit Then
                            DrawMainHeaderUnit(True)
                            mh &= "   <tr height=""25px"" style=""color: #0000FF; font-weight: bold"">" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""2"">" & Col(dr, "LotNumber") & "</td>" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""3"">" & Col(dr, "Address") & "</td>" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""2"">" & Col(dr, "UnitNumber") & "</td>" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""2"">" & Col(dr, "DisplayName") & "</td>" & vbCrLf
                        ElseIf refType = Enums.ObjectTypes.CommonArea Then
                            ' Common area row: 4 + 5 = 9 columns before GroupName.
                            DrawMainHeaderCommonArea()
                            mh &= "   <tr height=""25px"" style=""color: #0000FF; font-weight: bold"">" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""4"">" & Col(dr, "CommonArea") & "</td>" & vbCrLf
                            mh &= "      <td valign=""top"" colspan=""5"">" & Col(dr, "Description") & "</td>" & vbCrLf
                        Else
                            DrawMainHeaderAdhoc()
                            mh &= "   <tr height=""25px"" style=""color: #0000FF; font-weight: bold"">" & vbCrLf
                            ' Other places show UnitAddress when it is present, otherwise Address.
                            mh &= "      <td valign=""top"" colspan=""9"">" & If(Col(dr, "UnitAddress") <> "", Col(dr, "UnitAddress"), Col(dr, "Address")) & "</td>" & vbCrLf
                        End If
                        mh &= "      <td valign=""top"" colspan=""3"">" & Col(dr, "GroupName") & "</td>" & vbCrLf
                        mh &= "   </tr>" & vbCrLf
                        ' The problem column headings follow each location row, so every block has
                        ' its own headings.
                        DrawSubHeaderProblem()
                        lastLocation = location
                    End If

                    ' The problem row: 1 + 2 + 1 + 3 + 1 + 1 = 9 columns; LoadActionsNotesAndPictures
                    ' adds the 3-column action cell and closes the row.
                    mh &= "   <tr style=""font-size:9pt; color:#8B0000; background-color:" & If(count Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """>" & vbCrLf
                    ' Only the first letter of the status is shown.
                    mh &= "      <td valign=""top"">" & Strings.Left(Col(dr, "StatusText"), 1) & "</td>" & vbCrLf
                    mh &= "      <td valign=""top"" colspan=""2"">" & Col(dr, "WorkOrderNumber") & "</td>" & vbCrLf
                    ' ProblemDate is read directly rather than through Col, so this column must
                    ' exist. A date no later than dNull(Nothing) is left blank, and others are
                    ' shown as M/d/yy.
                    mh &= "      <td valign=""top"" align=""center"">" & If(dNull(dr("ProblemDate")) <= dNull(Nothing), "", Format(dNull(dr("ProblemDate")), "M/d/yy")) & "</td>" & vbCrLf
                    mh &= "      <td valign=""top"" colspan=""3"">" & Col(dr, "CategoryName") & "</td>" & vbCrLf
                    mh &= "      <td valign=""top"">" & Col(dr, "ItemName") & "</td>" & vbCrLf
                    mh &= "      <td valign=""top"">" & Col(dr, "Vendor") & "</td>" & vbCrLf
                    ' count also drives the row shading, which alternates across the whole log
                    ' rather than restarting in each block.
                    LoadActionsNotesAndPictures(iNull(dr("ProblemID")), count, bIncludePics)
                Next

                ' This is reached only when no row was cancelled and nothing threw.
                mh &= "</table>" & vbNewLine & "</body></html>"
            Catch ex As Exception
                ' As in the violation log: shown to the user, not rethrown; no half-built page is kept.
                mh = ""
                ' MessageBox_THREADSAFE is used because this code runs on the worker thread, not
                ' the UI thread.
                Common_Objects.Globals.MessageBox_THREADSAFE(Me, ex.Message, "Maintenance Log Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' Only errors raised outside the inner Try reach here, and they are rethrown after
            ' being logged.
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), s.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
End Class
