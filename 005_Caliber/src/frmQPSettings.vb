''' <summary>
''' A settings dialog that reports OK or Cancel through DialogResult and paints a gradient
''' background. On load, it becomes view-only when the current user lacks the "Manage Quick Picker
''' Settings" role property.
''' </summary>
Public Class frmQPSettings
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmQPSettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub frmQPSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Cancel is left enabled, so a read-only user can still close the dialog.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Quick Picker Settings") = False Then
            Me.nudMax.Enabled = False
            Me.chkPredictive.Enabled = False
            Me.btnSave.Enabled = False
            Me.Text = Me.Text & " (read only)"
        End If
    End Sub
End Class
