' Each button sets a DialogResult that closes the form when shown with ShowDialog, so the caller
' reads Yes, No or Cancel.
Imports SharedObjects

Public Class frmEditResult

    Public Sub New()
        InitializeComponent()
        Icon = Globals.Favicon
    End Sub

    Private Sub btnMaster_Click(sender As Object, e As EventArgs) Handles btnMaster.Click
        ' Yes stands for the master choice and No for the recurring one, so callers must map these
        ' values back the same way.
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub btnRecurring_Click(sender As Object, e As EventArgs) Handles btnRecurring.Click
        Me.DialogResult = DialogResult.No
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
