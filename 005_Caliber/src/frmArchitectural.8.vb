' Event handlers for a form that edits one architectural request. Each handler wraps its work in
' the same timing and logging pattern, and rethrows any exception after logging it. Changing tabs
' loads that tab's data on first visit only, guarded by per-tab loaded flags. The notes toolbar
' buttons are enabled from the notes grid selection, and the letters context menu enables Reprint
' and Delete by action type. Deleting a letter persists a soft-delete flag first and removes the
' row from the grid and from mArcItem.StandardActions only after the save succeeds.
Imports System.ComponentModel
Imports DevExpress.XtraBars
Imports DevExpress.Utils.Menu
Imports AlmeVo

Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Unlike the cancel handler, this one does not set DialogResult before closing.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        ' Every handler follows this pattern: log entry with the arguments, time the body, log a
        ' fault and rethrow on error, and log the elapsed milliseconds in Finally. Because of
        ' Finally, the timing is logged whether the body returns or throws.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' If SaveArchitectural throws, Me.Close is skipped and the form stays open while the
            ' exception propagates.
            SaveArchitectural(True)
            Me.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' A bare Throw rethrows the same exception with its original stack trace, so callers
            ' see the real source of the failure.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Tab data is loaded lazily. A loader runs only while its flag is False, so each flag must
    ''' become True once its data is loaded, or the loader runs again on every visit. For example,
    ''' if bLettersLoaded is False, the first selection of tpLettersDX calls LoadLetters; after the
    ''' flag is set, reselecting the tab does nothing.
    ''' </summary>
    Private Sub tabMain_stuff(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabMain.SelectedPageChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The match uses the selected page's control name, so renaming a tab page in the
            ' designer silently stops its loader. Names not listed in the Select Case fall through
            ' with no action.
            Dim selectName As String = CType(tabMain.SelectedTabPage, Control).Name
            Select Case selectName
                ' Both names route to the actions loader and share the bActionsLoaded flag.
                Case "tpActionsDX", "tpFeesDXdfdad"
                    If Not bActionsLoaded Then LoadActions()
                Case "tpFeesDX"
                    If Not bFeesLoaded Then LoadFees()
                Case "tpNotesDX"
                    If Not bNotesLoaded Then LoadNotes()
                Case "tpDocumentsDX"
                    If Not bDocsLoaded Then LoadDocuments()
                ' Both letter page names share one loader and one flag, so whichever is shown
                ' first loads the data for both.
                Case "tpLetters", "tpLettersDX"
                    If Not bLettersLoaded Then LoadLetters()
                Case "tpCheckListItemsDX"
                    If Not bStepsLoaded Then LoadSteps()
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Selecting "[Manual Action]" in the next-actions combo starts a manual action.
    ''' </summary>
    Private Sub cboNextActions_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboNextActions.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' A SelectedIndex of -1 means nothing is selected, so the handler does nothing then.
            If cboNextActions.SelectedIndex >= 0 Then
                If TypeOf cboNextActions.SelectedItem Is ArchitecturalActionShort Then
                    Dim nextAction As ArchitecturalActionShort = CType(cboNextActions.SelectedItem, ArchitecturalActionShort)
                ElseIf TypeOf cboNextActions.SelectedItem Is String And cboNextActions.Text = "[Manual Action]" Then
                    AddAction()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' DialogResult is set to Cancel before Close, so a caller that showed this form with
    ''' ShowDialog receives Cancel.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
            Me.Close()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it responds to no event unless attached with
    ''' AddHandler.
    ''' </summary>
    Private Sub cboStatus_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only if attached with AddHandler.
    ''' </summary>
    Private Sub btnActionNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' The notes toolbar handlers each forward a DevExpress bar ItemClick to the matching note
    ''' routine. Any exception that routine raises is logged and rethrown.
    ''' </summary>
    Private Sub tsbNewNoteDX_Click(sender As Object, e As ItemClickEventArgs) Handles tsbNewNoteDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            NewNote()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' This click is reachable only while a note row is selected, because dgNotes_SelectionChanged
    ''' disables the button otherwise.
    ''' </summary>
    Private Sub tsbViewNoteDX_Click(sender As Object, e As ItemClickEventArgs) Handles tsbViewNoteDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ViewNote()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' dgNotes_CellDoubleClick also reaches this handler through PerformClick, so edits get the
    ''' same logging whether started by button or by double-click.
    ''' </summary>
    Private Sub tsbEditNoteDX_Click(sender As Object, e As ItemClickEventArgs) Handles tsbEditNoteDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            EditNote()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Like View and Edit, this button is enabled only while the notes grid has a selected row.
    ''' </summary>
    Private Sub tsbDeleteNoteDX_Click(sender As Object, e As ItemClickEventArgs) Handles tsbDeleteNoteDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            DeleteNote()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Printing is not tied to the grid selection and stays enabled whatever is selected.
    ''' </summary>
    Private Sub tsbPrintNoteDX_Click(sender As Object, e As ItemClickEventArgs) Handles tsbPrintNoteDX.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            PrintNotes()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' A double-click opens the edit path by simulating the toolbar button rather than calling
    ''' EditNote directly, so the edit goes through tsbEditNoteDX_Click and its logging. The
    ''' row-count check stops a double-click on a grid with no selection from triggering an edit.
    ''' </summary>
    Private Sub dgNotes_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If dgNotes.SelectedRows.Count > 0 Then
                tsbEditNoteDX.PerformClick()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' View, Edit and Delete depend on at least one selected row; New and Print are left alone. For
    ''' example, when the selection is cleared, the count is 0 and all three buttons are disabled.
    ''' </summary>
    Private Sub dgNotes_SelectionChanged(sender As Object, e As EventArgs) Handles dgNotes.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            tsbViewNoteDX.Enabled = (dgNotes.SelectedRows.Count > 0)
            tsbEditNoteDX.Enabled = (dgNotes.SelectedRows.Count > 0)
            tsbDeleteNoteDX.Enabled = (dgNotes.SelectedRows.Count > 0)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Only the first selected letter is deleted, after a Yes/No confirmation. The row's Tag must
    ''' hold an ArcClasses.ArchitecturalAction, or CType throws InvalidCastException, which is
    ''' logged and rethrown.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If dgLetters.SelectedRows.Count > 0 Then
                If MsgBox("Are you sure you want to delete this letter?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                    Dim anArcAction As ArcClasses.ArchitecturalAction = CType(dgLetters.SelectedRows(0).Tag, ArcClasses.ArchitecturalAction)
                    Dim strError As String = ""
                    ' The flag is set before Save so the persisted record carries the deletion;
                    ' this is a soft delete, not a row removal.
                    anArcAction.IsDeleted = True
                    If Not anArcAction.Save(strError) Then
                        ' On a failed save the flag is restored, so the in-memory action again
                        ' matches what is stored, and the message returned through strError is
                        ' shown.
                        anArcAction.IsDeleted = False
                        MsgBox(strError, MsgBoxStyle.Exclamation, Globals.gBrandName)
                    Else
                        ' The grid row and the StandardActions entry are removed only after a
                        ' successful save. A failed save therefore never hides a letter that still
                        ' exists in storage.
                        dgLetters.RemoveRow(dgLetters.SelectedRows(0))
                        mArcItem.StandardActions.Remove(anArcAction)
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' Menu items are enabled from the action type of the first selected letter. Review_Invoice
    ''' allows Reprint only, Documents_Opened allows both, any other type allows Delete only, and
    ''' with no selection both are disabled. e.Cancel is never set, so the menu still opens with
    ''' everything disabled.
    ''' </summary>
    Private Sub cmnuLetters_Opening(sender As Object, e As CancelEventArgs) Handles cmnuLetters.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If dgLetters.SelectedRows.Count > 0 Then
                ' The Tag is cast separately in each branch, so a Tag that is not an
                ' ArchitecturalAction throws here before the menu appears.
                If (CType(dgLetters.SelectedRows(0).Tag, ArcClasses.ArchitecturalAction).ActionType = Enums.ArchitecturalActions.Review_Invoice) Then
                    ReprintToolStripMenuItem.Enabled = True
                    DeleteToolStripMenuItem.Enabled = False
                ElseIf (CType(dgLetters.SelectedRows(0).Tag, ArcClasses.ArchitecturalAction).ActionType = Enums.ArchitecturalActions.Documents_Opened) Then
                    ReprintToolStripMenuItem.Enabled = True
                    DeleteToolStripMenuItem.Enabled = True
                Else
                    ReprintToolStripMenuItem.Enabled = False
                    DeleteToolStripMenuItem.Enabled = True
                End If
            Else
                ReprintToolStripMenuItem.Enabled = False
                DeleteToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so it runs only if attached with AddHandler.
    ''' </summary>
    Private Sub cmbVendor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Architectural Viewer.Architectural Request", New Object() {sender, e}, False)
        Dim sw As Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Clearing the vendor selection stores 0 as the VendorID. Otherwise the selected item
            ' must be a SharedObjects.ComboObj, and its ID is copied to mArcItem. For example,
            ' selecting an entry whose ID is 12 sets mArcItem.VendorID to 12.
            If cmbVendor.SelectedItem Is Nothing Then
                mArcItem.VendorID = 0
            Else
                mArcItem.VendorID = CType(cmbVendor.SelectedItem, SharedObjects.ComboObj).ID
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Architectural Viewer.Architectural Request")
        End Try
    End Sub

End Class
