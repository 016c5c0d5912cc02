''' <summary>
''' Asks for the user name and password of the 1099 e-file service account, filled with those
''' given (the ones last used). Username and Password hold the entries on OK.
''' </summary>
Public Class frmEllelorCreds
    Inherits Form

    ''' <summary>
    ''' Created with the field so the constructor can fill it before the controls are added.
    ''' </summary>
    Private ReadOnly txtUser As New TextBox With {.Location = New Point(90, 12), .Width = 220}
    Private ReadOnly txtPassword As New TextBox With {.Location = New Point(90, 40), .Width = 220, .UseSystemPasswordChar = True}

    Public Sub New(ByVal userName As String, ByVal password As String)
        Text = "E-file Sign In"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(324, 106)
        Controls.Add(New Label With {.Text = "User name:", .Location = New Point(12, 15), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Password:", .Location = New Point(12, 43), .AutoSize = True})
        txtUser.Text = userName
        txtPassword.Text = password
        ' Setting DialogResult makes each button close the dialog with that result when it is
        ' shown modally, so no click handlers are needed.
        Dim btnOK As New Button With {.Text = "OK", .Location = New Point(154, 72), .DialogResult = DialogResult.OK}
        Dim btnCancel As New Button With {.Text = "Cancel", .Location = New Point(235, 72), .DialogResult = DialogResult.Cancel}
        Controls.AddRange({txtUser, txtPassword, btnOK, btnCancel})
        ' Enter presses OK and Esc presses Cancel.
        AcceptButton = btnOK
        CancelButton = btnCancel
    End Sub

    Public ReadOnly Property Username As String
        Get
            ' Trimmed, so spaces around the user name are dropped; the password below is returned
            ' as typed.
            Return txtUser.Text.Trim
        End Get
    End Property

    Public ReadOnly Property Password As String
        Get
            Return txtPassword.Text
        End Get
    End Property
End Class
