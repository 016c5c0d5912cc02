Imports Xunit

' The program's start command (bash 005_Caliber/start.sh): the stand-in services it starts end with the program.
<Trait("Needs", "services")>
Public Class StartScriptTests

    ' The program's run under Xvfb is stood for by an xvfb-run (first on the PATH) that notes the process ids the services
    ' left in services.pids and ends, as the program does when it is closed; each of those processes is gone after start.sh.
    <Fact>
    Public Sub StartScript_EndsItsServicesWithTheProgram()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(root, "005_Caliber/start.sh"))
            root = IO.Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "start-script-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "bin"))
        Dim fake As String = IO.Path.Combine(dir, "bin/xvfb-run")
        IO.File.WriteAllText(fake, "#!/bin/sh" & vbLf & "cp ""$XDG_CONFIG_HOME/Caliber/services.pids"" """ & dir & "/seen""" & vbLf)
        Process.Start("chmod", "+x " & fake).WaitForExit()
        Dim info As New ProcessStartInfo("bash", IO.Path.Combine(root, "005_Caliber/start.sh")) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        info.EnvironmentVariables("PATH") = IO.Path.Combine(dir, "bin") & ":" & Environment.GetEnvironmentVariable("PATH")
        info.EnvironmentVariables("XDG_CONFIG_HOME") = IO.Path.Combine(dir, "config")
        info.EnvironmentVariables.Remove("DISPLAY")
        Using p As Process = Process.Start(info)
            Dim errors = p.StandardError.ReadToEndAsync()
            p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(180000))
            Dim pids = IO.File.ReadAllLines(IO.Path.Combine(dir, "seen")).Where(Function(l) l <> "").Select(Function(l) CInt(l)).ToArray()
            Assert.NotEmpty(pids)
            Dim running = Function() pids.Where(Function(id) IO.File.Exists("/proc/" & id & "/status") AndAlso Not IO.File.ReadAllText("/proc/" & id & "/status").Contains("State:" & vbTab & "Z")).ToArray()
            WaitFor(Function() running().Length = 0)
            Dim left = running()
            For Each id In left
                Process.GetProcessById(id).Kill()
            Next
            Assert.True(left.Length = 0, "still running: " & String.Join(", ", left) & vbLf & errors.Result)
        End Using
        IO.Directory.Delete(dir, True)
    End Sub

    ' A new user at a desktop: the program's run is stood for by a mono (first on the PATH) that notes the display
    ' and the data host Caliber.exe is given. It runs on the user's display, and the program's data object, reading
    ' the connection settings start.sh left that user, logs the sample user in at that data host.
    <Fact>
    Public Sub StartScript_ConnectsANewUserToItsDataHostOnTheirDisplay()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(root, "005_Caliber/start.sh"))
            root = IO.Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "start-script-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "bin"))
        Dim fake As String = IO.Path.Combine(dir, "bin/mono")
        IO.File.WriteAllText(fake, "#!/bin/sh" & vbLf & "[ ""$1"" = Caliber.exe ] && printf '%s\n' ""$DISPLAY"" ""$CALIBER_PGSQL"" > """ & dir & "/seen""" & vbLf)
        Process.Start("chmod", "+x " & fake).WaitForExit()
        Dim info As New ProcessStartInfo("bash", IO.Path.Combine(root, "005_Caliber/start.sh")) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        info.EnvironmentVariables("PATH") = IO.Path.Combine(dir, "bin") & ":" & Environment.GetEnvironmentVariable("PATH")
        info.EnvironmentVariables("XDG_CONFIG_HOME") = IO.Path.Combine(dir, "config")
        info.EnvironmentVariables("DISPLAY") = ":64"
        Using p As Process = Process.Start(info)
            Dim errors = p.StandardError.ReadToEndAsync()
            p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(180000), errors.Result)
        End Using
        ' start.sh made the sample book's database anew, which ended this process's pooled connections to the one before.
        Npgsql.NpgsqlConnection.ClearAllPools()
        Dim seen = IO.File.ReadAllLines(IO.Path.Combine(dir, "seen"))
        Assert.Equal(":64", seen(0))
        ' The program's data object as it starts, in the user's environment.
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Dim config As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME"), pgsql As String = Environment.GetEnvironmentVariable("CALIBER_PGSQL")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", IO.Path.Combine(dir, "config"))
        Environment.SetEnvironmentVariable("CALIBER_PGSQL", seen(1))
        Try
            Dim data As New CaliberData.Data()
            Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", config)
            SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
            Dim er As String = ""
            Assert.True(data.Login(er), er)
        Finally
            Environment.SetEnvironmentVariable("CALIBER_PGSQL", pgsql)
        End Try
        IO.Directory.Delete(dir, True)
    End Sub

End Class
