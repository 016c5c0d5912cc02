''' <summary>
''' Asks for a date range: a start and an end date. A caller may show each picker's checkbox, so an
''' unticked picker means "no limit" on that side. OK closes the dialog unless both dates are ticked
''' and the start falls after the end.
''' </summary>
Public Class frmDateRange

    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim startSet As Boolean = Not dtpStart.ShowCheckBox OrElse dtpStart.Checked
        Dim endSet As Boolean = Not dtpEnd.ShowCheckBox OrElse dtpEnd.Checked
        If startSet AndAlso endSet AndAlso dtpStart.Value.Date > dtpEnd.Value.Date Then
            MsgBox("The start date must not be after the end date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End If
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

End Class
