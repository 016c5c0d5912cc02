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

    ''' <summary>
    ''' Converts a template still kept as a Word document into the RTF form the template editor uses:
    ''' its file in the templates folder goes through ConvertNewWordDocumentOrTemplateToRTF, which
    ''' stores the RTF copy, and the template then counts as RTF. True at once when it already is.
    ''' </summary>
    Public Function ConvertExistingWordTemplateToRTF(ByRef eMsg As String) As Boolean
        If mIsRTF Then Return True
        Dim wordFile As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Templates\" & FileName
        If Not IO.File.Exists(wordFile) Then
            eMsg = "The template file (" & wordFile & ") does not exist."
            Return False
        End If
        If Not ConvertNewWordDocumentOrTemplateToRTF(wordFile, eMsg) Then Return False
        mIsRTF = True
        Return True
    End Function

End Class
