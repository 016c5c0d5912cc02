' Handles the voice-recording list and the notes grid for the current violation. Recordings are
' added through a frmPicRec dialog and removed from both lstRecs and curViolation.VoiceRecordings.
' Notes live in curViolation.Notes and are shown in dgNotes, where each row's Tag holds its Note
' object. New, edited and deleted notes set mNotesChanged, which AskToSaveNotes later reads to
' either save the violation or drop the unsaved new notes. Every handler wraps its work in the
' same logging frame, with the stopwatch result logged in Finally.
Imports AlmeVo.Enums
Imports DevExpress.XtraBars
Imports SharedObjects

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Class Level Declarations "
    ' Class-level member
#End Region

    ''' <summary>
    ''' Allows add recording
    ''' </summary>
    ''' <param name="sender">Toolstrip menu</param>
    ''' <param name="e">standard system passed parameter</param>
    Private Sub tsbNew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNew.ItemClick
        ' The frame repeated in every method here logs entry with the method and its arguments and
        ' starts a stopwatch. Any exception is passed to Fault and rethrown unchanged, and the
        ' elapsed milliseconds are logged in Finally, whether the body succeeded, failed or
        ' returned early.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            Dim FR As frmPicRec
            Dim PR As Common_Objects.PicRec
            Dim erMsg As String

            FR = New frmPicRec(ObjectTypes.Violation)
            FR.Text = "Add Voice Recording"
            ' The author is the first and last name joined by a space, then trimmed, so a user
            ' with first name "Ann" and an empty last name gets "Ann" with no trailing space.
            FR.lblAuthor.Text = String.Concat(gUsr.FirstName, " ", gUsr.LastName).Trim()
            ' The shared picture/recording dialog is switched to recording mode: the picture
            ' option is off and its preview is hidden, the play button is shown, and the file
            ' picker only offers .wav files.
            FR.chkPicture.Checked = False
            FR.chkRecording.Checked = True
            FR.lblPicture.Visible = False
            FR.pbMain.Visible = False
            FR.btnPlayRecording.Visible = True
            FR.ofd.Filter = "Wave files (*.wav)|*.wav"
            ' A cancelled dialog creates nothing, and the list is left as it was.
            If FR.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PR = New Common_Objects.PicRec
                erMsg = ""
                PR.Path = FR.txtFilePath.Text
                PR.Caption = FR.txtCaption.Text
                PR.RefType = Common_Objects.PicRec.ReferenceTypes.PicRec_Violation
                ' RefID ties the recording to the current violation, so curViolation must be set
                ' here; if it is Nothing, the resulting exception goes through Fault and is
                ' rethrown.
                PR.RefID = curViolation.ViolationID
                PR.Type = Common_Objects.PicRec.PicRecTypes.Recording
                PR.UploadPicRec = True
                PR.Author = FR.lblAuthor.Text
                ' The list gains the new recording, and selects it, only when SavePicRecWithRetry
                ' returns True; on False, neither lstRecs nor the selection changes.
                If SavePicRecWithRetry(PR, erMsg) Then
                    lstRecs.Items.Add(PR)
                    lstRecs.SelectedItem = PR
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Allows edit recording
    ''' </summary>
    ''' <param name="sender">Toolstrip menu</param>
    ''' <param name="e">standard system passed parameter</param>
    Private Sub tsbEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            ' All the work is in EditRecording; this handler only adds the logging frame around
            ' it.
            EditRecording()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Allows the deletion of a recording
    ''' </summary>
    ''' <param name="sender"> toolstrip button</param>
    ''' <param name="e">standard system passed parameter</param>
    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            ' With nothing selected, the method returns before the prompt; Finally still logs the
            ' elapsed time.
            If lstRecs.SelectedItem Is Nothing Then Return

            If MsgBox("Are you sure you want to delete this recording?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim pr As Common_Objects.PicRec = DirectCast(lstRecs.SelectedItem, Common_Objects.PicRec)
                ' The index is captured before removal so the selection can move to a neighbouring
                ' item afterwards.
                Dim iIndex As Integer = lstRecs.SelectedIndex
                Dim erMsg As String = ""
                ' Delete reports failure through erMsg rather than a return value, so any
                ' non-empty message stops here and the recording stays in both the list and the
                ' collection.
                pr.Delete(erMsg)
                If erMsg <> "" Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, "Delete Recording")
                    Return
                End If
                ' The item is removed from both the list and curViolation.VoiceRecordings so the
                ' two stay in step, and the detail boxes are cleared because nothing is selected
                ' now.
                lstRecs.Items.Remove(pr)
                curViolation.VoiceRecordings.Remove(pr)
                txtRecFilename.Text = ""
                txtRecCaption.Text = ""
                txtRecAuthor.Text = ""
                ' Deleting the last of 3 items (index 2) leaves 2 items, so iIndex equals the
                ' count and index 1 becomes selected. Deleting index 0 selects index 0, which is
                ' the item that moved up. An emptied list selects nothing.
                If lstRecs.Items.Count > 0 Then
                    If iIndex = lstRecs.Items.Count Then
                        lstRecs.SelectedIndex = iIndex - 1
                    Else
                        lstRecs.SelectedIndex = iIndex
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub LoadNotes()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)

        Dim sw = Stopwatch.StartNew()
        Try
            Dim violationNote As CommonClasses.Note
            If Not mbDisposing Then
                If Not mbDisposing Then dgNotes.ClearDG()
                windows.Forms.Application.DoEvents()
                If curViolation IsNot Nothing Then
                    ' Notes are fetched only when the collection is empty, so a violation that
                    ' truly has no notes calls LoadNotes on every refresh; otherwise the cached
                    ' collection is reused.
                    If curViolation.Notes.Count = 0 Then curViolation.LoadNotes()
                    For Each violationNote In curViolation.Notes
                        Dim dgr As New ControlsLib.DJDataGridViewRow
                        ' The row's Tag holds the Note itself, which is how the view, edit and
                        ' delete handlers recover the object from the selected row.
                        dgr.Tag = violationNote
                        dgr.CreateCells(dgNotes, violationNote.NoteDate.ToShortDateString, violationNote.NoteText, violationNote.Author, violationNote.Category)
                    Next
                    ' bNotesLoaded is set only when a violation was present. When curViolation is
                    ' Nothing, the grid is just cleared.
                    bNotesLoaded = True
                End If
                ' mbDisposing is checked again after the loop because DoEvents above lets pending
                ' messages run, and these may begin disposing the form.
                If Not mbDisposing Then dgNotes.SetProperties()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Function IsRentalClient() As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)

        Dim sw = Stopwatch.StartNew()
        Try
            Dim isRental As Boolean = False
            ' A violation with a positive ID looks up its client through gCore by ClientID and
            ' casts it with DirectCast, so a result of another type throws. Otherwise the method
            ' falls back to curClient, and it returns False when neither applies. curViolation
            ' itself must not be Nothing.
            If curViolation.ViolationID > 0 Then
                isRental = DirectCast(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, curViolation.ClientID), Common_Objects.Client).MainModule = CaliberMainModules.Rental
            ElseIf curClient IsNot Nothing Then
                isRental = (curClient.MainModule = CaliberMainModules.Rental)
            End If

            Return isRental
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function

    Private Sub tsbNewNote_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbNewNote.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            ' The new note gets connection parameters built from DT's connection string, URL and
            ' connection type, and the current user.
            Dim Note = New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
            Note.Type = NoteTypes.Note
            Dim isRental As Boolean = False
            isRental = IsRentalClient()
            ' New and Edit pass True as the second argument while View passes False; every note
            ' dialog also receives the rental flag from IsRentalClient.
            Dim FN = New Notes.frmNote(Note, True, NoteTypes.Note, isRental)
            If FN.ShowDialog() = DialogResult.OK Then
                ' mNotesChanged is what AskToSaveNotes checks before prompting the user to save
                ' the violation.
                mNotesChanged = True
                Dim dgr As New ControlsLib.DJDataGridViewRow
                ' The note returned by the dialog replaces the one built above. That returned note
                ' is the one added to curViolation.Notes and tagged on the new row.
                Note = FN.Note
                curViolation.Notes.Add(Note)
                Note.Type = NoteTypes.Note
                ' For a violation that has not been saved yet, ViolationID may still be 0 at this
                ' point.
                Note.RefID = curViolation.ViolationID
                Note.RefType = ObjectTypes.Violation
                Note.Type = AlmeVo.Enums.NoteTypes.Note
                dgr.Tag = Note
                dgr.CreateCells(dgNotes, Note.NoteDate.ToShortDateString, Note.NoteText, Note.Author, Note.Category)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub tsbViewNote_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbViewNote.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            If dgNotes.SelectedRows.Count > 0 Then
                Dim Note = DirectCast(dgNotes.SelectedRows(0).Tag, CommonClasses.Note)
                Dim isRental As Boolean = False
                isRental = IsRentalClient()
                Dim FrmN As New Notes.frmNote(Note, False, NoteTypes.Note, isRental)
                ' The dialog result is ignored, so viewing never changes the grid or
                ' mNotesChanged.
                FrmN.ShowDialog()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub tsbEditNote_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbEditNote.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            If dgNotes.SelectedRows.Count > 0 Then
                Dim dgr As DataGridViewRow = dgNotes.SelectedRows(0)
                Dim Note = DirectCast(dgr.Tag, CommonClasses.Note)
                Dim isRental As Boolean = False
                isRental = IsRentalClient()
                Dim FN As New Notes.frmNote(Note, True, NoteTypes.Note, isRental)
                If FN.ShowDialog() = DialogResult.OK Then
                    mNotesChanged = True
                    ' FN.Note may be a different object from the one passed in, so the row's cells
                    ' are refreshed from it and the Tag is replaced below.
                    Note = FN.Note
                    dgNotes.SetCellValue(dgr, colDate.Index, Note.NoteDate.ToShortDateString)
                    dgNotes.SetCellValue(dgr, colNote.Index, Note.NoteText)
                    dgNotes.SetCellValue(dgr, colAuthor.Index, Note.Author)
                    dgNotes.SetCellValue(dgr, colCategory.Index, Note.Category)
                    dgNotes.SelectedRows(0).Tag = Note
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub tsbDeleteNote_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDeleteNote.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            If dgNotes.SelectedRows.Count > 0 Then
                Dim dgr As DataGridViewRow = dgNotes.SelectedRows(0)
                Dim Note = DirectCast(dgr.Tag, CommonClasses.Note)
                If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                    mNotesChanged = True
                    ' The note stays in curViolation.Notes; only its State changes and its grid
                    ' row is removed.
                    Note.State = ObjectStates.Deleted
                    dgNotes.RemoveRow(dgr)
                    dgNotes.ClearSelection()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub dgNotes_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            ' A double-click is routed to the edit handler only when a row is selected, so editing
            ' has a single code path.
            If dgNotes.SelectedRows.Count > 0 Then tsbEditNote.PerformClick()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    Private Sub dgNotes_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgNotes.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            ' The view, edit and delete buttons are enabled exactly when at least one row is
            ' selected.
            tsbViewNote.Enabled = (dgNotes.SelectedRows.Count > 0)
            tsbEditNote.Enabled = (dgNotes.SelectedRows.Count > 0)
            tsbDeleteNote.Enabled = (dgNotes.SelectedRows.Count > 0)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Sub

    ''' <summary>
    ''' Ask if user wants to save this violation When notes were modified.
    ''' </summary>
    ''' <param name="erMsg">Error message if any</param>
    ''' <returns>Returns True if didn't have notes modified or user selects not to save changes</returns>
    Private Function AskToSaveNotes(ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {erMsg}, False)

        Dim sw = Stopwatch.StartNew()
        Try
            Try
                ' The prompt appears only for an existing violation with a nonzero ID whose notes
                ' changed; in every other case the method returns True without asking.
                If curViolation IsNot Nothing AndAlso curViolation.ViolationID <> 0 AndAlso mNotesChanged Then
                    If MessageBox.Show("Do you wish to save this Violation in order to save the changes to the notes?", "Save Violation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' A failed save returns False, leaving erMsg as filled in by Save.
                        If Not curViolation.Save(erMsg, False) Then Return False
                    Else
                        If curViolation.Notes.Count > 0 Then
                            ' On No, notes never stored (NoteID 0) are dropped. The loop walks
                            ' backwards so RemoveAt does not shift indices not yet visited. With
                            ' note IDs 5, 0, 0, it removes i=2, then i=1, and keeps the note with
                            ' ID 5. Edited or deleted-marked stored notes are left as they are.
                            For i As Integer = curViolation.Notes.Count - 1 To 0 Step -1
                                If CType(curViolation.Notes(i), CommonClasses.Note).NoteID = 0 Then
                                    curViolation.Notes.RemoveAt(i)
                                End If
                            Next
                        End If
                    End If
                End If
            Catch saveEx As Exception
                ' Exceptions from the prompt, the save or the cleanup are turned into erMsg and a
                ' False result here, so they never reach the outer Fault-and-rethrow handler.
                erMsg = saveEx.Message
                Return False
            End Try
            ' True covers three cases: nothing to ask, the user answered No, or the save
            ' succeeded. mNotesChanged is not reset here.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try
    End Function
End Class
