' Resize dialog where, with aspect kept, editing either size box recomputes the other from the
' current-size labels; two flags stop the handlers re-triggering each other.
Imports ThemeTools.Functions

Public Class frmResize
    Private bHeightIsChanging As Boolean
    Private bWidthIsChanging As Boolean

    Private Sub txtNewHeight_TextChanged(sender As Object, e As EventArgs) Handles txtNewHeight.TextChanged
        If Not bWidthIsChanging And chkMaintainAspect.Checked Then
            If IsNumeric(txtNewHeight.Text) Then
                ' Setting this makes the width handler, fired by the assignment below, skip its
                ' own recompute.
                bHeightIsChanging = True
                ' E.g. current 800x600, new height 300: 800*300/600 gives width 400; CInt rounds
                ' halves to even.
                txtNewWidth.Text = CInt(lblCurWidth.Text * txtNewHeight.Text / lblCurHeight.Text)
                bHeightIsChanging = False
            End If
        End If
    End Sub

    Private Sub txtNewWidth_TextChanged(sender As Object, e As EventArgs) Handles txtNewWidth.TextChanged
        If Not bHeightIsChanging And chkMaintainAspect.Checked Then
            ' Non-numeric or empty text leaves the height box unchanged.
            If IsNumeric(txtNewWidth.Text) Then
                bWidthIsChanging = True
                txtNewHeight.Text = CInt(lblCurHeight.Text * txtNewWidth.Text / lblCurWidth.Text)
                bWidthIsChanging = False
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmResize_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(sender.ClientRectangle, e)
    End Sub
End Class
