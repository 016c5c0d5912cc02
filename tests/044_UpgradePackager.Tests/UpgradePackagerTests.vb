' Exercises the upgrade packager's file helpers inside a temporary folder. It covers a settings
' list saved and loaded, zip and bzip round trips including a cut-off archive, and edits to config
' files. xUnit builds a new instance for each test, so the constructor gives every test its own
' folder and Dispose deletes that folder with everything in it.
Imports System.IO
Imports Xunit
Imports UpgradePackager

Public Class UpgradePackagerTests
    Implements IDisposable

    ''' <summary>
    ''' A new GUID per instance keeps the folder names of different tests apart.
    ''' </summary>
    Private ReadOnly mDir As String = Path.Combine(Path.GetTempPath(), "upk" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mDir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mDir, True)
    End Sub

    <Fact>
    Public Sub UpdateSettings_SaveThenLoad_ReplacesList()
        Dim file As String = Path.Combine(mDir, "settings.bin")
        Dim saved As New UpdateSettings()
        saved.Settings.Add(New UpdateSetting With {.SettingName = "APIServiceUrl", .SettingValue = "https://x/api"})
        Dim erMsg As String = ""
        Assert.True(saved.Save(file, erMsg), erMsg)

        Dim loaded As New UpdateSettings()
        ' A stale entry is added first, so the load can be seen to replace the list rather than
        ' append to it.
        loaded.Settings.Add(New UpdateSetting With {.SettingName = "old"})
        Assert.True(loaded.Load(file, erMsg), erMsg)
        Assert.Equal("APIServiceUrl", Assert.Single(loaded.Settings).SettingName)
        Assert.Equal("https://x/api", loaded.Settings(0).SettingValue)

        ' A missing file still counts as success and leaves the list as it was, with one entry.
        Assert.True(loaded.Load(Path.Combine(mDir, "missing.bin"), erMsg))
        Assert.Single(loaded.Settings)
    End Sub

    <Fact>
    Public Sub Zip_CompressThenDecompress_GivesSameBytes()
        Dim source As String = Path.Combine(mDir, "a.txt")
        File.WriteAllText(source, New String("x"c, 5000) & "end")
        Dim z As New Zip()
        Dim erMsg As String = ""
        Assert.True(z.CompressZip(erMsg, source, source & ".zip"), erMsg)
        Assert.True(z.DeCompressZIP(erMsg, source & ".zip", Path.Combine(mDir, "b.txt")), erMsg)
        Assert.Equal(File.ReadAllText(source), File.ReadAllText(Path.Combine(mDir, "b.txt")))
        Assert.False(z.DeCompressZIP(erMsg, Path.Combine(mDir, "none.zip"), Path.Combine(mDir, "c.txt")))
    End Sub

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub Zip_DecompressOfACutOffArchive_EndsAndReportsFailure(stored As Boolean)
        Dim source As String = Path.Combine(mDir, "a.txt")
        ' Random(1) gives the same 5000 bytes on every run. Random bytes hardly compress, so
        ' cutting the archive to 3000 bytes ends it partway through the file data in both the
        ' stored and the compressed case.
        Dim bytes(4999) As Byte
        Call New Random(1).NextBytes(bytes)
        File.WriteAllBytes(source, bytes)
        Dim erMsg As String = ""
        If stored Then
            Using zf = ICSharpCode.SharpZipLib.Zip.ZipFile.Create(source & ".zip")
                zf.BeginUpdate()
                zf.Add(source, ICSharpCode.SharpZipLib.Zip.CompressionMethod.Stored)
                zf.CommitUpdate()
            End Using
        Else
            Assert.True(New Zip().CompressZip(erMsg, source, source & ".zip"), erMsg)
        End If
        File.WriteAllBytes(source & ".zip", File.ReadAllBytes(source & ".zip").Take(3000).ToArray())
        ' Runs on a task and waits at most 10 seconds, so a decompress that never ends fails the
        ' test instead of hanging it.
        Dim run = Task.Run(Function() New Zip().DeCompressZIP(erMsg, source & ".zip", Path.Combine(mDir, "b.txt")))
        Assert.True(run.Wait(10000))
        Assert.False(run.Result)
    End Sub

    <Fact>
    Public Sub BZip_CompressThenDecompress_GivesSameBytes()
        Dim source As String = Path.Combine(mDir, "a.txt")
        File.WriteAllText(source, New String("y"c, 5000) & "end")
        Dim z As New Zip()
        Dim erMsg As String = ""
        Assert.True(z.CompressBZIP(erMsg, source), erMsg)
        ' Moving the source aside lets the check see that decompressing the .bz file recreates
        ' a.txt at its old path.
        File.Move(source, source & ".orig")
        Assert.True(z.DeCompressBZIP(erMsg, source & ".bz", "a.txt.bz"), erMsg)
        Assert.Equal(File.ReadAllText(source & ".orig"), File.ReadAllText(source))
    End Sub

    <Theory>
    <InlineData(True, "https://host/api")>
    <InlineData(False, "http://host/api")>
    Public Sub MigrateFileSetting_CopiesValueIntoDestinationKey(forceHTTPS As Boolean, expected As String)
        Dim src As String = Path.Combine(mDir, "old.config")
        Dim dest As String = Path.Combine(mDir, "new.config")
        File.WriteAllLines(src, {"<appSettings>", "  <add key=""ApiUrl"" value=""http://host/api"" />", "</appSettings>"})
        File.WriteAllLines(dest, {"<appSettings>", "  <add key=""APIServiceUrl"" value=""old"" />", "  <add key=""Other"" value=""keep"" />", "</appSettings>"})
        Dim erMsg As String = ""
        ' The source key is matched regardless of case, so "apiurl" finds ApiUrl, and forceHTTPS
        ' turns the copied http URL into https.
        Assert.True(New MigrateConfigFileSetting().MigrateFileSetting(src, dest, "apiurl", "APIServiceUrl", forceHTTPS, erMsg), erMsg)
        Dim lines = File.ReadAllLines(dest)
        Assert.Equal("  <add key=""APIServiceUrl"" value=""" & expected & """ />", lines(1))
        Assert.Equal("  <add key=""Other"" value=""keep"" />", lines(2))
        ' The other key's line stays as it was, and no .new work file is left behind.
        Assert.False(File.Exists(dest & ".new"))
        Assert.False(New MigrateConfigFileSetting().MigrateFileSetting(src, Path.Combine(mDir, "none"), "a", "b", False, erMsg))
        Assert.Equal("one or both files are missing", erMsg)
    End Sub

    <Fact>
    Public Sub InsertSection_AddsLocationBlockOnce()
        Dim file As String = Path.Combine(mDir, "web.config")
        IO.File.WriteAllLines(file, {"<configuration>", "  <appSettings>", "  </appSettings>", "</configuration>"})
        Dim erMsg As String = ""
        Dim m As New MigrateConfigFileSetting()
        Assert.True(m.InsertSection(file, erMsg), erMsg)
        Dim once As String = IO.File.ReadAllText(file)
        ' Running InsertSection a second time leaves the file text exactly as the first run left
        ' it.
        Assert.True(m.InsertSection(file, erMsg), erMsg)
        Assert.Equal(once, IO.File.ReadAllText(file))
        Dim lines = IO.File.ReadAllLines(file)
        ' After the first run the location block starts on the third line, and the original
        ' appSettings line has moved down to the tenth.
        Assert.Equal("   <location path=""app"">", lines(2))
        Assert.Equal("  <appSettings>", lines(9))
    End Sub

End Class
