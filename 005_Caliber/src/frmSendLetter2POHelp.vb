''' <summary>
''' Closes itself when btnClose is clicked, and each of its three check boxes (chkSaveAsOne,
''' chkSaveOnly and CheckEdit1) sets itself back to checked whenever its state changes, so none can
''' stay unticked.
''' </summary>
Public Class frmSendLetter2POHelp

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()

    End Sub

    Private Sub lblSaveAsHeader_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub chkSaveAsOne_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveAsOne.CheckedChanged
        chkSaveAsOne.Checked = True
    End Sub

    Private Sub chkSaveOnly_CheckedChanged(sender As Object, e As EventArgs) Handles chkSaveOnly.CheckedChanged
        chkSaveOnly.Checked = True

    End Sub

    Private Sub CheckEdit1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckEdit1.CheckedChanged
        CheckEdit1.Checked = True
    End Sub
End Class
