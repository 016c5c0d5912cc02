' A modal dialog that collects two file paths, typed or browsed into its two text boxes, and hands
' them back through read-only properties. The caller reads EncryptionKeyFilePath and
' EncryptionIVKeyFilePath after the dialog returns OK.
Imports System.ComponentModel

Public Class FrmEncryptionFiles
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Setting DialogResult on a form shown with ShowDialog closes it. Save does no checking,
        ' so either path may come back empty.
        Me.DialogResult = DialogResult.OK
    End Sub

    ReadOnly Property EncryptionKeyFilePath
        Get
            Return txtEncryptionKeyFile.Text
        End Get
    End Property

    ReadOnly Property EncryptionIVKeyFilePath
        Get
            Return txtEncryptionKeyIVFile.Text
        End Get
    End Property

    Private Sub btnBrowseKeyFile_Click(sender As Object, e As EventArgs) Handles btnBrowseKeyFile.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            txtEncryptionKeyFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Shares OpenFileDialog1 with the other browse button, so its last folder and file carry over.
    ''' Cancelling the dialog leaves the text box unchanged.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            txtEncryptionKeyIVFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub FrmEncryptionFiles_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
