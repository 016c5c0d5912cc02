' Handles several actions on the violation form: printing the notes grid as an HTML report,
' enabling the follow-up date from history mode and letter actions, painting tab backgrounds, and
' uploading dropped image files as pictures. Slow work runs on background workers while a modal
' status form is shown, and each worker's completion handler closes that form, which ends the
' dialog. A picture upload hands its list of pictures to the worker as the argument. The worker
' reports progress text to the status form and adds each saved picture to the list box through a
' call marshalled back to the UI thread.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSpellChecker
Imports DevExpress.Utils
Imports AlmeVo.Constants
Imports Common_Objects
Imports AlmeVo
Imports CaliberData

Partial Public Class frmViolation
    Inherits XtraForm

#Region "Member Variables"

#End Region

    ''' <summary>
    ''' Builds a report from the notes grid and the client labels. The client ID stays 0 when no
    ''' client is loaded. An error string from the report run stops the method before the viewer
    ''' opens.
    ''' </summary>
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.ItemClick
        Try
            Dim clientName As String = ""
            Dim clientAddress As String = ""
            clientName = Me.lblClient.Text
            clientAddress = Me.lblAddress.Text
            Dim clientID As Integer = 0
            If Not Me.curClient Is Nothing Then clientID = Me.curClient.ClientID
            Dim CaliberReport As New Reports.DataGridReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgNotes, clientName, clientAddress, 0, clientID)
            Dim sError As String = ""
            CaliberReport.RunHTMLReport(sError)
            If sError <> "" Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            Dim rview As New Reports.frmReportViewer(CaliberReport, False)
            rview.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' When checked, the date picker is enabled unless the form is read-only; when checked and
    ''' read-only, its state is left as it was. When unchecked, the picker is enabled only if some
    ''' action sends a letter and the form is not read-only, and otherwise it is disabled.
    ''' </summary>
    Private Sub chkHistoryMode_CheckedChanged(sender As Object, e As EventArgs) Handles chkHistoryMode.CheckedChanged
        If chkHistoryMode.Checked Then
            If bReadOnly = False Then
                dpNextFollowUpDate.Enabled = True
            End If
        Else
            If HasASendLetterAction() = True Then
                If bReadOnly = False Then
                    dpNextFollowUpDate.Enabled = True
                End If
            Else
                dpNextFollowUpDate.Enabled = False
            End If
        End If
    End Sub

#Region "History Mode Code"

    ''' <summary>
    ''' Every action row's Tag must hold a ViolationAction, or the cast throws. The disposing flag
    ''' is checked again on each row so the scan stops while the form is being torn down.
    ''' </summary>
    Private Function HasASendLetterAction() As Boolean
        If mbDisposing Then Return False

        For Each r As DataGridViewRow In dgActions.AllRows
            If DirectCast(r.Tag, ViolationAction).ActionType = AlmeVo.Enums.ViolationActions.SendLetter Then Return True
            If mbDisposing Then Return False
        Next

        Return False
    End Function

