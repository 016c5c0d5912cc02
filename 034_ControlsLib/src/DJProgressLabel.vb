' Shows a panel with a "Loading data..." label kept centered. The constructor adds the label, and
' Resize recomputes its position from both sizes.
Imports DevExpress.XtraEditors
Public Class DJProgressLabel
    Inherits PanelControl
    WithEvents lbl As LabelControl

    Public Sub New()
        lbl = New LabelControl

        Me.Controls.Add(lbl)
        lbl.Text = "Loading data..."
        lbl.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Default
        ' Transparent so the panel's background shows behind the text.
        lbl.BackColor = Color.Transparent


    End Sub
    Private Sub DJProgressLabel_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged

    End Sub

    Private Sub DJProgressLabel_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        If lbl IsNot Nothing Then
            ' Centers by halving each size difference: a 200x100 panel with an 80x20 label gives
            ' (60, 40).
            lbl.Location = New Point(CInt((Me.Width / 2) - (lbl.Width / 2)), CInt((Me.Height / 2) - (lbl.Height / 2)))
        End If
    End Sub

    Public Sub ResizeAndRelocate(sender As Object, e As EventArgs)

    End Sub

    Public Property TextAlign As ContentAlignment

    Private Sub DJProgressLabel_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
    End Sub
End Class
