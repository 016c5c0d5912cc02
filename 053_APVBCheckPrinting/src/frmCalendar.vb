''' <summary>
''' Calendar dialog that ends with DialogResult.OK when a date is selected on calMain or Enter is
''' released over it; setting DialogResult closes a modally shown form.
''' </summary>
Public Class frmCalendar
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub calMain_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles calMain.DateSelected
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub calMain_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles calMain.KeyUp
        If e.KeyCode = Keys.Enter Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub


End Class
