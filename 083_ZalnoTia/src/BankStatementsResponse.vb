' Statement response that can write its Base64-encoded statement to a temporary PDF file and
' return that file's path.
Imports System.IO

Public Class BankStatementsResponse
    Inherits APIResponse
    Public Property BankStatement As String

    Public Function View() As String
        Dim filePath As String = ""
        ' In VB, Nothing compares equal to an empty string, so a missing statement also gives an
        ' empty path.
        If BankStatement <> "" Then
            Dim bart As Byte() = System.Convert.FromBase64String(BankStatement)
            filePath = Path.GetTempPath + Guid.NewGuid.ToString + ".pdf"
            File.WriteAllBytes(filePath, bart)
        End If
        Return filePath
    End Function
End Class