#End Region

    Private Sub tabPage_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles tbNotes.Paint, tbPictures.Paint, tbInfo.Paint, tbHearings.Paint, tbFines.Paint, tbActions.Paint, tpRequiredAction.Paint, tbLocation.Paint, tbVoiceRecordings.Paint
        ThemeTools.Functions.PaintGradient(DirectCast(sender, DevExpress.XtraTab.XtraTabPage).ClientRectangle, e, ThemeTools.Functions.GradientTypes.Medium)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. The result is kept in bPrintPrepSuccess for code that runs after
    ''' the worker finishes.
    ''' </summary>
    Private Sub bwPrepPrinting_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwPrepPrinting.DoWork
        Dim sError As String = ""
        Dim sWarning As String = String.Empty
        bPrintPrepSuccess = cppe.GenerateDocuments(pjItems, sError, sWarning, False, 0D, 0D)
        If sWarning <> "" Then MsgBox(sWarning, MsgBoxStyle.Exclamation)
        If bPrintPrepSuccess = False Then
            MsgBox(sError, MsgBoxStyle.Exclamation, "Print Preparation Error")
        End If
    End Sub

    Private Sub bwPrepPrinting_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPrepPrinting.RunWorkerCompleted
        ' Closing the status form ends its modal display once document generation has finished.
        fStatus.Close()
    End Sub

    Private Sub lstPictures_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstPictures.DragEnter
        ' Only file drops are accepted, and only as a copy.
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then e.Effect = DragDropEffects.Copy Else e.Effect = DragDropEffects.None
    End Sub

    Private Sub lstPictures_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstPictures.DragDrop
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            Dim filePaths As String() = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            Dim pics = New List(Of PicRec)

            For Each filePath In filePaths
                Dim fileSplit As String() = filePath.Split("."c)

                ' Builds the text for the error message, for example jpg and png become ".jpg,
                ' .png", and then replacing the last comma gives ".jpg or .png".
                Dim extensionList = String.Join(", ", imageExtensions.Select(Function(extension) String.Format(".{0}", extension)))
                Dim charIndex As Integer = extensionList.LastIndexOf(",")
                extensionList = extensionList.Remove(charIndex, 1).Insert(charIndex, " or")

                ' Only the text after the last dot is compared, ignoring case, so "photo.JPG"
                ' matches "jpg", and a name with no dot is compared whole. One
                ' rejected file ends the whole drop before anything is uploaded.
                If Not imageExtensions.Contains(fileSplit.Last(), StringComparer.OrdinalIgnoreCase) Then
                    Dim errorMsg = String.Format("Cannot upload the file. The file type is not allowed for '{0}'." &
                                                 "To attach a photo, please upload a {1} file type.", filePath, extensionList)
                    Dim errorTitle = "File Type Error"
                    MessageBox.Show(errorMsg, errorTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End If

                Dim oPic = New Common_Objects.PicRec
                oPic.Path = filePath
                oPic.Caption = String.Empty
                oPic.RefType = PicRec.ReferenceTypes.Violation
                ' A violation without an ID is saved first so the picture can refer to it. Later
                ' files in the same drop skip this once the ID is non-zero.
                If Me.curViolation.ViolationID = 0 Then SaveViolation(False)
                oPic.RefID = Me.curViolation.ViolationID
                oPic.Type = PicRec.PicRecTypes.Violation
                oPic.UploadPicRec = True
                oPic.Author = (SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName).Trim
                pics.Add(oPic)
            Next

            If pics.Any() Then
                continueUploadPicture = True
                ' Assigning a new worker to this WithEvents field attaches the Handles methods
                ' below to the new instance.
                bwPicturesUpload = New System.ComponentModel.BackgroundWorker
                bwPicturesUpload.WorkerSupportsCancellation = False
                bwPicturesUpload.WorkerReportsProgress = True
                bwPicturesUpload.RunWorkerAsync(pics)
                ' The worker is started before the modal dialog opens. Its progress events reach
                ' the UI thread only when the dialog's message loop runs, which is after
                ' fPicturesUploadStatus has been assigned.
                fPicturesUploadStatus = New frmStatus(String.Empty, True, True, False)
                fPicturesUploadStatus.ShowDialog()
            End If
        End If
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub

    Private Delegate Sub DEL_AddObjectToList(ByVal lst As ControlsLib.TGListBox, ByVal obj As Object)

    ''' <summary>
    ''' Calls itself again on the UI thread when reached from the worker, so the list box is only
    ''' changed on its own thread. The new item also becomes the selected one.
    ''' </summary>
    Private Sub AddObjectToList_THREADSAFE(ByVal lst As ControlsLib.TGListBox, ByVal obj As Object)
        Dim del As DEL_AddObjectToList
        Try
            If lst.InvokeRequired = True Then
                del = New DEL_AddObjectToList(AddressOf AddObjectToList_THREADSAFE)
                Invoke(del, New Object() {lst, obj})
            Else
                lst.Items.Add(obj)
                lst.SelectedItem = obj
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub bwPicturesUpload_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwPicturesUpload.DoWork
        Dim oPics As List(Of PicRec) = DirectCast(e.Argument, List(Of PicRec))
        Dim sError As String = String.Empty

        ' Counts from 1 so the progress message reads as "i of count". The flag is checked before
        ' each file, so clearing it stops the loop before the next upload.
        For i = 1 To oPics.Count

            If Not continueUploadPicture Then Exit For
            Dim oPic As PicRec = oPics(i - 1)
            bwPicturesUpload.ReportProgress(0, String.Format(uploadPicturesMessage, i, oPics.Count))

            ' A failed save shows its error and moves on to the next file. Only saved pictures are
            ' added to the list.
            If Not oPic.Save(sError) Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
                AddObjectToList_THREADSAFE(Me.lstPictures, oPic)
            End If
        Next
    End Sub

    Private Sub bwPicturesUpload_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwPicturesUpload.ProgressChanged
        Me.fPicturesUploadStatus.SetMessage(CStr(e.UserState))
    End Sub

    Private Sub bwPicturesUpload_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwPicturesUpload.RunWorkerCompleted
        ' Closing the status form ends the ShowDialog call in the drop handler.
        fPicturesUploadStatus.Close()
    End Sub

End Class
