''' <summary>
''' Dialog where the user picks existing files into a list, removes the selected one, and closes
''' with OK so the caller can read the paths through DocLIst.
''' </summary>
Public Class frmHODocuments

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCommit.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Dim dlg As New OpenFileDialog

        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Adds only paths that exist; the same file can be added twice.
            If System.IO.File.Exists(dlg.FileName) Then
                lstDocs.Items.Add(dlg.FileName)
            End If
        End If
    End Sub

    Public Function DocLIst() As List(Of String)
        Dim lst As New List(Of String)
        ' Copies the items in display order; returns an empty list if none were added.
        For Each s As String In lstDocs.Items
            lst.Add(s)
        Next
        Return lst
    End Function

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs) Handles SimpleButton1.Click
        If lstDocs.SelectedItem IsNot Nothing Then
            lstDocs.Items.Remove(lstDocs.SelectedItem)
        End If
    End Sub
End Class
