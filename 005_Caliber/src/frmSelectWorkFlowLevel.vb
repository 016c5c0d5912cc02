''' <summary>
''' A modal dialog for choosing a workflow level: it preselects the first level, closes with OK or
''' Cancel, and paints a gradient background.
''' </summary>
Public Class frmSelectWorkFlowLevel
    Private Sub frmSelectWorkFlowLevel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The combo box must hold at least one item here, because setting index 0 on an empty list
        ' throws.
        cboWorkflowLevels.SelectedIndex = 0
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        ' Setting DialogResult closes a form shown with ShowDialog and returns this value to the
        ' caller.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSelectWorkFlowLevel_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click

    End Sub
End Class
