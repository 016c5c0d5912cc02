Option Explicit On

Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_UnhandledException(sender As Object, e As Global.Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            Try
                Dim exitApplication As Boolean = Common_Objects.CentralErrorHandler.HandleUnhandledException(e.Exception, "MyApplication.UnhandledException", True)
                e.ExitApplication = Not exitApplication
            Catch ex As Exception
                Try
                    ' Logging failures are swallowed so nothing escapes this handler.
                    LoggingService.LogService.GetLogger(Me.GetType, Nothing).ForContext("MethodName", Reflection.MethodBase.GetCurrentMethod, False).Error(ex, "Error in Unhandled Exception")
                Catch
                End Try
            End Try
        End Sub

        ' Initialize SSO variables from the launch command line before any splash screen paints.
        ' My.Application.Run(args) fires OnInitialize from inside Run itself, prior to the
        ' startup-form construction and splash display, so frmMain (and the splash) start
        ' with the correct SSO state. The WebView2 user-data folder is also set here.
        Protected Overrides Function OnInitialize(commandLineArgs As System.Collections.ObjectModel.ReadOnlyCollection(Of String)) As Boolean
            Try
                ' Process-level variables are inherited by WebView2 browser processes, so this
                ' must run before any form creates a WebView2 control; failure here is ignored.
                Environment.SetEnvironmentVariable("WEBVIEW2_USER_DATA_FOLDER", SharedObjects.Globals.WebView2UserDataFolder())
            Catch
                ' Best-effort: if the env var cannot be set (e.g. running under tests with restricted permissions), continue with the default behaviour.
            End Try

            ' If Parse throws, the SSO globals stay at these no-token values.
            gSSOTokenFound = False
            gSSOAccessToken = ""
            gSSORefreshToken = ""

            Dim sso = CaliberData.SsoDeepLink.Parse(commandLineArgs)
            gSSOTokenFound = sso.TokenFound
            gSSOAccessToken = sso.AccessToken
            gSSORefreshToken = sso.RefreshToken
            ' Must be set before MyBase.OnInitialize, which shows the splash screen; this keeps it
            ' up at least 1000 ms.
            MinimumSplashScreenDisplayTime = 1000
            Return MyBase.OnInitialize(commandLineArgs)
        End Function

        Protected Overrides Function OnStartup(eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) As Boolean
            ' Disable DevExpress threading problem detection to allow background threading
            DevExpress.Data.CurrencyDataController.DisableThreadingProblemsDetection = True

            ' Initialize Serilog logging.
            Try
                LoggingService.LogService.InitSerilog(Globals.gVersion)
            Catch ex As Exception
                ' Logging setup either way, so the handlers wired below always have a logger.
                LoggingService.LogService.InitFallback(Globals.gVersion, ex)
            End Try

            ' Wire up global exception handlers after Serilog is initialized so that
            ' any exception handler calls can safely log and report.
            AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf OnAppDomainUnhandledException
            AddHandler TaskScheduler.UnobservedTaskException, AddressOf OnUnobservedTaskException

            Return MyBase.OnStartup(eventArgs)
        End Function

        Protected Overrides Sub OnShutdown()
            LoggingService.LogService.ShutDownLogger()
            MyBase.OnShutdown()
        End Sub

        Private Sub OnAppDomainUnhandledException(sender As Object, e As UnhandledExceptionEventArgs)
            ' Handles exceptions on non-UI / non-task threads (e.g. background Thread instances)
            ' that escape without a structured try/catch. The CLR makes no guarantee about running
            ' code after this handler returns for most non-UI exceptions; this wiring primarily
            ' ensures the exception is captured in the log file before the runtime may terminate.
            Dim ex As Exception = TryCast(e.ExceptionObject, Exception)
            If ex Is Nothing Then
                ' Thrown objects that are not Exception instances are wrapped so the central
                ' handler always receives an Exception.
                ex = New Exception("Non-CLS exception: " & (If(e.ExceptionObject?.ToString(), "unknown")))
            End If
            Common_Objects.CentralErrorHandler.HandleUnhandledException(ex, "AppDomain.UnhandledException", True)
        End Sub

        Private Sub OnUnobservedTaskException(sender As Object, e As UnobservedTaskExceptionEventArgs)
            ' Marks the exception observed so the CLR does not also terminate the process.
            e.SetObserved()
            ' The third argument is True only while at least one form is open; this event can fire
            ' on the finalizer thread after every window has closed.
            Common_Objects.CentralErrorHandler.HandleUnhandledException(e.Exception, "TaskScheduler.UnobservedTaskException", System.Windows.Forms.Application.OpenForms.Count > 0)
        End Sub
    End Class

End Namespace
