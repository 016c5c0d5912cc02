' Manages a problem's pictures, voice recordings and notes on the problem maintenance form.
' Pictures and recordings are PicRec objects whose files sit in the PicRecs folder under
' gUnifiedUserSettingsPath. Viewing or playing one hands its file to explorer.exe. Adding or
' editing a recording goes through a frmPicRec dialog set up for voice records, then saves the
' PicRec against curProblem. Every method runs inside a MethodTimeLogger Using block, so its
' duration is logged under frmMaintProblem.
Imports System.Reflection
Imports LoggingService
Imports StaticObjects.Classes.UnifiedUserSettingsPath
Imports DataCore.Core
Imports CaliberData
Imports Common_Objects
Imports AlmeVo.AlmeVo
Imports AlmeVo.Globals
Imports CommonClasses
Imports AlmeVo.Enums
Imports ControlsLib
Imports SharedObjects
Imports FilterCtrl
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports Serilog

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' One handler serves the image double-click, the toolbar button and the menu item. It acts
    ''' only when a picture is selected and its file exists locally; a missing file is skipped with
    ''' no message.
    ''' </summary>
    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles pbMain.DoubleClick, tsbViewPicture.ItemClick, ViewPictureToolStripMenuItem.Click

        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        If lstPictures.SelectedItem IsNot Nothing Then
            Dim MG As New MiniGlobals
            Dim curPic As PicRec = CType(lstPictures.SelectedItem, PicRec)
            Dim strPicRecPath As String = gUnifiedUserSettingsPath & "PicRecs\"
            If IO.File.Exists(strPicRecPath & curPic.Filename) Then
                Try
                    ' The path is wrapped in quotes so a folder or file name containing spaces
                    ' stays one argument to explorer.exe.
                    Shell("explorer.exe """ & strPicRecPath & curPic.Filename & """", AppWinStyle.NormalFocus)
                Catch ex As Exception
                    MsgBox("An error occurred while trying to view this picture.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Picture Error")
                    End Try
            End If
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Delegates to the toolbar handler, so the menu and toolbar save share one code path.
    ''' </summary>
    Private Sub SaveToFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveToFileToolStripMenuItem.Click
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        tsbSavePicture.PerformClick()
        End Using
    End Sub

    Private Sub cmImage_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmImage.Opening
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        ' The save entry is enabled only while the picture box is showing an image.
        SaveToFileToolStripMenuItem.Enabled = (pbMain.Image IsNot Nothing)
        End Using
    End Sub

    ''' <summary>
    ''' A list selection is required, but what gets written is the image in pbMain, not the stored
    ''' file. If pbMain has no image after the user picks a name, nothing is saved and no message
    ''' appears.
    ''' </summary>
    Private Sub tsbSavePicture_Click(sender As Object, e As EventArgs) Handles tsbSavePicture.ItemClick
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        If lstPictures.SelectedItem IsNot Nothing Then
            Dim savefile As New SaveFileDialog
            savefile.Filter = "JPEG Files (.jpg)|*.jpg"
            If savefile.ShowDialog = DialogResult.OK Then
                Try
                    If pbMain.Image IsNot Nothing Then
                        ' The image is copied into a new Bitmap and always written as JPEG,
                        ' whatever extension the user typed. The Using block disposes only the
                        ' copy; the displayed image stays with pbMain.
                        Using tmpBitmap As New Bitmap(pbMain.Image)
                            tmpBitmap.Save(savefile.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                        End Using
                        MsgBox("Image saved to " & savefile.FileName, MsgBoxStyle.Information, gBrandName)
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
                End Try
            End If
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Despite the handler's name, the recording is not played here. Its file is passed to
    ''' explorer.exe, which opens it with whatever program Windows has for that file type.
    ''' </summary>
    Private Sub btnPlayPause_Click(sender As Object, e As EventArgs) Handles btnOpenRecording.Click
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)

        If lstRecs.SelectedItem IsNot Nothing Then
            Dim MG As New MiniGlobals
            Dim strPicRecPath As String = gUnifiedUserSettingsPath & "PicRecs\"
            If IO.File.Exists(strPicRecPath & CType(lstRecs.SelectedItem, PicRec).Filename) Then
                Try
                    Shell("explorer.exe """ & strPicRecPath & CType(lstRecs.SelectedItem, PicRec).Filename & """", AppWinStyle.NormalFocus)
                Catch ex As Exception
                    MsgBox("An error occurred while trying to play this .wav file.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Voice Recording Error")
                End Try
            End If

        End If
        End Using
    End Sub

    Private Sub lstRecs_DoubleClick(sender As Object, e As EventArgs) Handles lstRecs.DoubleClick
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        EditRecording()
        End Using
    End Sub

    ''' <summary>
    ''' The detail boxes are filled only when an item is selected. With no selection they keep their
    ''' old text, which is why the delete handler clears them itself.
    ''' </summary>
    Private Sub lstRecs_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRecs.SelectedIndexChanged
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        If lstRecs.SelectedItem IsNot Nothing Then
            Dim curRec As PicRec = CType(lstRecs.SelectedItem, PicRec)

            txtRecFilename.Text = curRec.Filename
            txtRecCaption.Text = curRec.Caption
            txtRecAuthor.Text = curRec.Author
        End If
        End Using
    End Sub

    ''' <summary>
    ''' Opens the selected recording in frmPicRec and writes the dialog's values back into that same
    ''' PicRec object, which is also the list item. The detail boxes are then refreshed by calling
    ''' the selection handler directly.
    ''' </summary>
    Private Sub EditRecording()
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        If lstRecs.SelectedItem IsNot Nothing Then
            Dim sel_Rec As PicRec = CType(lstRecs.SelectedItem, PicRec)
            Dim pr As New frmPicRec(ObjectTypes.VoiceRecords)
            Dim strRes As String = ""
            Dim MG As New MiniGlobals
            Dim strPicRecPath As String = gUnifiedUserSettingsPath & "PicRecs\"
            pr.Text = "Edit Voice Recording"
            pr.lblAuthor.Text = sel_Rec.Author
            pr.txtFilePath.Text = strPicRecPath & sel_Rec.Filename
            pr.txtCaption.Text = sel_Rec.Caption
            pr.chkPicture.Checked = False
            pr.chkRecording.Checked = True
            pr.lblPicture.Visible = False
            pr.pbMain.Visible = False
            pr.btnPlayRecording.Visible = True
            pr.ofd.Filter = "Wave files (*.wav)|*.wav"

            If pr.ShowDialog = DialogResult.OK Then
                ' If the file path was left unchanged, Path is cleared and UploadPicRec is set
                ' False, so Save updates only the metadata. For example, with Filename "a.wav" and
                ' an untouched path of PicRecs\a.wav, nothing is uploaded.
                If pr.txtFilePath.Text = strPicRecPath & sel_Rec.Filename Then
                    sel_Rec.Path = ""
                    sel_Rec.UploadPicRec = False
                Else
                    sel_Rec.Path = pr.txtFilePath.Text
                    sel_Rec.UploadPicRec = True
                End If
                sel_Rec.Caption = pr.txtCaption.Text
                sel_Rec.RefType = PicRec.ReferenceTypes.Problem
                sel_Rec.RefID = curProblem.ProblemID
                sel_Rec.Type = PicRec.PicRecTypes.VoiceRecord
                sel_Rec.Author = pr.lblAuthor.Text
                sel_Rec.Save(strRes)
                Call lstRecs_SelectedIndexChanged(New Object, New System.EventArgs())
            End If
            ' The dialog is disposed after it closes, whether the user chose OK or Cancel.
            pr.Dispose()
        End If
        End Using
    End Sub

    ''' <summary>
    ''' A new recording always takes the dialog's chosen path with UploadPicRec True. It is added to
    ''' the list and selected, which fills the detail boxes through the selection handler.
    ''' </summary>
    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.ItemClick
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        Dim pr As New frmPicRec(ObjectTypes.VoiceRecords)
        Dim new_Rec As PicRec
        Dim strRes As String = ""
        pr.Text = "Add Voice Recording"
        ' Trim drops the joining space when a name part is empty. FirstName "Ann" with LastName ""
        ' gives "Ann " and then "Ann".
        pr.lblAuthor.Text = String.Concat(gUsr.FirstName, " ", gUsr.LastName).Trim
        pr.chkPicture.Checked = False
        pr.chkRecording.Checked = True
        pr.lblPicture.Visible = False
        pr.pbMain.Visible = False
        pr.btnPlayRecording.Visible = True
        pr.ofd.Filter = "Wave files (*.wav)|*.wav"

        If pr.ShowDialog = DialogResult.OK Then
            new_Rec = New PicRec
            new_Rec.Path = pr.txtFilePath.Text
            new_Rec.Caption = pr.txtCaption.Text
            new_Rec.RefType = PicRec.ReferenceTypes.Problem
            new_Rec.RefID = curProblem.ProblemID
            new_Rec.Type = PicRec.PicRecTypes.VoiceRecord
            new_Rec.UploadPicRec = True
            new_Rec.Author = pr.lblAuthor.Text

            new_Rec.Save(strRes)
            lstRecs.Items.Add(new_Rec)
            lstRecs.SelectedItem = new_Rec
        End If
        End Using
    End Sub

    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.ItemClick
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        EditRecording()
        End Using
    End Sub

    ''' <summary>
    ''' Delete reports failure through strRes. A non-empty result shows the message and returns
    ''' before the list, curProblem.VoiceRecordings or the detail boxes are touched.
    ''' </summary>
    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.ItemClick
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        If lstRecs.SelectedItem IsNot Nothing Then
            If MsgBox("Are you sure you want to delete this recording?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim sel_Rec As PicRec = CType(lstRecs.SelectedItem, PicRec)
                Dim curIdx As Integer = lstRecs.SelectedIndex
                Dim strRes As String = ""
                Call sel_Rec.Delete(strRes)
                If strRes <> "" Then
                    MsgBox(strRes, MsgBoxStyle.Exclamation, "Delete Recording")
                    Return
                End If
                lstRecs.Items.Remove(sel_Rec)
                curProblem.VoiceRecordings.Remove(sel_Rec)
                txtRecFilename.Text = ""
                txtRecCaption.Text = ""
                txtRecAuthor.Text = ""
                If lstRecs.Items.Count > 0 Then
                    ' This keeps a selection in the same position. With three items, deleting
                    ' index 2 leaves a count of 2, which equals curIdx, so index 1 is selected.
                    ' Deleting index 0 selects the new index 0, the item that moved up.
                    If curIdx = lstRecs.Items.Count Then
                        'The last item was selected and then deleted, so select the previous item
                        lstRecs.SelectedIndex = curIdx - 1
                    Else
                        lstRecs.SelectedIndex = curIdx
                    End If
                End If
            End If
        End If
        End Using
    End Sub
    ''' <summary>
    ''' Rebuilds the notes grid from curProblem.Notes. It exits early while the form is disposing.
    ''' </summary>
    Private Sub LoadNotes()
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        If mbDisposing Then Exit Sub
        dgNotes.ClearDG()
        ' DoEvents lets the cleared grid repaint, but it can also run other queued events. For
        ' that reason mbDisposing is checked again before the grid is touched.
        Application.DoEvents()

        If curProblem IsNot Nothing Then
            For Each curNote As Note In curProblem.Notes
                ' Each row's Tag holds its Note, so a grid row can be mapped back to the note
                ' object.
                Dim dgRow As New ControlsLib.DJDataGridViewRow With {
                    .Tag = curNote
                }
                Dim strName As String = curNote.Author
                ' For notes with AuthorID -1, CreatedByName is shown when it is non-empty;
                ' otherwise Author is shown.
                If curNote.AuthorID = -1 And curNote.CreatedByName <> "" Then strName = curNote.CreatedByName
                dgRow.CreateCells(dgNotes, curNote.NoteDate.ToShortDateString, curNote.NoteText, strName, curNote.Category)
            Next
            ' bNotesLoaded is set only when a problem exists; SetProperties runs in either case.
            bNotesLoaded = True
        End If

        If Not mbDisposing Then
            dgNotes.ClearSelection()
            dgNotes.AutoResizeColumns()
        End If

        dgNotes.SetProperties()
        End Using
    End Sub

    ''' <summary>
    ''' For a saved problem (ProblemID &gt; 0), the client is looked up through gCore by ClientID.
    ''' Otherwise curClient is used. With neither, the result is False. curProblem must not be
    ''' Nothing when this is called.
    ''' </summary>
    Private Function IsRentalClient() As Boolean
        Using New MethodTimeLogger(MethodBase.GetCurrentMethod(), BaseObjectNames.frmMaintProblem)
        Dim bResult As Boolean = False
        If curProblem.ProblemID > 0 Then
            bResult = CType(gCore.GetObjectFromID(MainObjectTypes.Clients, curProblem.ClientID), Common_Objects.Client).MainModule = CaliberMainModules.Rentals
        ElseIf curClient IsNot Nothing Then
            bResult = (curClient.MainModule = CaliberMainModules.Rentals)
        End If
        IsRentalClient = bResult
        End Using
    End Function

End Class
