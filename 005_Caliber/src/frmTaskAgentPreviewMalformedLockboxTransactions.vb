Public Class frmTaskAgentPreviewMalformedLockboxTransactions

    Private ReadOnly _transactions As IDictionary(Of Long, String)

    Sub New(transactions As IDictionary(Of Long, String))

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Icon = SharedObjects.Globals.Favicon

        _transactions = transactions

    End Sub

    Private Sub frmTaskAgentPreviewMalformedLockboxTransactions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid columns bind to Key and Value, so each entry shows its line number beside the
        ' raw transaction text.
        gcTransactions.DataSource = _transactions
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = DialogResult.OK
    End Sub

End Class
