''' <summary>
''' Keeps an empty dictionary.lex file in a Caliber folder under the user's application-data folder
''' and hands out its full path. GetDictionaryPath first creates the file if it is absent, and
''' returns Nothing if that check or creation throws, as with a missing folder.
''' </summary>
Public Class Functions
    Private Sub CheckDictionary()
        If Not IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Caliber" & "\" & "dictionary.lex") Then
            Dim tStream1 As IO.FileStream
            tStream1 = New IO.FileStream(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Caliber" & "\" & "dictionary.lex", IO.FileMode.Create)
            tStream1.Flush()
            tStream1.Close()
            tStream1.Dispose()
        End If
    End Sub
    Public Function GetDictionaryPath() As String
        Try
            CheckDictionary()
            Return Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & "Caliber" & "\" & "dictionary.lex"
        Catch ex As Exception
        End Try
    End Function
End Class
