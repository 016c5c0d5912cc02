''' <summary>
''' Covers the main window (its size and location are passed in) when the company is moved to the
''' cloud (EventFactory.UpgradedToCaliberCloud). A click or a key closes it.
''' </summary>
Public Class frmCloudSplashScreen
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblMessage As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter, .Font = New Font("Segoe UI", 14.0F), .Text = "This company now runs on Caliber Cloud." & vbNewLine & vbNewLine & "Click to continue."}

    Public Sub New(ownerSize As Size, ownerLocation As Point)
        Controls.Add(lblMessage)
        FormBorderStyle = FormBorderStyle.None
        StartPosition = FormStartPosition.Manual
        ShowInTaskbar = False
        KeyPreview = True
        Opacity = 0.9
        BackColor = Color.White
        Size = ownerSize
        Location = ownerLocation
    End Sub

    Private Sub Splash_Close(sender As Object, e As EventArgs) Handles lblMessage.Click, Me.Click, Me.KeyDown
        Close()
    End Sub
End Class
