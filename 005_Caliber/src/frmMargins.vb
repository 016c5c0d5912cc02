''' <summary>
''' Dialog whose OK button closes it with DialogResult.OK for the caller.
''' </summary>
Public Class frmMargins

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
