' Shows a read-only list of the lockbox transactions the caller passes in, bound to a grid when
' the form loads. Close returns OK.
Imports Caliber.TaskAgent.Models
Imports SharedObjects.Globals

Public Class frmTaskAgentPreviewLockbox
    Private ReadOnly _transactions As IEnumerable(Of LockboxTransaction)

    Public Sub New(transactions As IEnumerable(Of LockboxTransaction))
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        _transactions = transactions
    End Sub

    Private Sub frmTaskAgentPreviewLockbox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The grid is bound to the sequence as given, not to a copy.
        gcTransactions.DataSource = _transactions
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        DialogResult = DialogResult.OK
    End Sub
End Class
