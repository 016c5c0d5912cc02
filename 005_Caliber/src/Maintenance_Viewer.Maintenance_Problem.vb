' Event handlers for the maintenance problem form: a notes grid (add, view, edit, delete), a
' letters grid context menu (reprint, delete) and a vendor picker. Notes and actions are read from
' and written to the shared curProblem object, and each notes grid row carries its Note in the
' row's Tag. bUseNewProcess decides what a letters row's Tag holds. When it is False the Tag is a
' ProblemAction. When it is True the Tag is an ActionLetter, whose RefID is matched against the
' ProblemAction tags in dgActions. Every handler wraps its body in MethodTimeLogger Enter, Fault
' and Log calls, timed with a Stopwatch.
Imports Common_Objects

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Variables / Properties "

#End Region

#Region " Methods "
    ''' <summary>
    ''' Builds an empty Note typed as a maintenance problem note and hands it to frmNote. Nothing is
    ''' added to curProblem unless the dialog returns OK.
    ''' </summary>
    Private Sub tsbNewNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewNote.ItemClick
        ' Create a new note and add it to the problem
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Connection details come from Globals.DT and the current user in
            ' SharedObjects.Globals.gUsr, so the note is bound to the same connection as the rest
            ' of the form.
            Dim curNote As New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
            curNote.Type = AlmeVo.Enums.NoteTypes.MaintenanceProblem

            Dim isRentalUserType = False
            ' The rental-client flag is passed through to frmNote. All three note dialogs in this
            ' file compute it the same way.
            isRentalUserType = IsRentalClient()

            ' The second argument is True here and in the edit handler, but False in the view
            ' handler.
            Dim newNoteForm As New Notes.frmNote(curNote, True, AlmeVo.Enums.NoteTypes.MaintenanceProblem, isRentalUserType)
            If newNoteForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                mNotesChanged = True
                Dim newRow As New ControlsLib.DJDataGridViewRow()

                ' The note added to curProblem.Notes is the object the dialog returns, which need
                ' not be the same object created above.
                curNote = newNoteForm.Note
                curProblem.Notes.Add(curNote)

                curNote.Type = AlmeVo.Enums.NoteTypes.MaintenanceProblem
                ' RefID and RefType tie the note to the current problem by its ProblemID.
                curNote.RefID = curProblem.ProblemID
                curNote.RefType = AlmeVo.Enums.ObjectTypes.MaintenanceProblem
                curNote.Type = AlmeVo.Enums.NoteTypes.MaintenanceProblem

                newRow.Tag = curNote

                ' Cell values follow the grid's column order of date, text, author and category,
                ' which is the same set the edit handler writes through colDate, colNote,
                ' colAuthor and colCategory.
                newRow.CreateCells(Me.dgNotes, New Object() {curNote.NoteDate.ToShortDateString(), curNote.NoteText, curNote.Author, curNote.Category})
            End If
            ' Runs whether or not the dialog returned OK.
            dgNotes.SetProperties()
        Catch ex As Exception
            ' The exception is logged and then rethrown, so the caller still sees it. The Finally
            ' block logs the elapsed time on every path, including this one.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    Private Sub tsbViewNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbViewNote.ItemClick
        ' View the selected note
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Only the first selected row is used. With no selection the handler does nothing.
            If dgNotes.SelectedRows.Count > 0 Then
                ' The Tag holds the Note placed there when the row was built. CType throws if the
                ' Tag holds any other type.
                Dim curNote As CommonClasses.Note = CType(dgNotes.SelectedRows(0).Tag, CommonClasses.Note)

                Dim isRentalUserType = False
                isRentalUserType = IsRentalClient()

                Dim newNoteForm As New Notes.frmNote(curNote, False, AlmeVo.Enums.NoteTypes.MaintenanceProblem, isRentalUserType)
                ' The dialog result is ignored, so viewing never marks notes as changed or updates
                ' the grid.
                newNoteForm.ShowDialog()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    Private Sub tsbEditNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditNote.ItemClick
        ' Edit the note
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgNotes.SelectedRows.Count > 0 Then
                ' The row is kept so that its cells can be rewritten after the dialog closes.
                Dim curRow As DataGridViewRow = dgNotes.SelectedRows(0)
                Dim curNote As CommonClasses.Note = CType(curRow.Tag, CommonClasses.Note)

                Dim isRentalUserType = False
                isRentalUserType = IsRentalClient()

                Dim editNoteForm As New Notes.frmNote(curNote, True, AlmeVo.Enums.NoteTypes.MaintenanceProblem, isRentalUserType)
                If editNoteForm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    mNotesChanged = True
                    ' The displayed cells are refreshed from the note the dialog returns. The
                    ' row's Tag is not reassigned.
                    curNote = editNoteForm.Note

                    dgNotes.SetCellValue(curRow, colDate.Index, curNote.NoteDate.ToShortDateString())
                    dgNotes.SetCellValue(curRow, colNote.Index, curNote.NoteText)
                    dgNotes.SetCellValue(curRow, colAuthor.Index, curNote.Author)
                    dgNotes.SetCellValue(curRow, colCategory.Index, curNote.Category)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    Private Sub tsbDeleteNote_Click(sender As Object, e As EventArgs) Handles tsbDeleteNote.ItemClick
        ' Delete the selected note
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgNotes.SelectedRows.Count > 0 Then
                Dim curRow As DataGridViewRow = Me.dgNotes.SelectedRows(0)
                Dim curNote As CommonClasses.Note = CType(curRow.Tag, CommonClasses.Note)
                ' The delete happens only after the user answers Yes. On No, nothing is changed.
                If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                    mNotesChanged = True

                    ' The note stays in curProblem.Notes with its State set to Deleted. Only the
                    ' grid row is removed.
                    curNote.State = AlmeVo.Enums.ObjectStates.Deleted
                    dgNotes.RemoveRow(curRow)
                    dgNotes.ClearSelection()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking goes through the edit button's PerformClick, so it follows exactly the same
    ''' path as clicking Edit.
    ''' </summary>
    Private Sub dgNotes_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgNotes.SelectedRows.Count > 0 Then
                tsbEditNote.PerformClick()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    Private Sub dgNotes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgNotes.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The view, edit and delete buttons are enabled only while a row is selected, which
            ' matches the selection checks inside their handlers.
            Me.tsbViewNote.Enabled = Me.dgNotes.SelectedRows.Count > 0
            Me.tsbEditNote.Enabled = Me.dgNotes.SelectedRows.Count > 0
            Me.tsbDeleteNote.Enabled = Me.dgNotes.SelectedRows.Count > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Reprints the letter for the selected letters row and records the reprint as a new Reprint
    ''' action on the problem. If no matching action is found, nothing happens.
    ''' </summary>
    Private Sub ReprintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReprintToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgLetters.SelectedRows.Count > 0 Then
                Dim curAction As Common_Objects.ProblemAction = Nothing
                ' archived starts as False and is passed to PrintThisProblem along with docIds.
                ' Its value after the call decides whether the " from archive" suffix is added.
                Dim archived As Boolean = False
                Dim curRow As DataGridViewRow = dgLetters.SelectedRows(0)

                ' In the old process the letters row Tag is the ProblemAction itself. In the new
                ' process it is an ActionLetter, and the action is looked up in dgActions by
                ' RefID.
                If Not bUseNewProcess Then
                    curAction = CType(curRow.Tag, Common_Objects.ProblemAction)
                Else

                    Dim link As ActionLetter = CType(curRow.Tag, ActionLetter)

                    For Each actRow As DataGridViewRow In dgActions.AllRows
                        If CType(actRow.Tag, Common_Objects.ProblemAction).ID = link.RefID Then
                            curAction = CType(actRow.Tag, Common_Objects.ProblemAction)
                            Exit For
                        End If
                    Next
                End If

                If curAction IsNot Nothing Then
                    Dim docIds As ArrayList = New ArrayList
                    ' A new action is recorded only when PrintThisProblem returns True.
                    If PrintThisProblem(curAction, False, False, archived, docIds) Then
                        ' Create a new action
                        Dim act As New Common_Objects.ProblemAction

                        ' For example, with TemplateName "Notice" and archived True, the text
                        ' becomes "Resent 'Notice' letter from archive."
                        act.Action = String.Format("Resent '{0}' letter{1}.", curAction.TemplateName, IIf(archived, " from archive", ""))
                        act.ActionDate = Now
                        act.ActionType = AlmeVo.Enums.MaintenanceActions.Reprint
                        act.Author = CStr(SharedObjects.Globals.gUsr.DisplayFL)
                        act.Printed = True
                        act.Source = Common_Objects.Violation.ViolationSources.UserCreated
                        act.TemplateID = curAction.TemplateID
                        act.TemplateName = curAction.TemplateName
                        act.ProblemID = curProblem.ProblemID

                        ' The new process copies each document ID from the print call into
                        ' PDocIDList. The old process sets PDocID to 0 instead.
                        If bUseNewProcess Then
                            act.PDocIDList = New ArrayList

                            If Not docIds Is Nothing AndAlso docIds.Count > 0 Then

                                ' Each ArrayList element is converted to Integer by the loop
                                ' variable, so an element that is not an integer would throw here.
                                For Each id As Integer In docIds

                                    act.PDocIDList.Add(id)

                                Next

                            End If


                        Else
                            act.PDocID = 0
                        End If

                        ' The action goes to the front of curProblem.Actions. If the save fails,
                        ' it is removed again so the in-memory list matches what was saved, and
                        ' the method exits before the grid is reloaded.
                        curProblem.Actions.Insert(0, act)
                        If Not SaveProblem(False) Then
                            curProblem.Actions.Remove(act)
                            Exit Sub
                        End If

                        ' Reload action grid. Probably unnecessary, but keeps the form data in sync with the actual data
                        LoadActions()

                        ' Update the deadline label
                        lblDeadlineDate.Text = dpDeadlineDate.Value.ToShortDateString()
                        ' The print check box is cleared once the reprint has been recorded.
                        chkPrint.Checked = False
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes letters for the selected letters row. Errors thrown inside the inner Try are shown
    ''' to the user in a message box and the method exits, so they do not reach the outer Fault
    ''' logger.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim errorMsg As String = ""

            Try

                ' Old process: the action behind the row is deleted, then removed from the letters
                ' grid, from curProblem.Actions and from the actions grid row with the same ID.
                If Not bUseNewProcess Then

                    If dgLetters.SelectedRows.Count > 0 Then
                        If MsgBox("Are you sure you want to delete this letter?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                            Dim curRow As DataGridViewRow = dgLetters.SelectedRows(0)
                            Dim curAction As Common_Objects.ProblemAction = CType(curRow.Tag, Common_Objects.ProblemAction)
                            Dim tmpError As String = ""

                            curAction.Delete(tmpError)
                            dgLetters.RemoveRow(curRow)
                            curProblem.Actions.Remove(curAction)

                            ' The loop exits straight after RemoveAt, so the index shift caused by
                            ' the removal never affects later iterations.
                            For x As Integer = 0 To dgActions.AllRows.Count - 1
                                Dim actRow As DataGridViewRow = dgActions.AllRows(x)
                                If CType(actRow.Tag, Common_Objects.ProblemAction).ID = curAction.ID Then
                                    dgActions.AllRows.RemoveAt(x)
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                Else

                    ' New process: a row may stand for several links. The action itself is deleted
                    ' only if no links remain and the user agrees.
                    Dim deleteAction As Boolean = False

                    If dgLetters.SelectedRows.Count > 0 Then

                        Dim curLetter As ActionLetter = TryCast(dgLetters.SelectedRows(0).Tag, ActionLetter)

                        If curLetter IsNot Nothing AndAlso curLetter.Count > 0 Then

                            ' With more than one link, the user picks links in frmLetterList. Each
                            ' picked link is deleted in turn, and the first failure shows its
                            ' message and returns, leaving any earlier deletions in place.
                            If curLetter.Count > 1 Then

                                Dim listForm As frmLetterList = New frmLetterList(curLetter.ActionLinks)

                                If listForm.ShowDialog() = DialogResult.OK Then

                                    If listForm.SelectedList IsNot Nothing Then

                                        For Each link As ActionLink In listForm.SelectedList

                                            If curLetter.DeleteLink(link.PDocID, errorMsg) = False Then

                                                MessageBox.Show(errorMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                                                Return

                                            End If

                                        Next

                                    Else

                                        ' Choosing OK with nothing selected is reported as an
                                        ' error and ends the handler.
                                        MessageBox.Show("No letters selected.", AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                                        Return

                                    End If

                                End If
                            ElseIf curLetter.Count = 1 Then

                                ' With a single link, a confirmation is asked first. On success,
                                ' Count and ActionLinks are reset to empty so the checks below
                                ' treat the letter as having no links.
                                If MessageBox.Show("Are you sure you wish to delete this letter?", AlmeVo.Globals.gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                                    Dim link As ActionLink = curLetter.ActionLinks(0)

                                    If curLetter.DeleteLink(link.PDocID, errorMsg) = False Then

                                        MessageBox.Show(errorMsg, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)

                                        Return

                                    Else

                                        curLetter.Count = 0
                                        curLetter.ActionLinks = New List(Of ActionLink)

                                    End If

                                End If

                            End If

                        End If

                        ' The offer to delete the parent action is made whenever the letter has no
                        ' links left, whether they were removed just now or were already empty.
                        If curLetter.ActionLinks.Count <= 0 Then

                            If MessageBox.Show("All letters for this action have been deleted. Would you like to delete the action as well?", AlmeVo.Globals.gBrandName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then

                                deleteAction = True

                            End If


                        End If

                        If deleteAction Then

                            Dim curaction As Common_Objects.ProblemAction = Nothing
                            Dim curActionRow As DataGridViewRow = Nothing

                            ' The parent action is the dgActions row whose ProblemAction ID equals
                            ' the letter's RefID. If none matches, no action is deleted.
                            For Each Actionrow As DataGridViewRow In dgActions.AllRows
                                Dim act As Common_Objects.ProblemAction = CType(Actionrow.Tag, Common_Objects.ProblemAction)

                                If act.ID = curLetter.RefID Then
                                    curaction = act
                                    curActionRow = Actionrow
                                    Exit For
                                End If

                            Next

                            If curaction IsNot Nothing Then

                                curaction.Delete(errorMsg)

                                dgActions.RemoveRow(curActionRow)

                                curProblem.Actions.Remove(curaction)

                            End If


                        End If

                        ' Every letters row whose ActionLetter has no links is removed, not only
                        ' the selected one. Rows are collected first and removed afterwards, so
                        ' the index loop over AllRows is not disturbed.
                        Dim RowsToRemove As ArrayList = New ArrayList

                        For x As Integer = 0 To dgLetters.AllRows.Count - 1
                            Dim row As DataGridViewRow = dgLetters.AllRows(x)
                            Dim link As ActionLetter = CType(row.Tag, ActionLetter)

                            If link.ActionLinks.Count <= 0 Then

                                RowsToRemove.Add(row)

                            End If

                        Next

                        If RowsToRemove IsNot Nothing AndAlso RowsToRemove.Count > 0 Then
                            For Each row As DataGridViewRow In RowsToRemove
                                dgLetters.RemoveRow(row)
                            Next
                        End If

                    End If

                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub

            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Sets which context menu items are enabled for the selected letters row. With no selection,
    ''' both Reprint and Delete are disabled.
    ''' </summary>
    Private Sub cmnuLetters_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuLetters.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgLetters.SelectedRows.Count > 0 Then
                Dim isLetter As Boolean = False
                DeleteToolStripMenuItem.Enabled = True
                If Not bUseNewProcess Then
                    If CType(dgLetters.SelectedRows(0).Tag, Common_Objects.ProblemAction).ActionType = AlmeVo.Enums.MaintenanceActions.Letter Then
                        isLetter = True
                    End If
                Else

                    Dim link As ActionLetter = TryCast(dgLetters.SelectedRows(0).Tag, ActionLetter)

                    If link IsNot Nothing Then
                        ' In the new process the action type is found by matching the letter's
                        ' RefID against the ProblemAction tags in dgActions.
                        Dim actionID = link.RefID
                        ' If no action row matches, actAction keeps the enum's default value.
                        Dim actAction As AlmeVo.Enums.MaintenanceActions

                        For Each row As DataGridViewRow In dgActions.AllRows
                            Dim action As Common_Objects.ProblemAction = TryCast(row.Tag, Common_Objects.ProblemAction)

                            If action IsNot Nothing AndAlso link.RefID = action.ID Then
                                actAction = action.ActionType

                                Exit For
                            End If
                        Next

                        If actAction = AlmeVo.Enums.MaintenanceActions.Letter Then
                            isLetter = True
                        End If

                    End If


                End If
                ' Reprint is allowed only for Letter-type actions. Deleting a Letter-type row also
                ' requires the Administrator role, while rows of other types stay deletable by
                ' anyone.
                If isLetter Then
                    ReprintToolStripMenuItem.Enabled = True
                    If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator") Then
                        DeleteToolStripMenuItem.Enabled = False
                    End If
                Else
                    ReprintToolStripMenuItem.Enabled = False
                End If
            Else
                ReprintToolStripMenuItem.Enabled = False
                DeleteToolStripMenuItem.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' A String item in the list resets the selection to index 0 and clears the vendor label and
    ''' insurance warning. A Vendor item sets the label, stores curVendorID and shows the warning
    ''' when IsInsuranceExpired returns True for that vendor.
    ''' </summary>
    Private Sub cboVendors_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboVendors.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Toolboxes.Maintenance Viewer.Maintenance Problem", {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Not cboVendors.SelectedItem Is Nothing Then
                If TypeOf cboVendors.SelectedItem Is String Then
                    cboVendors.SelectedIndex = 0
                    lblVendor.Text = ""
                    lblInsuranceExpired.Visible = False
                Else
                    lblVendor.Text = cboVendors.Text
                    curVendorID = CType(cboVendors.SelectedItem, APClasses.Vendor).VendorID
                    lblInsuranceExpired.Visible = IsInsuranceExpired(curVendorID)
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

#End Region

End Class
