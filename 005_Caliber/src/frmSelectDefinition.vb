''' <summary>
''' Selection dialog in which Select closes it with DialogResult.OK and Cancel with
''' DialogResult.Cancel, and loading does nothing extra.
''' </summary>
Public Class frmSelectDefinition

    Private Sub frmSelectDefinition_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class
