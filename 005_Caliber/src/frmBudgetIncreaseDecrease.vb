''' <summary>
''' Dialog whose Next button closes it with OK so the caller can go on; its background is painted
''' with the shared theme gradient.
''' </summary>
Public Class frmBudgetIncreaseDecrease

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmBudgetIncreaseDecrease_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
