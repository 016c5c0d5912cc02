' Builds HTML fragments for the violation viewer's notes and picture thumbnails, writes a readable
' summary of the current filter, and keeps the main grid's tsbEdit and tsbDelete buttons in step
' with its selection. DisplayNotes and DisplayPictures each query through Globals.DT, build their
' markup in a StringBuilder, return "&nbsp;" when nothing was produced, and report counts back
' through ByRef parameters. DisplayPictures also saves JPEG thumbnails under the user settings
' folder and links to them by file URL. GetFilterInfo reads the shared vs settings and the main
' form's selected node, and gets the date wording from GetDateFilterInfo. Every method follows one
' timing pattern: it logs entry, starts a Stopwatch, logs and rethrows any exception, and logs the
' elapsed time in Finally.
Imports System.Text
Imports Common_Objects
Imports DevExpress.XtraEditors

Imports System.Drawing.Imaging
Imports DevExpress.XtraGrid.Views.Grid
Imports System.IO
Imports System.Drawing
Imports System.Reflection
Imports AlmeVo
Imports DevExpress.XtraGrid.Views.Base

Partial Public Class frmDXViolationViewer
	Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Common Viewer Functions"

    ''' <summary>
    ''' Returns the notes for one violation as an HTML table with one row per note, and sets rows to
    ''' the number of notes returned. The table is only opened and closed when at least one note
    ''' exists.
    ''' </summary>
    Private Function DisplayNotes(ByVal ViolationID As Integer, ByVal Type As Integer, ByRef rows As Integer) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {ViolationID, Type, rows}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            Dim sb As New StringBuilder("")
            Dim s As String = ""
            Dim ds As New DataSet
            Dim SQL As String
            ' The stored procedure takes the type, the violation ID and the _ShowNonBoardOK flag
            ' in that order, so the notes shown depend on that flag as well as on the arguments.
            SQL = ("EXEC [GetViewerLogNotes] " & xNullFunctions.iNull(Type, 1, True) & ", " & xNullFunctions.iNull(ViolationID, 1, True) & ", " & xNullFunctions.bNull(_ShowNonBoardOK, 1, True))
            Globals.DT.SelectFill(SQL, "Notes", ds, s)
            ' If the fill produced no "Notes" table, the method returns before rows is assigned,
            ' so the caller's value of rows is left unchanged.
            If ds.Tables("Notes") Is Nothing Then Return "&nbsp;"

            If ds.Tables("Notes").Rows.Count > 0 Then
                sb.Append("<table border=""0"" width=""100%"" cellspacing=""0"" style=""color:#000000; font-size:9pt;"">")
                sb.Append(vbCrLf)
            End If
            rows = ds.Tables("Notes").Rows.Count
            For Each rNotes As DataRow In ds.Tables("Notes").Rows
                ' Note text is HTML-encoded so characters such as < or & appear as text and cannot
                ' break the surrounding table markup.
                Dim str As String = System.Net.WebUtility.HtmlEncode(xNullFunctions.sNull(rNotes("Note"), 0, True))
                ' NoteDate stays blank when the stored date is not later than the value dNull
                ' gives for Nothing. Otherwise it is wrapped in parentheses in M/d/yy form: month
                ' and day without leading zeros, two-digit year.
                Dim NoteDate As String = IIf(xNullFunctions.dNull(rNotes("NoteDate"), 0, True) <= xNullFunctions.dNull(Nothing, 0, True), "", "(" & Format(xNullFunctions.dNull(rNotes("NoteDate"), 0, True), "M/d/yy") & ")")
                Dim note As String = ""
                ' Each note is the date part, a space, the encoded text, and a period added only
                ' when the text does not already end with one. For example, the text "Called
                ' owner" becomes "(date) Called owner.".
                note = (IIf(note <> "", " ", "") & NoteDate & " " & str & IIf(str.EndsWith("."), "", "."))
                If note <> "" Then
                    sb.Append("   <tr>")
                    sb.Append(vbCrLf)
                    sb.Append("      <td valign=""top"" style=""font-size:9pt;"">")
                    sb.Append(vbCrLf)
                    sb.Append("         " & note)
                    sb.Append(vbCrLf)
                    sb.Append("      </td>")
                    sb.Append(vbCrLf)
                    sb.Append("   </tr>")
                    sb.Append(vbCrLf)
                End If
            Next

            If ds.Tables("Notes").Rows.Count > 0 Then
                ' A 4-pixel spacer row separates the last note from whatever the caller places
                ' after the table.
                sb.Append("<tr style=""height:4px""><td>&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("</table>")
                sb.Append(vbCrLf)
            End If

            Dim s2 As String = sb.ToString
            ' With no notes the caller gets "&nbsp;" instead of an empty string.
            If s2 = "" Then
                DisplayNotes = "&nbsp;"
            Else
                DisplayNotes = s2
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Returns a row of thumbnail img tags for the pictures attached to one record. numPics
    ''' receives how many were added, and picsHeight is raised to the tallest thumbnail height.
    ''' picsHeight is only ever increased, so the caller's starting value acts as a floor.
    ''' </summary>
    Private Function DisplayPictures(ByVal ProblemID As Integer, ByVal Type As Integer, ByVal bPics As Boolean, ByRef numPics As Integer, ByRef picsHeight As Decimal) As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {ProblemID, Type, bPics, numPics, picsHeight}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            Dim sb As New StringBuilder("")
            Dim msg As String = ""
            Dim p As Integer = 0
            Dim SQL As String = ""
            ' When bPics is False nothing is queried, numPics comes back 0 and the result is the
            ' placeholder "&nbsp;".
            If bPics Then
                Dim maxHeight As Decimal = 100 ' pixels
                Dim ds As New DataSet
                ' Any failure in the query, download or image handling ends the loop and is logged.
                ' Images already appended stay in the HTML and are counted in numPics.
                Try
                    ' Only undeleted rows with PicRecType 0 are read, matching the given RefType
                    ' and RefID. They are ordered by DateCreated, so thumbnails appear oldest
                    ' first.
                    SQL = ("SELECT PicRecID, PicRecType, RefType, RefID, [FileName], Author, [Version] FROM PicsAndRecs WHERE IsDeleted = 0 AND PicRecType = 0 AND RefType = " & Type & " AND RefID = " & xNullFunctions.iNull(ProblemID, 1, True) & " ORDER BY DateCreated")
                    Globals.DT.SelectFill(SQL, "Pics", ds, msg)
                    For Each row As DataRow In ds.Tables("Pics").Rows
                        Dim BLOB() As Byte = Nothing
                        Dim ms As New MemoryStream
                        Dim bm As Bitmap = Nothing
                        ' The image bytes are fetched separately for each PicRecID. A row whose
                        ' download leaves BLOB as Nothing is skipped and not counted.
                        Globals.DT.DownloadObject(BLOB, "PicsandRecs", "PicRecID", "PicRecBLOB", CInt(xNullFunctions.iNull(row("PicRecID"), 0, True)), msg)
                        If BLOB IsNot Nothing Then
                            ms.Write(BLOB, 0, BLOB.Length)
                            bm = New System.Drawing.Bitmap(ms)
                            GCwrap.Collect()

                            Dim imgHeight As Decimal
                            Dim imgWidth As Decimal
                            ' The longer side is scaled to maxHeight and the other side keeps the
                            ' aspect ratio. A 400x300 (width x height) picture gives 100x75, and a
                            ' 300x600 one gives 50x100. A square picture takes the Else branch and
                            ' becomes 100x100.
                            If bm.Height > bm.Width Then
                                imgWidth = bm.Width / bm.Height * maxHeight
                                imgHeight = maxHeight
                            Else
                                imgHeight = bm.Height / bm.Width * maxHeight
                                imgWidth = maxHeight
                            End If
                            If picsHeight < imgHeight Then picsHeight = imgHeight

                            ' The PicRecs folder under the user settings path is created on first
                            ' use, so the thumbnail save below has a target directory.
                            If Not System.IO.Directory.Exists(Globals.gUserSettingsPath & "PicRecs") Then
                                System.IO.Directory.CreateDirectory(Globals.gUserSettingsPath & "PicRecs")
                            End If
                            Dim bm_reduced As System.Drawing.Bitmap = New System.Drawing.Bitmap(bm)
                            Dim myCallBack As Image.GetThumbnailImageAbort = New Image.GetThumbnailImageAbort(AddressOf Me.ThumbnailCallback)
                            ' CInt rounds the scaled size to whole pixels for the saved thumbnail;
                            ' for example, 66.67 becomes 67. The file is named after PicRecID, so
                            ' each record maps to one file.
                            Using thumb As Image = bm_reduced.GetThumbnailImage(CInt(imgWidth), CInt(imgHeight), myCallBack, IntPtr.Zero)
                                thumb.Save(Globals.gUserSettingsPath & "PicRecs\" & xNullFunctions.iNull(row("PicRecID"), 0, True) & ".jpg", ImageFormat.Jpeg)
                            End Using
                            bm_reduced.Dispose()
                            bm.Dispose()
                            bm = Nothing
                            ms.Close()
                            ms.Dispose()
                            ms = Nothing
                            GCwrap.Collect()
                            sb.Append("&nbsp;&nbsp;<img src=""file:///")
                            sb.Append(Globals.gUserSettingsPath.Replace("\", "/"))
                            sb.Append("PicRecs/")
                            sb.Append(xNullFunctions.iNull(row("PicRecID"), 0, True))
                            sb.Append(".jpg"" style=""border: 1px solid #777777;"" height=""")
                            ' The height and width attributes use the unrounded Decimal values, so
                            ' they can differ slightly from the pixel size of the saved file.
                            sb.Append(imgHeight.ToString)
                            sb.Append(""" width=""")
                            sb.Append(imgWidth.ToString)
                            sb.Append(""" id=""pic")
                            ' picCount is a field rather than a local, so img ids such as pic0 and
                            ' pic1 keep counting across calls and stay distinct within the viewer.
                            ' p counts only this call's images.
                            sb.Append(picCount.ToString)
                            sb.Append(""">")
                            picCount += 1
                            p += 1
                        End If
                    Next
                Catch ex As Exception
                    ' The inner catch logs the fault and does not rethrow. The method therefore
                    ' still returns whatever HTML was built before the failure.
                    msg = ex.Message
                    LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                End Try
            End If
            ' numPics is assigned on every path, including after a failure or when bPics is False,
            ' in which case it is 0.
            numPics = p
            Dim s2 As String = sb.ToString
            ' With no pictures the caller gets "&nbsp;" instead of an empty string.
            If s2 = "" Then
                DisplayPictures = "&nbsp;"
            Else
                DisplayPictures = s2
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Serves as the abort delegate for Image.GetThumbnailImage. Returning False tells GDI+ not to
    ''' cancel thumbnail creation.
    ''' </summary>
    Public Function ThumbnailCallback() As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ThumbnailCallback = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Builds a one-line description of the active filter from the selected tree node, the date
    ''' option and the status flags. Each part ends in ", ", for example "Filter Info:  All Clients,
    ''' Today, Open Violations, Closed Violations, ".
    ''' </summary>
    Public Function GetFilterInfo() As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            Dim s As String = "Filter Info:  "

            ' With no selected node the client part is left out entirely. Node text starting with
            ' "Home -" is reported as "All Clients" instead of the node text itself.
            If Not Globals.fMain.SelectedNode Is Nothing Then
                Dim str As String = Globals.fMain.GetSelectedNodeText
                If str.StartsWith("Home -") Then
                    s &= "All Clients, "
                Else
                    s &= str & ", "
                End If
            End If

            ' AllDates is handled here, so GetDateFilterInfo only needs to word the specific date
            ' options.
            If vs.DateOption = ViewerSettings.DateOptions.AllDates Then
                s &= "All Dates, "
            Else
                s &= GetDateFilterInfo()
            End If

            ' When StatusAll is off, each set flag adds its own phrase in this fixed order. If no
            ' flag is set, the status part is empty.
            If vs.StatusAll Then
                s &= "All Statuses, "
            Else
                If vs.StatusOpen Then s &= "Open Violations, "
                If vs.StatusPastDue Then s &= "Past Due Violations, "
                If vs.StatusClosed Then s &= "Closed Violations, "
                If vs.StatusMonitored Then s &= "Monitored Items, "
                If vs.StatusAwaitingPrinting Then s &= "Awaiting Printing, "
                If vs.StatusBypassed Then s &= "Bypassed Notification Process, "
            End If

            GetFilterInfo = s

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

    ''' <summary>
    ''' Maps vs.DateOption to its phrase with a trailing ", ". The SinceDate and Range options
    ''' include vs.DateStart, and for Range also vs.DateEnd, in the current culture's short date
    ''' format.
    ''' </summary>
    Private Function GetDateFilterInfo() As String
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            Dim s As String
            Select Case vs.DateOption
                Case ViewerSettings.DateOptions.Today
                    s = "Today, "
                Case ViewerSettings.DateOptions.ThisWeek
                    s = "This Week, "
                Case ViewerSettings.DateOptions.ThisMonth
                    s = "This Month, "
                Case ViewerSettings.DateOptions.ThisQuarter
                    s = "This Quarter, "
                Case ViewerSettings.DateOptions.ThisYear
                    s = "This Year, "
                Case ViewerSettings.DateOptions.Yesterday
                    s = "Yesterday, "
                Case ViewerSettings.DateOptions.LastWeek
                    s = "Last Week, "
                Case ViewerSettings.DateOptions.LastMonth
                    s = "Last Month, "
                Case ViewerSettings.DateOptions.LastQuarter
                    s = "Last Quarter, "
                Case ViewerSettings.DateOptions.LastYear
                    s = "Last Year, "
                Case ViewerSettings.DateOptions.SinceDate
                    s = "Since " & vs.DateStart.ToShortDateString & ", "
                Case ViewerSettings.DateOptions.Range
                    s = "Dates between " & vs.DateStart.ToShortDateString & " and " & vs.DateEnd.ToShortDateString & ", "
                ' Any option not listed, including AllDates, yields an empty string, so the
                ' summary simply omits the date part.
                Case Else
                    s = ""
            End Select

            GetDateFilterInfo = s

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Function

#End Region

#Region "Common Grid Functions"

    ''' <summary>
    ''' Turns the grid's focused-row highlight and its hidden-selection appearance on or off
    ''' together, so both follow the same bShow value.
    ''' </summary>
    Private Sub SetFocusedRowVisibility(ByVal bShow As Boolean)
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {bShow}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            gvMain.OptionsSelection.EnableAppearanceFocusedRow = bShow
            gvMain.OptionsSelection.EnableAppearanceHideSelection = bShow

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Sub gvMain_CellValueChanged(ByVal sender As Object, ByVal e As CellValueChangedEventArgs) Handles gvMain.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Any cell edit clears the shared bCancelCheck flag. A cell click clears it as well,
            ' in gvMain_RowCellClick.
            bCancelCheck = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Sub gvMain_RowCellClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles gvMain.RowCellClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            bCancelCheck = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Sub gvMain_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Focus changes and selection changes both recompute the toolbar state, so the buttons
            ' follow the grid whichever event fires.
            EnableDisableButtons()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    Private Sub gvMain_SelectionChanged(ByVal sender As Object, ByVal e As DevExpress.Data.SelectionChangedEventArgs) Handles gvMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", New Object() {sender, e}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            EnableDisableButtons()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

    ''' <summary>
    ''' Enables Edit and Delete only when exactly one row is selected. Zero selected rows, or two or
    ''' more, disable both buttons.
    ''' </summary>
    Private Sub EnableDisableButtons()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer", False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try

            tsbEdit.Enabled = (gvMain.GetSelectedRows.Count > 0 And gvMain.GetSelectedRows.Count < 2)
            tsbDelete.Enabled = (gvMain.GetSelectedRows.Count > 0 And gvMain.GetSelectedRows.Count < 2)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Toolboxes.Violation Viewer")
        End Try
    End Sub

#End Region

End Class
