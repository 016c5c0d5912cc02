' Modal dialog that lets the user browse to an SSH key file and, when asked for, enter a password;
' the caller reads EncryptionKeyFilePath and SSHPassword after it closes with OK. Saving with an
' empty path means removing the key file and needs a Yes confirmation first.
Imports SharedObjects

Public Class frmSSHKeyFile

#Region "Form Events"
    Public Sub New(bShowPassword As Boolean, spass As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        ' Password controls stay hidden unless the caller asks for them.
        If bShowPassword Then
            txtPassword.Visible = True
            lblPassword.Visible = True
        End If
    End Sub
#End Region

#Region "Controls Event"
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If txtEncryptionKeyFile.Text = String.Empty Then   ' support file is toes be removed
            ' Answering No leaves DialogResult unset, so the dialog stays open with the path still
            ' empty.
            If MsgBox("Are you sure you want to Remove the SSH Key File?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "SSH Key File") = MsgBoxResult.Yes Then
                Me.DialogResult = DialogResult.OK
            End If
        Else
            Me.DialogResult = DialogResult.OK
        End If

    End Sub

    Public ReadOnly Property EncryptionKeyFilePath
        Get
            Return txtEncryptionKeyFile.Text
        End Get
    End Property

    Public ReadOnly Property SSHPassword
        Get
            Return txtPassword.Text.Trim
        End Get
    End Property

    Private Sub btnBrowseKeyFile_Click(sender As Object, e As EventArgs) Handles btnBrowseKeyFile.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            ' Cancelling the file picker keeps any previously entered path.
            txtEncryptionKeyFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
#End Region

#Region "Paint"

    Private Sub FrmEncryptionFiles_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
#End Region
End Class
