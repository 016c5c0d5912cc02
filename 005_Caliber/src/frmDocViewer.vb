''' <summary>
''' Shows a document in a web browser control as a dialog; Close returns OK, and Print starts the
''' browser's print, then pumps window messages until the browser reports Complete.
''' </summary>
Public Class frmDocViewer

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        Me.wbMain.Print()
        'wait for print to be ready:
        Do
            System.Windows.Forms.Application.DoEvents()
        Loop Until wbMain.ReadyState = WebBrowserReadyState.Complete
    End Sub
End Class
