''' <summary>
''' Windows Forms form class whose code holds one click handler for lblTimeOfDay.
''' </summary>
Public Class frmScheduleTasks

    Private Sub lblTimeOfDay_Click(sender As Object, e As EventArgs) Handles lblTimeOfDay.Click

    End Sub
End Class
