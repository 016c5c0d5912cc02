' Saves the current employee's signature as a JPEG in a folder the user picks, choosing a file
' name that doesn't overwrite an existing one, then opens that folder.
Imports Common_Objects
Imports System.Data.SqlClient
Imports Validation
Imports System.IO
Imports CDAcha
Imports System.Drawing.Imaging
Imports CaliberData
Imports AlmeVo.Globals

Partial Public Class frmUsers
    Inherits DevExpress.XtraEditors.XtraForm

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try
            ' Both checks return early with a message, so the dialog opens only when there is a
            ' signature to save.
            If CurrentEmployee Is Nothing Then
                MsgBox("There is no current employee selected.", vbInformation, gBrandName)
                Return
            End If
            If CurrentEmployee.Signature Is Nothing Then
                MsgBox("There is no signature to export.", vbInformation, gBrandName)
                Return
            End If
            Dim fbGetFolder As New FolderBrowserDialog
            If fbGetFolder.ShowDialog = DialogResult.OK Then
                Dim iInt As Integer = 0
                Dim sDir As String = fbGetFolder.SelectedPath
                Dim sFilePath As String = sDir & "\signature.jpg"
                ' Tries signature.jpg, then signature(1).jpg, signature(2).jpg and so on; if the
                ' first two exist, iInt ends at 2.
                Do While IO.File.Exists(sDir & "\signature" & IIf(iInt > 0, "(" & iInt.ToString & ")", "") & ".jpg")
                    iInt += 1
                Loop
                sFilePath = sDir & "\signature" & IIf(iInt > 0, "(" & iInt.ToString & ")", "") & ".jpg"

                ' Copies the signature into a new Bitmap to save it as JPEG; Using disposes the
                ' copy afterwards.
                Using bit As Bitmap = New Bitmap(CurrentEmployee.Signature)
                    bit.Save(sFilePath, ImageFormat.Jpeg)
                End Using

                Process.Start(sDir)
            End If
        Catch exc As Exception
            ' Any failure is shown only as a message and is not rethrown.
            MsgBox(exc.Message, vbInformation, gBrandName)
        End Try
    End Sub
End Class
