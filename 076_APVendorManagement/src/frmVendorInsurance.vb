' Dialog that preselects the first cboTypes entry, paints a gradient background, and returns Save
' as OK or Close as Cancel through DialogResult.
Imports ControlsLib
Imports ThemeTools.Functions
Imports System.Windows.Forms

Public Class frmVendorInsurance

    Private Sub frmVendorInsurance_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Throws if cboTypes has no items when the form loads.
        cboTypes.SelectedIndex = 0
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes a form shown with ShowDialog.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmVendorInsurance_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub


End Class
