Imports System.Reflection
Imports Common_Objects
Imports Xunit

' The deposit entry screen's own layout (DepositEntrySettings), kept in the user's items folder: the
' screen builds its fields from it each time it lays them out. The folder is one of the test's own.
Public Class DepositEntrySettingsTests

    <Fact>
    Public Sub DepositEntryLayout_FromAFileCutShort_StartsFromTheDefaultsAndSavesAgain()
        Dim mini = GetType(Globals).GetProperty("MIN", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim pathField As FieldInfo = mini.GetType().GetField("globalUserItemsPath")
        Dim oldPath As String = CStr(pathField.GetValue(mini))
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "deposit-entry-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        pathField.SetValue(mini, dir & "/")
        Try
            Dim saved As New DepositEntrySettings()
            saved.HideCC = False
            saved.Save()
            ' A save cut off halfway leaves only the first part of the file.
            Dim file As String = IO.Directory.GetFiles(dir).Single()
            Dim bytes As Byte() = IO.File.ReadAllBytes(file)
            IO.File.WriteAllBytes(file, bytes.Take(bytes.Length \ 2).ToArray())

            Dim fromCut As New DepositEntrySettings()
            Assert.True(fromCut.HideCC)
            Assert.Contains("Amount", fromCut.ControlsList)

            fromCut.HideCC = False
            fromCut.Save()
            Assert.False(New DepositEntrySettings().HideCC)
        Finally
            pathField.SetValue(mini, oldPath)
            IO.Directory.Delete(dir, True)
        End Try
    End Sub
End Class
