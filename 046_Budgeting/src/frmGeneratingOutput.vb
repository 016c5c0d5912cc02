''' <summary>
''' A small window shown while the budget's printout is produced. It shows how far the export has
''' got (gOutputValue, in percent). Its Cancel button raises Cancelled before the window closes, so
''' the form that started the work can stop it.
''' </summary>
Public Class frmGeneratingOutput
    Inherits System.Windows.Forms.Form

    Public Event Cancelled()

    Private WithEvents btnCancel As New Button With {.Text = " Cancel", .Size = New Size(90, 26), .Location = New Point(115, 78)}
    Private WithEvents tmrProgress As New Timer With {.Interval = 250}
    Private lblMessage As New Label With {.Text = "Generating output... please wait", .AutoSize = False, .TextAlign = ContentAlignment.MiddleCenter, .Location = New Point(10, 8), .Size = New Size(300, 24)}
    Private pbProgress As New ProgressBar With {.Minimum = 0, .Maximum = 100, .Location = New Point(10, 40), .Size = New Size(300, 22)}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        ControlBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(320, 114)
        Text = "Generating Output"
        Controls.AddRange(New Control() {lblMessage, pbProgress, btnCancel})
        tmrProgress.Start()
    End Sub

    Private Sub tmrProgress_Tick(sender As Object, e As EventArgs) Handles tmrProgress.Tick
        pbProgress.Value = Math.Max(0, Math.Min(100, gOutputValue))
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        tmrProgress.Stop()
        RaiseEvent Cancelled()
        Close()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then tmrProgress.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
