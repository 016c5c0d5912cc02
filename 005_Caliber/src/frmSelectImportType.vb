''' <summary>
''' Lets the user confirm or cancel an import, but ImportOption always returns Caliber, whatever is
''' chosen on screen. Loading the form already sets its result to OK. Continue sets OK and Cancel
''' sets Cancel. Each repaint fills the client area with the shared theme gradient.
''' </summary>
Public Class frmSelectImportType
    Public Enum ImportOptions
        Caliber
        Tops
        LotNumber
    End Enum

    Public ReadOnly Property ImportOption() As ImportOptions
        Get
            Return ImportOptions.Caliber
        End Get
    End Property

    Private Sub frmSelectImportType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSelectImportType_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
