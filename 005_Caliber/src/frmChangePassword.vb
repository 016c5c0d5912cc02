' Dialog form for changing the current user's password. Save checks the old-password entry against
' DT.GetUsr, then checks that both new entries match, and only then calls DT.ChangePassword. Any
' failed step shows a message and exits without setting DialogResult, so the dialog stays open.
' Only a successful save sets OK, and Cancel sets Cancel; either one closes the form when it is
' shown modally.
Imports AlmeVo
Imports ThemeTools

Public Class frmChangePassword

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If Me.txtOldPassword.Text <> DT.GetUsr.Password Then
            MsgBox("Original password entry is incorrect, please ensure the correct password is entered.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        If Me.txtNewPassword.Text <> Me.txtReenter.Text Then
            MsgBox("Password reentry is incorrect, please ensure that password entries match.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        Dim sError As String = ""

        If Not DT.ChangePassword(Me.txtNewPassword.Text, sError) Then
            MsgBox("Unable to save password changes: " & sError, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Return

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Return

    End Sub

    Private Sub frmChangePassword_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
