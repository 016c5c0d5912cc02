' Dialog for choosing how billing record reports print. Save maps the checked radio button to a
' BillingRecordReportOptions value and closes with OK, Cancel closes without changing it, and the
' caller reads BRReportOption afterwards.
Imports AlmeVo

Public Class frmBRReportOptions
    ''' <summary>
    ''' Starts at 0 and changes only on Save, so after Cancel the caller sees 0 or the last saved
    ''' choice.
    ''' </summary>
    Private mBRReportOption As Enums.BillingRecordReportOptions = 0

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If rdoPrintNextRun.Checked Then
            mBRReportOption = Enums.BillingRecordReportOptions.PrintNextRun
        ElseIf rdoExceptions.Checked Then
            mBRReportOption = Enums.BillingRecordReportOptions.Exceptions
        Else
            mBRReportOption = Enums.BillingRecordReportOptions.PrintAllTransactions
        End If
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Public ReadOnly Property BRReportOption() As Enums.BillingRecordReportOptions
        Get
            Return mBRReportOption
        End Get
    End Property

    Private Sub frmBRReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
