' Centralized error handling for Caliber.
' Shows the error info in a crash dialog, then relaunches the app and closes the
' current instance, so the UI thread is never left in an unknown state.
Option Strict On
Option Explicit On

Imports System.Data.OleDb
Imports CaliberData
Imports Caliber.Exceptions


Public Module CentralErrorHandler

    ' -------------------------------------------------------------------------
    ' MAIN ENTRY POINT: Handle unhandled exceptions with restart dialog
    ' -------------------------------------------------------------------------
    Public Function HandleUnhandledException(ex As Exception, Optional sSource As String = "", Optional bShowDialog As Boolean = True) As Boolean
        ' Returns True when the caller can carry on without a dialog. Returns False once the
        ' dialog path was taken, whether or not a restart followed.
        If ex Is Nothing Then
            Return True
        ElseIf TypeOf ex Is UserCanceledException Then
            LogException(ex, sSource, False)
            Return True
        End If
        LogException(ex, sSource, True)

        If bShowDialog Then
            ' The check runs before the dialog so the dialog can say whether a restart will
            ' follow.
            Dim bLooksLikeCrashRestartLoop = RecentCrashRestartDetected()
            ShowErrorDialog(ex, Not bLooksLikeCrashRestartLoop)

            If bLooksLikeCrashRestartLoop Then
                Try
                    LoggingService.LogService.GetLogger(GetType(CentralErrorHandler)).ForContext("eventName", "CrashRestartSuppressed").Error("Caliber crashed again within {MaxAgeSeconds}s of a crash restart - not relaunching", CrashRestartMarkerMaxAgeSeconds)
                Catch
                End Try
                Try
                    LoggingService.LogService.ShutDownLogger()
                Catch
                End Try
                ' Logging is shut down, but this process is not exited here. The caller decides
                ' what happens next.
                Return False
            End If

            RestartApplication()
            Return False
        End If
        Return True
    End Function

    ' -------------------------------------------------------------------------
    ' Crash-restart loop guard
    ' -------------------------------------------------------------------------
    Private Const CrashRestartMarkerMaxAgeSeconds As Integer = 90

    Private Function CrashRestartMarkerPath() As String
        ' The marker lives in the per-user roaming AppData folder, so each user has their own loop
        ' guard.
        Dim dir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Caliber")
        Return IO.Path.Combine(dir, "crash-restart.marker")
    End Function

    Private Function RecentCrashRestartDetected() As Boolean
        Try
            Dim sPath = CrashRestartMarkerPath()
            If Not IO.File.Exists(sPath) Then Return False
            Dim dtWritten = IO.File.GetLastWriteTimeUtc(sPath)
            ' The file's write time is compared in UTC. A marker written 60 s ago counts as a
            ' loop; one written 120 s ago does not.
            Return (DateTime.UtcNow - dtWritten).TotalSeconds < CrashRestartMarkerMaxAgeSeconds
        Catch
            ' If the marker can't be read, the crash is treated as a first crash, so a restart
            ' still happens.
            Return False
        End Try
    End Function

    Private Sub TouchCrashRestartMarker()
        Try
            Dim sPath = CrashRestartMarkerPath()
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sPath))
            ' Only the file's write time is checked. The timestamp text is for a person reading
            ' the file.
            IO.File.WriteAllText(sPath, DateTime.UtcNow.ToString("o"))
        Catch
            ' Marker is best-effort only
        End Try
    End Sub

    ''' <summary>
    ''' Deleting the marker lets the next crash restart the program again.
    ''' </summary>
    Public Sub ClearCrashRestartMarker()
        Try
            Dim sPath = CrashRestartMarkerPath()
            If IO.File.Exists(sPath) Then IO.File.Delete(sPath)
        Catch
        End Try
    End Sub

    ' -------------------------------------------------------------------------
    ' Show crash dialog — invokes on UI thread if needed
    ' -------------------------------------------------------------------------
    Private Function ShowErrorDialog(ex As Exception, Optional bWillRestart As Boolean = True) As Boolean
        Try
            Dim dlgOwner As System.Windows.Forms.Form = Nothing
            ' The first open form becomes the owner. With no forms open, the dialog is shown
            ' without an owner.
            If System.Windows.Forms.Application.OpenForms.Count > 0 Then
                dlgOwner = System.Windows.Forms.Application.OpenForms(0)
            End If

            ' If cross-thread, invoke on current UI thread
            If dlgOwner IsNot Nothing AndAlso dlgOwner.InvokeRequired Then
                ' Invoke blocks until the dialog closes on the UI thread.
                Return CBool(dlgOwner.Invoke(New Func(Of Boolean)(Function() ShowDialogOnUIThread(ex, dlgOwner, bWillRestart))))
            End If

            Return ShowDialogOnUIThread(ex, dlgOwner, bWillRestart)
        Catch
            Return True
        End Try
    End Function

    ' -------------------------------------------------------------------------
    ' Show dialog on UI thread — returns True if user clicked Continue.
    ' -------------------------------------------------------------------------
    Private Function ShowDialogOnUIThread(ex As Exception, owner As System.Windows.Forms.IWin32Window, bWillRestart As Boolean) As Boolean
        Dim result As System.Windows.Forms.DialogResult
        Using dlg As New frmErrorWeb(ex, True, bWillRestart)
            result = dlg.ShowDialog(owner)
        End Using

        ' Hide the owner form once the dialog has closed
        Try
            Dim f As System.Windows.Forms.Form = TryCast(owner, System.Windows.Forms.Form)
            ' Hides the main window so it doesn't linger while the process restarts.
            If f IsNot Nothing AndAlso bWillRestart Then f.Hide()
        Catch
        End Try

        Return result = System.Windows.Forms.DialogResult.OK
    End Function

    ' -------------------------------------------------------------------------
    ' Restart the application
    ' -------------------------------------------------------------------------
    Private Sub RestartApplication()
        ' Log restart attempt (best effort)
        Try
            LoggingService.LogService.GetLogger(GetType(CentralErrorHandler)).ForContext("eventName", "CrashRestart").Information("Restarting Caliber after the crash dialog closed")
        Catch
        End Try

        Try
            ' Environment.Exit ends the process right after the spawn, so logging is closed first.
            LoggingService.LogService.ShutDownLogger()
        Catch
        End Try

        ' Record crash-restart marker (lets a crash right after the restart be detected)
        TouchCrashRestartMarker()

        ' Release the single-instance mutex before spawning the new process,
        ' otherwise our own mutex blocks the new instance's startup check.
        Try
            UtilityClasses.SingleInstanceHandler.Release()
        Catch
        End Try

        ' Spawn a fresh instance of Caliber and hand it our PID.
        Try
            ' The new instance receives this process's ID in its arguments.
            Process.Start(System.Windows.Forms.Application.ExecutablePath, CaliberData.CrashRestartArgs.Build(Process.GetCurrentProcess().Id))
        Catch
            ' If we can't restart, keep this instance running
            ShowOwnerFormAgain()
            Return
        End Try

        ' Exit this instance immediately — new instance is already launching.
        Environment.Exit(1)
    End Sub

    Private Sub ShowOwnerFormAgain()
        Try
            If System.Windows.Forms.Application.OpenForms.Count > 0 Then
                Dim f As System.Windows.Forms.Form = System.Windows.Forms.Application.OpenForms(0)
                If f.InvokeRequired Then f.Invoke(New Action(AddressOf f.Show)) Else f.Show()
            End If
        Catch
        End Try
    End Sub

    ' -------------------------------------------------------------------------
    ' Log exception to ErrorRepository + Serilog (best-effort, never throws)
    ' -------------------------------------------------------------------------
    Private Sub LogException(ex As Exception, sSource As String, bIsError As Boolean)
        Try
            Dim oLogger = LoggingService.LogService.GetLogger(GetType(CentralErrorHandler))
            If bIsError Then
                oLogger.ForContext("eventName", sSource).Error(ex, "Unhandled Exception")
            Else
                oLogger.ForContext("eventName", sSource).Information("User canceled operation")
            End If
        Catch
        End Try

        ' Only errors go to the error repository. Cancels are logged only to Serilog.
        If bIsError Then
            Try
                Dim ef As New ErrorReporting.Functions
                ef.LogError(ex, sSource, If(SharedObjects.Globals.gUsr Is Nothing, 0, SharedObjects.Globals.gUsr.RefID))
            Catch
            End Try
        End If
    End Sub

End Module
