' A modal dialog lists years from 2000 through ten years past the current one and preselects next
' year. Save or Cancel sets DialogResult, and the caller reads SelectedYear.
Imports ThemeTools
Imports SharedObjects
Imports ControlsLib

Public Class frmYearSelector

    Private Sub frmYearSelector_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim selectObj As ComboObj = Nothing

        ' For example, in 2025 this lists 2000–2035 and preselects 2026.
        For i = 2000 To DateTime.Today.Year + 10
            Dim obj As New ComboObj(i, i.ToString())
            cmbYear.Items.Add(obj)
            If i = DateTime.Today.Year + 1 Then selectObj = obj
        Next

        cmbYear.SelectedItem = selectObj
    End Sub

    Public ReadOnly Property SelectedYear As Integer
        Get
            ' With nothing selected, the cast yields Nothing and reading ID throws, so the catch
            ' returns next year instead.
            Try
                Return CType(cmbYear.SelectedItem, ComboObj).ID
            Catch ex As Exception
                Return Date.Today.Year + 1
            End Try
        End Get
    End Property

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult closes a form shown with ShowDialog and hands this value back to
        ' the caller.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmYearSelector_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
End Class
