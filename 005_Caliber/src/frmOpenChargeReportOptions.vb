''' <summary>
''' Lets the user print, email or close the open charge report and reports the choice through
''' DialogResult: OK for print, Yes for email, Cancel for close. Setting DialogResult closes a
''' modally shown form, so the caller reads the choice from ShowDialog.
''' </summary>
Public Class frmOpenChargeReportOptions
    Private Sub frmOpenChargeReportOptions_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnPrint_Click(sender As System.Object, e As System.EventArgs) Handles btnPrint.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnEmail_Click(sender As System.Object, e As System.EventArgs) Handles btnEmail.Click
        Me.DialogResult = Windows.Forms.DialogResult.Yes
    End Sub

    Private Sub btnClose_Click(sender As System.Object, e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' The gradient is redrawn over the whole client area on every paint.
    ''' </summary>
    Private Sub frmOpenChargeReportOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
