' Dialog for editing the title of the Document held in curDoc, and for replacing its file by
' uploading. Load copies the title into the text box. Save writes the text back and closes with
' OK, while Close closes with Cancel. Upload picks a file and updates path, extension and title on
' curDoc, then closes with OK only when UploadFile reports success.
Imports SharedObjects
Imports StaticObjects.Classes

Public Class frmEditDocument

    ''' <summary>
    ''' The caller must set this before showing the dialog, because Save and Upload use it without
    ''' checking for Nothing; its fields are changed in place.
    ''' </summary>
    Public curDoc As CommonClasses.Document

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        curDoc.DocTitle = txtDocTitle.Text
        ' On a modal form, setting DialogResult closes it and makes ShowDialog return this value.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click

        Dim upload As Boolean
        Dim err As String = ""
        Dim path As String = gUnifiedUserSettingsPath

        ' The path is joined as is, so it must end with a separator. For example, ID 42 with
        ' extension pdf suggests ...Documents\Doc_42.pdf.
        ofd.FileName = path & "Documents\" & "Doc_" & curDoc.ID & "." & curDoc.Extension
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' If the chosen file is missing, curDoc stays unchanged and no message is shown.
            If IO.File.Exists(ofd.FileName) Then
                curDoc.DocPath = ofd.FileName
                ' report.v2.docx gives docx; with no dot in the file name it is empty.
                curDoc.Extension = IO.Path.GetExtension(curDoc.DocPath).TrimStart("."c)
                ' The typed title goes into curDoc before uploading. OK is set only once the
                ' upload succeeds, so a failed upload leaves the dialog open.
                curDoc.DocTitle = txtDocTitle.Text
                ' err receives the failure text used in the message below.
                upload = curDoc.UploadFile(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), ofd.FileName, err, True)

                If upload = True Then
                    MsgBox("Document was successfully uploaded.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Upload Complete")
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    MsgBox("Document failed to upload properly.  The error message was:  " & err, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Upload Failed")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' When curDoc is Nothing, the text box keeps its design-time text.
    ''' </summary>
    Private Sub frmEditDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        If Not curDoc Is Nothing Then
            txtDocTitle.Text = curDoc.DocTitle
        End If

    End Sub

    Private Sub frmEditDocument_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ' Repaints the gradient over the whole client area on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

    End Sub

End Class
