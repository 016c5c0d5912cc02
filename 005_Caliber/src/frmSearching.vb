''' <summary>
''' Cancel raises Cancelled, then closes the form, so handlers run while it is still open; each
''' paint draws a gradient and a one-pixel black border.
''' </summary>
Public Class frmSearching
    Public Event Cancelled()

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        RaiseEvent Cancelled()
        Close()
    End Sub

    Private Sub frmSearching_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(0, 0, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1))
    End Sub
End Class
