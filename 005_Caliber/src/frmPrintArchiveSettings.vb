Public Class frmPrintArchiveSettings
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click


    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Covers the whole client area so the gradient shows behind the transparent label and radio
    ''' buttons.
    ''' </summary>
    Private Sub frmPrintArchiveSettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
