''' <summary>
''' Its shown code only fills the client area with a gradient on every repaint.
''' </summary>
Public Class frmClientListOptions

    Private Sub frmClientListOptions_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
