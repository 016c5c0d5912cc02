''' <summary>
''' What ConvertNewWordDocumentOrTemplateToRTF calls and no file held.
''' </summary>
Partial Public Class Template

    ''' <summary>
    ''' Removes the bookmarks of a template opened in Word before it is saved as the RTF copy, from
    ''' the last to the first; the text they marked stays. A failure is reported in eMsg.
    ''' </summary>
    Private Sub ProcessTemplateFileRemoveBookmarks(ByVal wordApp As Microsoft.Office.Interop.Word.Application, ByVal recipientType As AlmeVo.Enums.TemplateRecipientTypes, ByVal doc As Microsoft.Office.Interop.Word.Document, ByRef eMsg As String)
        Try
            For i As Integer = doc.Bookmarks.Count To 1 Step -1
                doc.Bookmarks(i).Delete()
            Next
        Catch ex As Exception
            eMsg = ex.Message
        End Try
    End Sub

End Class
