''' <summary>
''' Adds or edits an architectural stage document: its description and the file to upload.
''' Choosing a file marks the document for upload; ArcDoc holds the document on OK.
''' </summary>
Public Class frmArchitecturalDocs
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' This is the document passed in (or a new one), and Accept changes it in place. ArcDoc
    ''' returns this same object.
    ''' </summary>
    Private ReadOnly mDoc As ArcClasses.ArchitecturalDocument
    Private ReadOnly txtDescription As New TextBox With {.Location = New Point(90, 12), .Width = 300}
    ''' <summary>
    ''' The box is read-only, so the path changes only through Browse. What Accept compares with
    ''' LocalPath is therefore either a chosen file or the original path.
    ''' </summary>
    Private ReadOnly txtFile As New TextBox With {.Location = New Point(90, 40), .Width = 270, .ReadOnly = True}

    Public Sub New()
        Me.New(New ArcClasses.ArchitecturalDocument())
    End Sub

    Public Sub New(ByVal ad As ArcClasses.ArchitecturalDocument)
        mDoc = ad
        Text = "Architectural Document"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(402, 106)
        Controls.Add(New Label With {.Text = "Description:", .Location = New Point(12, 15), .AutoSize = True})
        Controls.Add(New Label With {.Text = "File:", .Location = New Point(12, 43), .AutoSize = True})
        txtDescription.Text = ad.Description
        txtFile.Text = ad.LocalPath
        Dim btnBrowse As New Button With {.Text = "...", .Location = New Point(364, 39), .Size = New Size(26, 22)}
        AddHandler btnBrowse.Click, AddressOf Browse
        ' OK has no DialogResult of its own, so the form stays open until Accept passes its check
        ' and sets one.
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(234, 72)}
        AddHandler btnOK.Click, AddressOf Accept
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(315, 72), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({txtDescription, txtFile, btnBrowse, btnOK, btnCancel})
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Public ReadOnly Property ArcDoc As ArcClasses.ArchitecturalDocument
        Get
            Return mDoc
        End Get
    End Property

    Private Sub Browse(sender As Object, e As EventArgs)
        Using ofd As New OpenFileDialog
            If ofd.ShowDialog(Me) = DialogResult.OK Then txtFile.Text = ofd.FileName
        End Using
    End Sub

    Private Sub Accept(sender As Object, e As EventArgs)
        If txtDescription.Text.Trim = "" Then
            MsgBox("Enter a description.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return
        End If
        mDoc.Description = txtDescription.Text.Trim
        ' Only a changed path counts as a new file: the document type is cleared and the upload
        ' flag is set. Keeping the same path leaves both as they were, so editing just the
        ' description marks nothing for upload.
        If txtFile.Text <> mDoc.LocalPath Then
            mDoc.LocalPath = txtFile.Text
            mDoc.DocumentType = ""
            mDoc.NeedUpload = True
        End If
        DialogResult = DialogResult.OK
    End Sub
End Class
