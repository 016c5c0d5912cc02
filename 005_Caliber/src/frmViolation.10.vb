' Manages the picture and voice-recording attachments of the violation shown on this form: editing
' them, saving them with retries, deleting them, opening the stored files and exporting the
' displayed picture as a JPEG. An edit starts from a selection in lstPictures or lstRecs and opens
' a frmPicRec dialog filled from that PicRec. On OK the PicRec is updated, saved through
' SavePicRecWithRetry, and the detail fields are refreshed by calling the list's selection handler
' directly. Stored files are found by joining gUnifiedUserSettingsPath, "PicRecs\" and the
' record's Filename. Every method records entry with MethodTimeLogger, logs and rethrows any
' exception, and logs its elapsed milliseconds in Finally, so timing is logged even when the
' method fails.
Imports System.ComponentModel
Imports AllianceAPI.API.ViolationAPI.Schemas
Imports Caliber.StaticObjects
Imports Caliber.StaticObjects.Classes.UnifiedUserSettingsPath
Imports Common_Objects
Imports ControlsLib
Imports AlmeVo
Imports AlmeVo.Enums

Partial Public Class frmViolation
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variable Declarations"

#End Region

#Region "Methods"

    ''' <summary>
    ''' Toolbar entry point for editing the selected picture; all of the work is done in
    ''' EditPicture.
    ''' </summary>
    Private Sub tsbEditPicture_Click(sender As Object, e As EventArgs) Handles tsbEditPicture.ItemClick

        ' Enter receives the method, a category string and the event arguments; Throw in the Catch
        ' rethrows the original exception after Fault has logged it.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            EditPicture()
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Opens frmPicRec in picture mode, filled from the selected PicRec and the image in pbMain,
    ''' then writes the dialog's values back into that PicRec and saves it when the user presses OK.
    ''' </summary>
    Private Sub EditPicture()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
        Dim pr As PicRec
        Dim NewPictureForm As frmPicRec
        Dim eMsg As String
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Both a selected list item and a loaded image are required; if either is missing, the
            ' method does nothing apart from logging.
            If lstPictures.SelectedItem IsNot Nothing And pbMain.Image IsNot Nothing Then
                pr = DirectCast(lstPictures.SelectedItem, PicRec)
                NewPictureForm = New frmPicRec(Enums.ObjectTypes.Violation)
                eMsg = ""
                ' Built from the settings root and the record's Filename; for a Filename of
                ' "a.jpg" it ends in "PicRecs\a.jpg". The same string is compared with the
                ' dialog's path after OK.
                Dim sStoredPath As String = gUnifiedUserSettingsPath & "PicRecs\" & pr.Filename

                'Setup the form
                NewPictureForm.Text = "Edit Picture"
                NewPictureForm.lblAuthor.Text = pr.Author
                NewPictureForm.txtFilePath.Text = sStoredPath
                NewPictureForm.txtCaption.Text = pr.Caption
                ' The dialog gets its own clone of the Bitmap, so nothing the dialog does to its
                ' image affects the one shown in pbMain.
                NewPictureForm.Image = DirectCast(pbMain.Image.Clone(), Bitmap)
                ' These settings put the shared frmPicRec into picture mode: the picture box is
                ' shown and the recording play button is hidden.
                NewPictureForm.chkPicture.Checked = True
                NewPictureForm.chkRecording.Checked = False
                NewPictureForm.lblPicture.Visible = True
                NewPictureForm.pbMain.Visible = True
                NewPictureForm.btnPlayRecording.Visible = False
                NewPictureForm.ofd.Filter = "Picture files|*.bmp;*.jpg;*.jpeg;*.gif"

                'Show the Form
                If NewPictureForm.ShowDialog() = DialogResult.OK Then
                    ' All three image references are cleared before saving. pbMain stays empty
                    ' unless the selection handler called below loads an image again.
                    NewPictureForm.Image = Nothing
                    pbMain.Image = Nothing
                    NewPictureForm.pbMain.Image = Nothing

                    ' The dialog was prefilled with sStoredPath, so an unchanged path means the user
                    ' kept the stored file. Path is then left empty and nothing is uploaded. Any other
                    ' path is treated as a new file to upload.
                    If NewPictureForm.txtFilePath.Text = sStoredPath Then
                        pr.Path = ""
                        pr.UploadPicRec = False
                    Else
                        pr.Path = NewPictureForm.txtFilePath.Text
                        pr.UploadPicRec = True
                    End If

                    ' The reference fields are written on every save: RefID ties the record to the
                    ' current violation, and Type marks it as an image.
                    pr.Caption = NewPictureForm.txtCaption.Text
                    pr.RefType = PicRec.ReferenceTypes.Communication
                    pr.RefID = curViolation.ViolationID
                    pr.Type = PicRec.PicRecTypes.Image
                    pr.Author = NewPictureForm.lblAuthor.Text

                    ' The Boolean result is not used; if the user stops retrying, pr still holds
                    ' the edited values in memory.
                    SavePicRecWithRetry(pr, eMsg)

                    ' Calls the list's selection handler directly with placeholder arguments so
                    ' the detail fields are refreshed after the edit.
                    lstPictures_SelectedIndexChanged(New Object, New EventArgs)
                End If
                ' Reached after both OK and Cancel, so the dialog is disposed in either case when
                ' no exception occurs.
                NewPictureForm.Dispose()

            End If

        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Calls pr.Save repeatedly until it succeeds or the user declines to retry. Returns True on
    ''' success and False when the user answers No. Through ByRef, eMsg is left holding the last
    ''' error text for the caller.
    ''' </summary>
    Private Function SavePicRecWithRetry(ByRef pr As PicRec, ByRef eMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {pr, eMsg}, False)
        Dim sMsg As String
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            'Save with retry
            Do
                ' Cleared before each attempt, so the Details line only ever shows the error from
                ' the latest Save.
                eMsg = ""
                If pr.Save(eMsg) Then Return True
                sMsg = "There was an error saving the picture/recording, please re-save."
                ' The Details section is added only when Save supplied text; for example, a
                ' failure with eMsg "timeout" shows the error sentence, a blank line, "Details:
                ' timeout", a blank line and "Retry now?".
                If eMsg <> "" Then sMsg &= Environment.NewLine & Environment.NewLine & "Details: " & eMsg
                sMsg &= Environment.NewLine & Environment.NewLine & "Retry now?"
            Loop While MsgBox(sMsg, MsgBoxStyle.Critical Or MsgBoxStyle.Question Or MsgBoxStyle.YesNo, gBrandName) = MsgBoxResult.Yes
            Return False

        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Function

    ''' <summary>
    ''' Deletes the selected picture after the user confirms, then moves the selection to a
    ''' neighbouring item, or clears the details when the list becomes empty.
    ''' </summary>
    Private Sub tsbDeletePicture_Click(sender As Object, e As EventArgs) Handles tsbDeletePicture.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim pr As PicRec
        Dim indx As Integer
        Dim eMsg As String
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If lstPictures.SelectedItem IsNot Nothing Then
                If MsgBox("Are you sure you want to delete this picture?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                    pr = DirectCast(lstPictures.SelectedItem, PicRec)
                    ' The index is captured before the item is removed, because it decides which
                    ' item is selected next.
                    indx = lstPictures.SelectedIndex
                    eMsg = ""
                    ' The item is removed from the list and from the violation only when Delete
                    ' reports no error in eMsg.
                    pr.Delete(eMsg)
                    If eMsg <> "" Then
                        MsgBox("There was an error deleting the picture." & Environment.NewLine & Environment.NewLine & "Details: " & eMsg, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                    ' The same PicRec object is removed from both the list box and
                    ' curViolation.Pictures, which keeps the two collections in step.
                    lstPictures.Items.Remove(pr)
                    curViolation.Pictures.Remove(pr)
                    If lstPictures.Items.Count > 0 Then
                        ' Example: with 3 items, deleting index 2 leaves a count of 2, which
                        ' equals indx, so index 1 is selected. Deleting index 0 selects the new
                        ' index 0, the item that followed.
                        If indx = lstPictures.Items.Count Then
                            lstPictures.SelectedIndex = indx - 1
                        Else
                            lstPictures.SelectedIndex = indx
                        End If
                    Else
                        ' With nothing left to select, no selection change will clear the detail
                        ' fields, so they and the image are cleared here.
                        txtPicCaption.Text = ""
                        txtPicAuthor.Text = ""
                        txtPicFilename.Text = ""
                        pbMain.Image = Nothing
                    End If
                End If
            End If
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Shared by the toolbar button, the context-menu item and a double-click on the picture. Opens
    ''' the stored file of the selected picture through explorer.exe.
    ''' </summary>
    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles tsbViewPicture.ItemClick, ViewPictureToolStripMenuItem.Click, pbMain.DoubleClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim pr As PicRec
        Dim path As String
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If lstPictures.SelectedItem IsNot Nothing Then
                pr = DirectCast(lstPictures.SelectedItem, PicRec)
                Dim mg As New MiniGlobals
                path = gUnifiedUserSettingsPath & "PicRecs\"
                ' If the file is not in the PicRecs folder, nothing happens and no message is
                ' shown.
                If IO.File.Exists(path & pr.Filename) Then
                    Try
                        ' The doubled quotes put quotation marks around the full path, so a path
                        ' containing spaces reaches explorer.exe as a single argument.
                        Shell(String.Format("explorer.exe ""{0}{1}""", path, pr.Filename), AppWinStyle.NormalFocus)
                    Catch ex As Exception
                        ' A failure to launch is shown to the user and is not rethrown, so the
                        ' outer Fault logging does not see it.
                        MsgBox("An error occurred while trying to view this picture.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Picture Error")
                    End Try
                End If
            End If
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Forwards to the toolbar's save button through PerformClick, so the context-menu item and the
    ''' toolbar share one save path.
    ''' </summary>
    Private Sub SaveToFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToFileToolStripMenuItem.Click

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            tsbSavePicture.PerformClick()
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Runs each time the context menu opens, so Save to File is enabled only while pbMain holds an
    ''' image.
    ''' </summary>
    Private Sub cmImage_Opening(sender As Object, e As CancelEventArgs) Handles cmImage.Opening
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            SaveToFileToolStripMenuItem.Enabled = pbMain.Image IsNot Nothing
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Exports the image in pbMain to a file the user picks, always encoded as JPEG.
    ''' </summary>
    Private Sub tsbSavePicture_Click(sender As Object, e As EventArgs) Handles tsbSavePicture.ItemClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If lstPictures.SelectedItem IsNot Nothing Then
                Dim sfd As New SaveFileDialog
                sfd.Filter = "JPEG Files (.jpg)|*.jpg"

                If sfd.ShowDialog() = DialogResult.OK Then
                    Try
                        ' The image is checked again after the dialog; if it is empty, the method
                        ' ends with no message.
                        If pbMain.Image IsNot Nothing Then
                            ' Copies the displayed image into a new Bitmap, saves the copy and
                            ' disposes it, leaving pbMain's image untouched.
                            Dim tempBitmap As Bitmap = New Bitmap(pbMain.Image)
                            tempBitmap.Save(sfd.FileName, Imaging.ImageFormat.Jpeg)
                            tempBitmap.Dispose()
                            MsgBox("Image saved to " & sfd.FileName, MsgBoxStyle.Information, gBrandName)
                        End If
                    Catch ex As Exception
                        ' Errors while writing the file are shown in a message box and are not
                        ' passed to the outer Catch.
                        MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                    End Try
                End If
            End If
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the selected recording's stored file through explorer.exe; it follows the same
    ''' existence check and quoting as viewing a picture.
    ''' </summary>
    Private Sub btnPlayPause_Click(sender As System.Object, e As System.EventArgs) Handles btnOpenRecording.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try

            If lstRecs.SelectedItem IsNot Nothing Then
                Dim mg As New MiniGlobals
                Dim path As String = gUnifiedUserSettingsPath & "PicRecs\"
                If IO.File.Exists(path & DirectCast(lstRecs.SelectedItem, PicRec).Filename) Then
                    Try
                        ' The path is built inline and quoted, so paths containing spaces stay
                        ' intact.
                        Shell("explorer.exe """ & path & DirectCast(lstRecs.SelectedItem, PicRec).Filename & """", AppWinStyle.NormalFocus)
                    Catch ex As Exception
                        MsgBox("An error occurred while trying to play this .wav file.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Voice Recording Error")
                    End Try
                End If
            End If
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking a recording opens the edit dialog for it.
    ''' </summary>
    Private Sub lstRecs_DoubleClick(sender As Object, e As EventArgs) Handles lstRecs.DoubleClick

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            EditRecording()
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Copies the selected recording's filename, caption and author into the detail fields. When
    ''' nothing is selected, the fields keep their previous values.
    ''' </summary>
    Private Sub lstRecs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRecs.SelectedIndexChanged

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", New Object() {sender, e}, False)
        Dim pr As PicRec
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            If lstRecs.SelectedItem IsNot Nothing Then
                pr = DirectCast(lstRecs.SelectedItem, PicRec)
                txtRecFilename.Text = pr.Filename
                txtRecCaption.Text = pr.Caption
                txtRecAuthor.Text = pr.Author
            End If
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors EditPicture for recordings: the dialog is put into recording mode with the play
    ''' button visible, no image is passed, and browsing is limited to .wav files. The record is
    ''' saved as a Recording.
    ''' </summary>
    Private Sub EditRecording()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Violation Viewer.Violation", False)
        Dim pr As PicRec
        Dim NewRecordingForm As frmPicRec
        Dim eMsg As String
        Dim mg As MiniGlobals
        Dim path As String
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Only a selection is required here; unlike pictures, no loaded image is needed.
            If lstRecs.SelectedItem IsNot Nothing Then
                pr = DirectCast(lstRecs.SelectedItem, PicRec)
                NewRecordingForm = New frmPicRec(Enums.ObjectTypes.Violation)
                eMsg = ""
                mg = New MiniGlobals
                path = gUnifiedUserSettingsPath & "PicRecs\"

                'Setup the form
                NewRecordingForm.Text = "Edit Voice Recording"
                NewRecordingForm.lblAuthor.Text = pr.Author
                ' Prefilled with the stored location; after OK the dialog's path is compared with
                ' this same expression.
                NewRecordingForm.txtFilePath.Text = path & pr.Filename
                NewRecordingForm.txtCaption.Text = pr.Caption
                NewRecordingForm.chkPicture.Checked = False
                NewRecordingForm.chkRecording.Checked = True
                NewRecordingForm.lblPicture.Visible = False
                NewRecordingForm.pbMain.Visible = False
                NewRecordingForm.btnPlayRecording.Visible = True
                NewRecordingForm.ofd.Filter = "Wave files (*.wav)|*.wav"

                'Show the Form
                If NewRecordingForm.ShowDialog() = DialogResult.OK Then
                    ' pr.Filename has not been changed at this point, so the comparison sees the
                    ' same string the dialog was given. An unchanged path clears Path and skips
                    ' the upload, and any other path is uploaded.
                    If NewRecordingForm.txtFilePath.Text = path & pr.Filename Then
                        pr.Path = ""
                        pr.UploadPicRec = False
                    Else
                        pr.Path = NewRecordingForm.txtFilePath.Text
                        pr.UploadPicRec = True
                    End If
                    pr.Caption = NewRecordingForm.txtCaption.Text
                    pr.RefType = PicRec.ReferenceTypes.Communication
                    pr.RefID = curViolation.ViolationID
                    pr.Type = PicRec.PicRecTypes.Recording
                    pr.Author = NewRecordingForm.lblAuthor.Text

                    ' As with pictures, the save result is ignored after the retry loop ends.
                    SavePicRecWithRetry(pr, eMsg)
                    ' Refreshes the recording detail fields from the edited PicRec.
                    lstRecs_SelectedIndexChanged(New Object, New EventArgs)
                End If
                ' Disposed after both OK and Cancel.
                NewRecordingForm.Dispose()
            End If
        Catch __ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), __ex)
            Throw
        Finally
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Toolboxes.Violation Viewer.Violation")
        End Try

    End Sub

#End Region

End Class
