' Builds the HTML for the maintenance viewer by appending table markup to the shared string field
' mh, which every method here extends in call order and none of them resets. The header methods
' each write one bordered row whose cell spans add up to twelve columns.
' LoadActionsNotesAndPictures finishes a problem row the caller has already opened. It fetches the
' action list through DisplayActions, and notes and pictures through DisplayNotes and
' DisplayPictures, then adds optional notes and pictures rows under it. Each method logs entry,
' logs any exception before rethrowing it, and logs elapsed milliseconds in Finally, so timing is
' recorded on both success and failure.
Imports Microsoft.Web.WebView2.Core
Imports DevExpress.XtraRichEdit
Imports SharedObjects
Imports DataCore
Imports System.Drawing.Drawing2D
Imports AlmeVo
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.XtraTreeList.Nodes

Partial Public Class frmDXMaintenanceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Appends the column header row for unit-based entries, with spans 2+3+2+2+3 = 12 so it lines
    ''' up with the twelve-column problem sub-header.
    ''' </summary>
    Private Sub DrawMainHeaderUnit(bCurrent As Boolean)
        ' Arguments go to the entry log, so the flag value appears alongside the timing record.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {bCurrent}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            mh += "   <tr>" + vbCrLf
            mh += "      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Lot" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Address" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Unit" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            ' The owner heading depends on bCurrent: True gives "Owner", False gives "Previous
            ' Owner".
            mh &= "         " & IIf(bCurrent, "Owner", "Previous Owner") & vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Group" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "   </tr>" + vbCrLf
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            ' A bare Throw keeps the original stack trace after the fault is logged.
            Throw
        Finally
            ' Runs whether or not an exception occurred, so every call produces a duration entry.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    
    ''' <summary>
    ''' Appends the header row for common-area entries, with spans 4+5+3 = 12 to keep the shared
    ''' column grid.
    ''' </summary>
    Private Sub DrawMainHeaderCommonArea()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            mh += "   <tr>" + vbCrLf
            mh += "      <td colspan=""4"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Area" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""5"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Description" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Group" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "   </tr>" + vbCrLf
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    
    ''' <summary>
    ''' Appends the header row for ad hoc locations; the single Location cell spans 9 so that, with
    ''' Group's 3, the row still totals twelve columns.
    ''' </summary>
    Private Sub DrawMainHeaderAdhoc()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            mh += "   <tr>" + vbCrLf
            mh += "      <td colspan=""9"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Location" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Group" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "   </tr>" + vbCrLf
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    
    ''' <summary>
    ''' Appends the smaller-font sub-header that labels the columns of each problem row; its spans
    ''' 1+2+1+3+1+1+2+1 also total twelve.
    ''' </summary>
    Private Sub DrawSubHeaderProblem()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' The 9pt size set on the row sets these labels apart from the main header above.
            mh += "   <tr style=""font-size:9pt"">" + vbCrLf
            mh += "      <td style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         St" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         WO #" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Prob Date" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""3"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Category" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""1"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Problem" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""1"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Vendor" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td colspan=""2"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Action" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "      <td align=""right"" style=""border-bottom-style: solid; border-bottom-width: 1px; border-bottom-color: #000000"">" + vbCrLf
            mh += "         Sent" + vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "   </tr>" + vbCrLf
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    
    ''' <summary>
    ''' Closes a problem row that the caller has opened but not ended, by adding the action cell and
    ''' the closing tr, then optionally adds a notes row and a pictures row. c selects the row
    ''' stripe colour and bPics is passed through to DisplayPictures.
    ''' </summary>
    Private Sub LoadActionsNotesAndPictures(ProblemID As Integer, c As Integer, bPics As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {ProblemID, c, bPics}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ActionCount As Integer
            Dim NotesCount As Integer
            Dim PicsCount As Integer
            Dim k As Integer = 1

            ' The action HTML and the three counts are gathered before any markup is written,
            ' because the rowspan on the action cell depends on whether notes and pictures rows
            ' will follow.
            Dim a As String = DisplayActions(ProblemID, ActionCount)
            Dim n As String = DisplayNotes(ProblemID, 6, NotesCount)
            Dim p As String = DisplayPictures(ProblemID, 1, bPics, PicsCount)

            ' k counts the table rows the action cell must cover. Example: 2 notes and 0 pictures
            ' gives k = 2, so the action list spans the problem row and the notes row.
            If NotesCount > 0 Then k += 1
            If PicsCount > 0 Then k += 1

            ' The action cell spans the last three of the twelve columns and is written straight
            ' into the caller's open row; the tr that follows closes that row.
            mh += "      <td valign=""top"" colspan=""3"" rowspan=""" & k & """>" + vbCrLf
            mh += "         " & a & vbCrLf
            mh += "      </td>" + vbCrLf
            mh += "   </tr>" + vbCrLf

            ' The notes row is written only when DisplayNotes reported at least one note, which
            ' keeps it in step with the k used for the rowspan above.
            If NotesCount > 0 Then
                ' Even c gives a light blue background and odd c gives white. Example: c = 4 is
                ' blue and c = 5 is white, so adjacent problems alternate.
                mh &= "   <tr style=""height: 100%; background-color:" & IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """ rowspan=""" & k & """>" & vbCrLf
                mh += "      <td>&nbsp;</td>" + vbCrLf
                mh += "      <td>&nbsp;</td>" + vbCrLf
                mh += "      <td align=""right"" valign=""top"" style=""font-size:9pt;"">" + vbCrLf
                mh += "         Notes:&nbsp;&nbsp;" + vbCrLf
                mh += "      </td>" + vbCrLf
                ' Two blank cells, the label cell and this cell take 1+1+1+6 = 9 columns; the
                ' remaining three are covered by the spanning action cell.
                mh &= "      <td style=""height: 100%;"" valign=""top"" colspan=""" & IIf(ActionCount >= 2, 6, 6) & """>" & vbCrLf
                mh += "         " & n & vbCrLf
                mh += "      </td>" + vbCrLf
                mh += "   </tr>" + vbCrLf
            End If

            ' The pictures row uses the same stripe colour and the same nine-column layout as the
            ' notes row, so it sits under the same action cell.
            If PicsCount > 0 Then
                mh &= "   <tr style=""height: 100%; background-color:" & IIf(c Mod 2 = 0, "#F0F8FF", "#FFFFFF") & """>" & vbCrLf
                mh += "      <td>&nbsp;</td>" + vbCrLf
                mh += "      <td>&nbsp;</td>" + vbCrLf
                mh += "      <td align=""right"" valign=""top"" style=""font-size:9pt;"">" + vbCrLf
                mh += "         Pictures:&nbsp;&nbsp;" + vbCrLf
                mh += "      </td>" + vbCrLf
                mh &= "      <td valign=""top"" colspan=""" & IIf(ActionCount >= 2, 6, 6) & """>" & vbCrLf
                mh += "         " & p & vbCrLf
                mh += "      </td>" + vbCrLf
                mh += "   </tr>" + vbCrLf
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try
    End Sub
    
    ''' <summary>
    ''' Returns HTML for a problem's non-deleted actions as a bulleted table, or "&amp;nbsp;" when
    ''' the query returns no rows. Through ByRef rows it reports how many rows the query returned,
    ''' which the caller reads as ActionCount.
    ''' </summary>
    Private Function DisplayActions(ProblemID As Integer, ByRef rows As Integer) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer", New Object() {ProblemID, rows}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            DisplayActions = ""
            Dim ds As DataSet = New DataSet()
            Dim ErrMsg As String = ""
            ' With bShowLatestActionOnly set, the query takes TOP 1 ordered by ActionDate DESC,
            ' giving only the newest action. Otherwise all actions come back oldest first. The
            ' problem ID is concatenated directly into the SQL text.
            Dim sql As String = "SELECT " & IIf(bShowLatestActionOnly, "TOP 1", "") & " pa.* FROM ProblemActions pa WHERE pa.IsDeleted = 0 AND pa.ProblemID = " _
                            & AlmeVo.xNullFunctions.iNull(ProblemID, 1, True) & " ORDER BY pa.ActionDate" & IIf(bShowLatestActionOnly, " DESC", "")

            ' ErrMsg is filled by SelectFill but is not read afterwards.
            DT.SelectFill(sql, "PA", ds, ErrMsg)
            ' The opening table tag is written once when any row exists, and the matching closing
            ' tag is written under the same test further down.
            If ds.Tables("PA").Rows.Count > 0 Then
                DisplayActions += "<table width=""100%"" cellspacing=""0"" style=""color:#8B0000; font-size:9pt;"">" + vbCrLf
            End If

            ' rows counts every returned row, including those with a blank Action that the loop
            ' below skips. The reported count can therefore be larger than the number of items
            ' shown.
            rows = ds.Tables("PA").Rows.Count
            For Each r As DataRow In ds.Tables("PA").Rows
                ' Rows whose Action is empty after sNull produce no markup at all. If every row is
                ' blank, the result is an empty table rather than "&nbsp;".
                If AlmeVo.xNullFunctions.sNull(r.Item("Action"), 0, True) <> "" Then
                    DisplayActions += "   <tr>" + vbCrLf
                    DisplayActions += "      <td valign=""top"" align=""center"" width=""10px"">" + vbCrLf
                    DisplayActions += "         <li></li>" + vbCrLf
                    DisplayActions += "      </td>" + vbCrLf
                    DisplayActions += "      <td valign=""top"" width=""231px"">" + vbCrLf
                    ' The action text is HTML-encoded, so characters such as < and & display
                    ' literally instead of being read as markup.
                    DisplayActions += "         " & System.Net.WebUtility.HtmlEncode(AlmeVo.xNullFunctions.sNull(r.Item("Action"), 0, True)) & vbCrLf
                    DisplayActions += "      </td>" + vbCrLf
                    DisplayActions += "      <td valign=""top"" width=""51px"" align=""right"">" + vbCrLf
                    ' A date not later than the value dNull returns for Nothing shows as a blank
                    ' cell. Any other date is formatted as M/d/yy, with no leading zeros on month
                    ' or day and a two-digit year.
                    DisplayActions &= "         " & IIf(AlmeVo.xNullFunctions.dNull(r.Item("ActionDate"), 0, True) <= AlmeVo.xNullFunctions.dNull(Nothing, 0, True), "&nbsp;", Format(AlmeVo.xNullFunctions.dNull(r.Item("ActionDate"), 0, True), "M/d/yy")) & vbCrLf
                    DisplayActions += "      </td>" + vbCrLf
                    DisplayActions += "   </tr>" + vbCrLf
                End If
            Next

            If ds.Tables("PA").Rows.Count > 0 Then
                DisplayActions += "</table>" + vbCrLf
            End If

            ' The result is empty only when the query returned no rows, and then a non-breaking
            ' space is returned so the table cell still renders.
            If DisplayActions = "" Then
                DisplayActions = "&nbsp;"
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer")
        End Try

        ' The function-name variable has been used as the accumulator throughout, so its built-up
        ' value is what is returned.
        Return DisplayActions
    End Function
    
End Class
