Imports StaticObjects
Imports StaticObjects.Classes
Imports CaliberData
Imports SharedObjects
Imports ThemeTools
Public Class frmEditDocument
    ''' <summary>
    ''' Set this before showing the form; only Load checks it for Nothing.
    ''' </summary>
    Public curDoc As CommonClasses.Document

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strErr As String = ""
        curDoc.DocTitle = txtDocTitle.Text
        If curDoc.Save(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), strErr) Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("Document failed to save.  The error message was:  " & strErr, MsgBoxStyle.Exclamation, "Save Failed")
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        Dim strErr As String = ""
        Dim curPath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
        ' Proposes the local copy, e.g. ID 12 and extension pdf give "Documents\Doc_12.pdf" under
        ' the settings path.
        ofd.FileName = curPath & "Documents\Doc_" & curDoc.ID & "." & curDoc.Extension
        Dim res As DialogResult = ofd.ShowDialog()
        If res = Windows.Forms.DialogResult.Cancel Then Exit Sub
        If System.IO.File.Exists(ofd.FileName) = False Then Exit Sub

        Dim oldPath As String = curDoc.DocPath
        Dim oldExtension As String = curDoc.Extension
        curDoc.DocPath = ofd.FileName
        ' Takes the text after the last dot of the file name, e.g. "scan.v2.pdf" gives "pdf". With
        ' no dot the extension is empty.
        curDoc.Extension = System.IO.Path.GetExtension(curDoc.DocPath).TrimStart("."c)
        ' Runs the save handler first so the new path and extension are stored. A failed save
        ' restores them and uploads nothing. A successful save sets DialogResult to OK, so a modal
        ' dialog closes after this handler whatever the upload result.
        Me.DialogResult = Windows.Forms.DialogResult.None
        btnSave.PerformClick()
        If Me.DialogResult <> Windows.Forms.DialogResult.OK Then
            curDoc.DocPath = oldPath
            curDoc.Extension = oldExtension
            Exit Sub
        End If
        If curDoc.UploadFile(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), ofd.FileName, strErr, True) Then
            MsgBox("Document was successfully uploaded.", MsgBoxStyle.Information, "Upload Complete")
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Else
            MsgBox("Document failed to upload properly.  The error message was:  " & strErr, MsgBoxStyle.Exclamation, "Upload Failed")
            ' The stored path and extension go back to the file that was uploaded before.
            curDoc.DocPath = oldPath
            curDoc.Extension = oldExtension
            btnSave.PerformClick()
        End If
    End Sub

    Private Sub frmEditDocument_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If (curDoc IsNot Nothing) Then
            txtDocTitle.Text = curDoc.DocTitle
        End If
    End Sub

    Private Sub frmEditDocument_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
