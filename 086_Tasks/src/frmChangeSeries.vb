''' <summary>
''' Modal three-way prompt whose optional constructor text replaces the question label; the series,
''' single and cancel buttons return DialogResult Yes, No or Cancel, which closes the dialog and
''' tells the caller the choice.
''' </summary>
Public Class frmChangeSeries

    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Public Sub New(sText As String)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        lblQuestion.Text = sText
    End Sub

    Private Sub btnSeries_Click(sender As Object, e As EventArgs) Handles btnSeries.Click
        Me.DialogResult = DialogResult.Yes
    End Sub

    Private Sub btnSingle_Click(sender As Object, e As EventArgs) Handles btnSingle.Click
        Me.DialogResult = DialogResult.No
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
