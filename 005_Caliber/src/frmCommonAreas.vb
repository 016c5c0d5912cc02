' Lists the common areas of the current group in a grid, colours each row by its maintenance
' bitmask, and lets the user view, edit, add, delete, print and raise maintenance issues against
' them. LoadForm is the entry point: it fills the grid from gCore.CurrentGroup.CommonAreas through
' LoadCommonAreas and PaintThisRow, then applies role permissions. The chosen area is kept in
' mSelectedCommonArea, and several handlers also copy it into gCore.CurrentCommonArea and announce
' it through CommonAreaSelected. bSuppressEvents is set around bulk or programmatic grid changes
' so that SelectionChanged does not echo those changes back to listeners. The indicator button
' cycles a colour filter that the whole list is repainted against.
Imports Common_Objects
Imports Common_Library.Functions
Imports AlmeVo
Imports CaliberData
Imports Serilog

''' <summary>
''' Hosts the common area grid (dgMain) and its toolbar; outside code drives it through LoadForm,
''' SelectCommonArea and ChangeToggleState and listens to its three events.
''' </summary>
Public Class frmCommonAreas


    Inherits ToolboxBase

    Dim arCommonAreas As New ArrayList
    Dim sortASC As Boolean = True
    Dim sortCol As Integer = 0

    ''' <summary>
    ''' The area behind the current row. It is reset to Nothing on every reload, and it follows the
    ''' first selected row when selection changes.
    ''' </summary>
    Private mSelectedCommonArea As CommonArea
    Private mLocked As Boolean = False
    ''' <summary>
    ''' While True, dgMain_SelectionChanged still updates the buttons and mSelectedCommonArea but
    ''' does not raise CommonAreaSelected. Each writer sets it back to False when done, so nesting
    ''' is not supported.
    ''' </summary>
    Private bSuppressEvents As Boolean = False


    ''' <summary>
    ''' Starts True so the grid's Paint handler draws the loading message until the first LoadForm
    ''' has built the rows. Nothing shown here sets it back to True, so later reloads show no
    ''' message.
    ''' </summary>
    Public IsLoading As Boolean = True
    ''' <summary>
    ''' Reused for each details dialog (view, edit and new); each handler replaces it with a fresh
    ''' instance before showing it.
    ''' </summary>
    Private WithEvents fCA As frmCommonAreaDetails
    ''' <summary>
    ''' Set only on mouse down in data management mode and cleared on mouse up; MouseMove starts a
    ''' drag only while it is set.
    ''' </summary>
    Private mMouseIsDown As Boolean = False
    Private TransVal As Integer = 180

    ''' <summary>
    ''' ByRef arguments let a handler replace the instance, but the shown raisers pass the field
    ''' itself, so a replacement would land in mSelectedCommonArea.
    ''' </summary>
    Public Event CommonAreaSelected(ByRef ca As CommonArea)
    Public Event CommonAreaDoubleClicked(ByRef ca As CommonArea)
    ''' <summary>
    ''' Raised only when the user clicks the indicator button, not from ChangeToggleState, so a
    ''' listener that syncs another list through ChangeToggleState does not cause the event to fire
    ''' again.
    ''' </summary>
    Public Event ToggleStateChanged(ts As AlmeVo.Enums.ToggleStates)

    ''' <summary>
    ''' The current colour filter. Its numeric value is also used as the index into ImageList1, so
    ''' the image order must match the enum order.
    ''' </summary>
    Private mToggleState As AlmeVo.Enums.ToggleStates = AlmeVo.Enums.ToggleStates.All

    ''' <summary>
    ''' Derived from the role check in LoadPermissions; SelectionChanged reads it so that Edit and
    ''' Delete never enable for read-only users.
    ''' </summary>
    Dim bReadOnly As Boolean = False

    ReadOnly Property ToggleState() As AlmeVo.Enums.ToggleStates
        Get
            Return mToggleState
        End Get
    End Property


    ''' <summary>
    ''' Public entry point, and also the rebuild path after New and Refresh. Rows must be built
    ''' before IsLoading is cleared so the Paint handler keeps showing the loading text until data
    ''' exists. Refresh then repaints without that text. Permissions are applied last, so they are
    ''' re-evaluated on every reload.
    ''' </summary>
    Public Sub LoadForm()
        ' Every method below, apart from the property accessors, uses the same frame: log entry,
        ' time the body, log any fault and rethrow it unchanged, then log the elapsed milliseconds
        ' in Finally whether or not it failed.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            ToolStrip1.ImageList = fMain.LockImageList
            ' Index 1 of the shared lock image list is the starting image; the Locked property
            ' shown here never changes it.
            tsbLock.ImageIndex = 1

            LoadCommonAreas()
            IsLoading = False
            dgMain.Refresh()

            LoadPermissions()


        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub


    ''' <summary>
    ''' Users without the "Manage Common Area List" role get read-only access. For other users only
    ''' New is enabled here; Edit and Delete are left to SelectionChanged, which enables them only
    ''' once a row is selected.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew



        Try

            If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Common Area List") = False Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            ' Read-only users lose all three buttons at once; View is not touched here, so it
            ' stays governed by selection alone.
            If bReadOnly = True Then
                tsbNew.Enabled = False
                tsbEdit.Enabled = False
                tsbDelete.Enabled = False

            Else
                tsbNew.Enabled = True


            End If


        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the current group's list, not from gCore.CommonAreas. With no current
    ''' group the grid is left empty.
    ''' </summary>
    Private Sub LoadCommonAreas()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew

        Try

            dgMain.ClearDG()

            ' The selection is cleared and published before any rows exist, so listeners see
            ' Nothing first. gCore.CurrentCommonArea is then Nothing until the user clicks a row.
            mSelectedCommonArea = Nothing
            gCore.CurrentCommonArea = mSelectedCommonArea
            RaiseEvent CommonAreaSelected(mSelectedCommonArea)

            ' Lets pending window messages run, such as listeners repainting after the selection
            ' was cleared, before the row-building loop blocks the UI thread.
            Application.DoEvents()


            ' Building rows can fire SelectionChanged; suppression keeps that from raising
            ' CommonAreaSelected for an area the user did not pick.
            bSuppressEvents = True


            If gCore.CurrentGroup Is Nothing = False Then
                For Each ca As CommonArea In gCore.CurrentGroup.CommonAreas
                    Dim dgr As New ControlsLib.DJDataGridViewRow
                    ' The Tag carries the CommonArea object itself. Every handler that reads a row
                    ' casts or assigns the Tag back, so every row needs one.
                    dgr.Tag = ca
                    ' Cell 0 is the name and cell 1 the description; tsbEdit_Click writes the same
                    ' two column indexes back.
                    dgr.CreateCells(dgMain, New Object() {ca.Name, ca.Description})
                    PaintThisRow(dgr)
                Next
            End If

            bSuppressEvents = False


            dgMain.SetProperties()

            ' The first row is explicitly deselected, so the form opens with no area chosen,
            ' matching the Nothing published above.
            If dgMain.AllRows.Count > 0 Then
                dgMain.DeSelectRow(dgMain.AllRows(0))
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub


    ''' <summary>
    ''' Picks the row colour from the area's MaintenanceBitmask under the current filter. Rows whose
    ''' Tag is not a CommonArea are left untouched. Each CommonArea row is reset to Transparent
    ''' first, so a filter case that does not match leaves the row uncoloured.
    ''' </summary>
    Private Sub PaintThisRow(ByRef dgr As ControlsLib.DJDataGridViewRow)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {dgr}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew
        Dim ca As CommonArea


        Try
            dgMain.CustomDraw = True

            If TypeOf dgr.Tag Is CommonArea Then
                ca = dgr.Tag

                dgMain.SetCustomColor(dgr, Color.Transparent)
                ' Under All the tests run in priority order and the first match wins. For example,
                ' a mask of 9 (bits 1 and 8) fails the 3 and 2 tests, matches bit 1 and shows
                ' yellow, so orange appears only when bits 1 and 2 are both clear. A mask of 16
                ' with no lower bits set shows MediumSlateBlue.
                Select Case mToggleState
                    Case AlmeVo.Enums.ToggleStates.All
                        If (ca.MaintenanceBitmask And 3) = 3 Then
                            dgMain.SetCustomColor(dgr, Color.FromArgb(255, 0, 0))
                        ElseIf (ca.MaintenanceBitmask And 2) = 2 Then
                            dgMain.SetCustomColor(dgr, Color.FromArgb(255, 0, 0))
                        ElseIf (ca.MaintenanceBitmask And 1) = 1 Then
                            dgMain.SetCustomColor(dgr, Color.FromArgb(255, 255, 0))
                        ElseIf (ca.MaintenanceBitmask And 8) = 8 Then
                            dgMain.SetCustomColor(dgr, Color.FromArgb(255, 160, 0))
                        ElseIf (ca.MaintenanceBitmask And 16) = 16 Then
                            dgMain.SetCustomColor(dgr, Color.MediumSlateBlue)
                        Else
                            dgMain.SetCustomColor(dgr, Color.Transparent)
                        End If
                    ' Each single-colour filter tests only its own bit. For example, mask 3 under
                    ' YellowOnly matches bit 1 and shows yellow even though All would show red for
                    ' it.
                    Case AlmeVo.Enums.ToggleStates.RedOnly
                        If (ca.MaintenanceBitmask And 2) = 2 Then
                            dgMain.SetCustomColor(dgr, Color.FromArgb(255, 0, 0))
                        End If
                    Case AlmeVo.Enums.ToggleStates.YellowOnly
                        If (ca.MaintenanceBitmask And 1) = 1 Then
                            dgMain.SetCustomColor(dgr, Color.FromArgb(255, 255, 0))
                        End If
                    Case AlmeVo.Enums.ToggleStates.OrangeOnly
                        If (ca.MaintenanceBitmask And 8) = 8 Then
                            dgMain.SetCustomColor(dgr, Color.FromArgb(255, 160, 0))
                        End If
                    Case AlmeVo.Enums.ToggleStates.PurpleOnly
                        If (ca.MaintenanceBitmask And 16) = 16 Then
                            dgMain.SetCustomColor(dgr, Color.MediumSlateBlue)
                        End If
                    Case AlmeVo.Enums.ToggleStates.NoColor
                        dgMain.SetCustomColor(dgr, Color.Transparent)
                End Select
            End If


        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Repaints every existing row against the current filter without rebuilding the rows; Reset is
    ''' then called on the grid after all rows are recoloured.
    ''' </summary>
    Private Sub RepaintCommonAreaList()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            For Each dgr As ControlsLib.DJDataGridViewRow In dgMain.AllRows
                PaintThisRow(dgr)
            Next
            dgMain.Reset()

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Double-click follows the toolbar: it edits when Edit is enabled, which requires a selected
    ''' row and write permission, and otherwise falls back to read-only View.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew

        Try
            If tsbEdit.Enabled = True Then
                tsbEdit.PerformClick()
            Else
                tsbView.PerformClick()
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' A RowIndex of -1 means a header click and is ignored. The index is applied to AllRows, so it
    ''' assumes the grid's visible row order matches AllRows.
    ''' </summary>
    Private Sub dgMain_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew

        Try
            If e.RowIndex >= 0 And e.RowIndex < dgMain.RowCount Then
                mSelectedCommonArea = dgMain.AllRows.Item(e.RowIndex).Tag
                ' Only a click (plus the reload and new-issue paths) updates
                ' gCore.CurrentCommonArea; selection changes from the keyboard or code update just
                ' the local field.
                gCore.CurrentCommonArea = mSelectedCommonArea
                ' Raised even while bSuppressEvents is set, because a click is always a user
                ' choice.
                RaiseEvent CommonAreaSelected(mSelectedCommonArea)
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Lets outside code move the grid to an area without, by default, re-raising
    ''' CommonAreaSelected to the caller. Rows are matched on CommonAreaID, not on object identity,
    ''' so an equal copy also selects its row. Passing Nothing clears the selection and selects no
    ''' row. The first matching row wins.
    ''' </summary>
    Public Sub SelectCommonArea(ByRef ca As CommonArea, Optional bSuppressEvts As Boolean = True)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {ca, bSuppressEvts}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew

        Try
            bSuppressEvents = bSuppressEvts

            mSelectedCommonArea = ca
            dgMain.ClearSelection()
            dgMain.AutoSelectFirstRow = True
            For i As Integer = 0 To dgMain.AllRows.Count - 1
                ' The Nothing check comes first and uses AndAlso, so ca.CommonAreaID is never read
                ' for a Nothing argument.
                If ca Is Nothing = False AndAlso CType(dgMain.AllRows(i).Tag, CommonArea).CommonAreaID = ca.CommonAreaID Then
                    dgMain.SelectAndScrollRow(dgMain.AllRows(i))
                    Exit For
                End If
            Next

            ' Reset to False unconditionally, so a caller that passes False and one that passes
            ' True leave the same state behind.
            bSuppressEvents = False


        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    Private Sub dgMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dgMain.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            ' The text is drawn over the grid at (4, 25) only until LoadForm clears IsLoading and
            ' calls Refresh.
            If IsLoading Then
                e.Graphics.DrawString("Loading Common Area List.  Please wait...", New Font("Microsoft Sans Serif", 9.0!, FontStyle.Regular), Brushes.DarkBlue, 4, 25)
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the buttons in step with the selection: View needs a selected row, while Edit and
    ''' Delete also need write permission. With multi-select on, only the first selected row becomes
    ''' the current area.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            tsbView.Enabled = dgMain.SelectedRows.Count > 0
            tsbEdit.Enabled = dgMain.SelectedRows.Count > 0 And bReadOnly = False
            tsbDelete.Enabled = dgMain.SelectedRows.Count > 0 And bReadOnly = False

            If dgMain.SelectedRows.Count > 0 Then
                mSelectedCommonArea = dgMain.SelectedRows(0).Tag

                If bSuppressEvents = False Then
                    RaiseEvent CommonAreaSelected(mSelectedCommonArea)
                End If
            End If


        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Flips Locked on each click; the property only stores the flag and triggers nothing else.
    ''' </summary>
    Private Sub tsbLock_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbLock.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            Locked = Not Locked

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    Property Locked() As Boolean
        Get
            Return mLocked
        End Get
        Set(ByVal Value As Boolean)
            mLocked = value
        End Set
    End Property

    ''' <summary>
    ''' Opens the details dialog on the first selected row; the True argument here versus False in
    ''' tsbView_Click is the only difference from viewing. On OK the row's two cells and its Tag are
    ''' replaced with the object the dialog returns, so later reads of this row see the edited
    ''' instance. Cancel leaves the row unchanged.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew
        Dim dgr As ControlsLib.DJDataGridViewRow
        Dim ca As CommonArea

        Try
            If dgMain.SelectedRows.Count > 0 Then
                dgr = dgMain.SelectedRows(0)

                fCA = New frmCommonAreaDetails(dgr.Tag, True)
                If fCA.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Suppression covers the cell writes and the Tag swap so that they do not
                    ' announce a selection.
                    bSuppressEvents = True

                    ca = fCA.CommonAreaObject

                    dgMain.SetCellValue(dgr, 0, ca.Name)
                    dgMain.SetCellValue(dgr, 1, ca.Description)
                    dgr.Tag = ca
                    bSuppressEvents = False
                End If


            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for confirmation, then deletes through the object. Only on success is the area removed
    ''' from both the global list and the group list, and after that its grid row. On failure the
    ''' text that Delete put in sErr is shown and the row is kept.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew
        Dim dgr As ControlsLib.DJDataGridViewRow
        Dim ca As CommonArea
        Dim sErr As String = ""

        Try
            sErr = ""
            If dgMain.SelectedRows.Count > 0 Then
                dgr = dgMain.SelectedRows(0)
                ca = dgr.Tag

                If MsgBox("Are you sure that you wish to permanently delete the selected item?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                    Exit Sub
                End If

                If ca.Delete(sErr) Then
                    gCore.CommonAreas.Remove(ca)
                    gCore.CurrentGroup.CommonAreas.Remove(ca)
                Else
                    MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                dgMain.RemoveRow(dgr)
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Creates an area through the details dialog and inserts it into both lists in name order. It
    ''' then rebuilds the whole grid with LoadForm and reselects the new row by CommonAreaID. Cancel
    ''' changes nothing.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNew.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew
        Dim ca As CommonArea
        Dim bLoaded As Boolean

        Try
            fCA = New frmCommonAreaDetails
            If fCA.ShowDialog() = Windows.Forms.DialogResult.OK Then
                bSuppressEvents = True
                ca = fCA.CommonAreaObject

                bLoaded = False
                ' Inserts before the first item whose Name compares greater under the project's
                ' string comparison, which keeps an already-sorted list sorted. For example, with
                ' "Gym" and "Pool" and a new "Lobby", index 1 ("Pool") is the first greater name,
                ' giving Gym, Lobby, Pool. An equal name goes after its matches.
                For i As Integer = 0 To gCore.CommonAreas.Count - 1
                    If CType(gCore.CommonAreas(i), CommonArea).Name > ca.Name Then
                        gCore.CommonAreas.Insert(i, ca)
                        bLoaded = True
                        Exit For
                    End If
                Next
                ' No greater name was found, including the case of an empty list, so the area
                ' belongs at the end.
                If Not bLoaded Then gCore.CommonAreas.Add(ca)

                bLoaded = False
                ' The same ordered insert is repeated for the group's own list, which is the list
                ' LoadCommonAreas reads, so the rebuilt grid shows the new area in name order.
                For i As Integer = 0 To gCore.CurrentGroup.CommonAreas.Count - 1
                    If CType(gCore.CurrentGroup.CommonAreas(i), CommonArea).Name > ca.Name Then
                        gCore.CurrentGroup.CommonAreas.Insert(i, ca)
                        bLoaded = True
                        Exit For
                    End If
                Next
                If Not bLoaded Then gCore.CurrentGroup.CommonAreas.Add(ca)

                bSuppressEvents = False

                ' The rebuild clears the selection and republishes Nothing, so the new row must be
                ' found and selected afterwards.
                LoadForm()

                For i As Integer = 0 To dgMain.AllRows.Count - 1
                    If CType(dgMain.AllRows(i).Tag, CommonArea).CommonAreaID = ca.CommonAreaID Then
                        dgMain.SelectAndScrollRow(dgMain.AllRows(i))
                        Exit For
                    End If
                Next
            End If


        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' The checked state is toggled here by hand. Multi-select is tied to it, and it also gates
    ''' drag start in dgMain_MouseDown.
    ''' </summary>
    Private Sub tsbDataManagementMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbDataManagementMode.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try

            tsbDataManagementMode.Checked = Not tsbDataManagementMode.Checked
            If tsbDataManagementMode.Checked = True Then
                dgMain.MultiSelect = True
            Else
                dgMain.MultiSelect = False
            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    Private Sub dgMain_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseDown
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            ' Outside data management mode a mouse press never arms a drag, so ordinary clicks
            ' cannot start one.
            If tsbDataManagementMode.Checked Then
                mMouseIsDown = True
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    Private Sub dgMain_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseUp
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            mMouseIsDown = False
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    Private Sub dgMain_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgMain.MouseMove
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            ' A drag starts only while the left button is held after an armed press and at least
            ' one row is selected. The payload is the grid's SelectedRows collection, so a drop
            ' target receives the rows, and each row's Tag holds its CommonArea.
            If mMouseIsDown And dgMain.SelectedRows.Count > 0 And e.Button = Windows.Forms.MouseButtons.Left Then
                dgMain.DoDragDrop(dgMain.SelectedRows, DragDropEffects.All)
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    Private Sub tsbImport_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Advances the filter to the next enum value, wrapping from All to NoColor. It then updates
    ''' the button image at the matching ImageList1 index, repaints every row, and finally tells
    ''' listeners the new state.
    ''' </summary>
    Private Sub tsbIndicator_Click(sender As Object, e As EventArgs) Handles tsbIndicator.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            If mToggleState = AlmeVo.Enums.ToggleStates.All Then
                mToggleState = AlmeVo.Enums.ToggleStates.NoColor
            Else
                mToggleState += 1
            End If
            ToolStrip1.SetImage(tsbIndicator, ImageList1.Images(mToggleState))

            RepaintCommonAreaList()

            RaiseEvent ToggleStateChanged(mToggleState)

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Sets the filter from outside without raising ToggleStateChanged. The value is used directly
    ''' as an image index, so it must lie within ImageList1's range.
    ''' </summary>
    Sub ChangeToggleState(ts As AlmeVo.Enums.ToggleStates)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {ts}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try
            mToggleState = ts
            Me.tsbIndicator.Image = ImageList1.Images(mToggleState)
            RepaintCommonAreaList()
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the details dialog for the first selected row in non-edit mode; its result is ignored
    ''' and the row is not changed.
    ''' </summary>
    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles tsbView.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew
        Dim dgr As ControlsLib.DJDataGridViewRow


        Try
            If dgMain.SelectedRows.Count > 0 Then
                dgr = dgMain.SelectedRows(0)

                fCA = New frmCommonAreaDetails(dgr.Tag, False)
                fCA.ShowDialog()

            End If

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the maintenance-issue form for the current area with no unit and a default Point (0,
    ''' 0). The current group and client are taken from gCore.
    ''' </summary>
    Private Sub NewMaintenanceIssueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewMaintenanceIssueToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew
        Dim fProb As frmProblem

        Try

            ' If nothing has been chosen yet but a row is highlighted, that row is adopted and
            ' published first, so the issue is attached to what the user sees. When no row is
            ' selected either, the form gets a Nothing area.
            If mSelectedCommonArea Is Nothing AndAlso dgMain.SelectedRows.Count > 0 Then
                mSelectedCommonArea = dgMain.SelectedRows(0).Tag
                gCore.CurrentCommonArea = mSelectedCommonArea
                RaiseEvent CommonAreaSelected(mSelectedCommonArea)
            End If


            fProb = New frmProblem With {
                .Unit = Nothing,
                .CommonArea = mSelectedCommonArea,
                .AdhocPoint = New Point,
                .Group = gCore.CurrentGroup,
                .Client = gCore.CurrentClient
            }

            fProb.ShowDialog()


        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Same form as the plain issue, but with no unit or common area attached.
    ''' </summary>
    Private Sub NewAdhocMaintenanceIssueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewAdhocMaintenanceIssueToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew
        Dim fProb As frmProblem

        Try

            fProb = New frmProblem With {
            .Unit = Nothing,
            .CommonArea = Nothing,
            .AdhocPoint = New Point,
            .Group = gCore.CurrentGroup,
            .Client = gCore.CurrentClient
        }

            fProb.ShowDialog()


        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Prints the grid as shown through the report generator. A missing current client is passed as
    ''' ID 0. Any error text returned by RunReport is shown and stops the viewer from opening.
    ''' </summary>
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew

        Try
            Dim iClientID As Integer = 0
            If gCore.CurrentClient Is Nothing = False Then
                iClientID = gCore.CurrentClient.ClientID
            End If

            Dim rpt As New Reports.DataGridReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, "Common Area List", "", 1, iClientID)
            Dim sErr As String = ""
            rpt.RunReport(sErr)
            If sErr <> "" Then
                MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ReportGenUtility.Functions.ShowReportViewer(rpt, False)


        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds through LoadForm, which also re-applies permissions. IsLoading is already False by
    ''' then, so no loading text appears during the rebuild.
    ''' </summary>
    Private Sub tsbRefresh_Click(sender As Object, e As EventArgs) Handles tsbRefresh.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew

        Try
            LoadForm()
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    Private Sub frmCommonAreas_TextChanged(sender As Object, e As EventArgs) Handles MyBase.TextChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try

        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub

    ''' <summary>
    ''' Enables the ad hoc item only when the current client's full record allows ad hoc issues.
    ''' With no current client the item keeps whatever state it had last.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Group Dashboard.Common Areas", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew


        Try

            If gCore.CurrentClient Is Nothing = False Then
                If gCore.CurrentClientFull.AllowAdHoc Then
                    Me.NewAdhocMaintenanceIssueToolStripMenuItem.Enabled = True
                Else
                    Me.NewAdhocMaintenanceIssueToolStripMenuItem.Enabled = False
                End If
            End If
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _sw.ElapsedMilliseconds, "Group Dashboard.Common Areas")
        End Try
    End Sub
End Class
