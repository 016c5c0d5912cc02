' Wraps the AutoUpdater.NET library in two steps. The constructor runs a synchronous check and
' keeps its result, which the version and mandatory properties then read. Update runs a second
' check whose handler asks the user, builds the installer arguments and launches the download.
' Each step attaches its own handler to the library's shared CheckForUpdateEvent only for the
' length of one Start call, so one step's handler never receives the other's results. Each
' instance has one session id and a support reference derived from it; both go into installer
' arguments, log entries and the elevation message, so one attempt can be traced across all three.
Imports AutoUpdaterDotNET
Imports System.ComponentModel
Imports System.Net
Imports System.Text

Public Class AutoUpdaterWrapper

    ''' <summary>
    ''' Holds the result of the constructor's check. The constructor throws if this stays Nothing,
    ''' so the properties that read it can assume it is set.
    ''' </summary>
    Private _updateInfo As UpdateInfoEventArgs
    Private _updateInProgress As Boolean
    Private _Url As String
    ''' <summary>
    ''' Win32 error code compared with Win32Exception.NativeErrorCode in the update handler. A
    ''' launch that fails with this code is logged as update.elevation.denied instead of as a
    ''' general launch failure.
    ''' </summary>
    Private Const ErrorCancelled As Integer = 1223

    Private _InstallerLogPath As String = String.Empty
    Private _UpdateSessionId As String = Guid.NewGuid().ToString("N")
    ''' <summary>
    ''' Field initializers run in declaration order, so _UpdateSessionId is already set here. If
    ''' this line moved above it, BuildSupportReference would receive Nothing and every instance
    ''' would get the same reference from the empty-string path.
    ''' </summary>
    Private _SupportReference As String = BuildSupportReference(UpdateSessionId)
    Private _CustomerId As String = String.Empty
    Private _UserId As String = String.Empty

    Public ReadOnly Property IsUpdateAvailable As Boolean
        Get
            Return _updateInfo.IsUpdateAvailable
        End Get
    End Property

    Public ReadOnly Property LatestVersionNumber As String
        Get
            Return _updateInfo.CurrentVersion
        End Get
    End Property

    Public ReadOnly Property InstalledVersionNumber As String
        Get
            Return _updateInfo.InstalledVersion.ToString()
        End Get
    End Property

    ''' <summary>
    ''' The setter writes into the stored check result. The update handler copies this value onto
    ''' the fresh result, so setting it before Update decides which prompt and which cancel branch
    ''' are used.
    ''' </summary>
    Public Property IsMandatory As Boolean
        Get
            Return _updateInfo.Mandatory.Value
        End Get
        Set(value As Boolean)
            _updateInfo.Mandatory.Value = value
        End Set
    End Property

    Public ReadOnly Property Url As String
        Get
            Return _Url
        End Get
    End Property

    Public Property UpdateInProgress As Boolean
        Get
            Return _updateInProgress
        End Get
        Private Set(value As Boolean)
            _updateInProgress = value
        End Set
    End Property

    Public Property InstallerLogPath As String
        Get
            Return _InstallerLogPath
        End Get
        Set(value As String)
            _InstallerLogPath = value
        End Set
    End Property

    Public ReadOnly Property UpdateSessionId As String
        Get
            Return _UpdateSessionId
        End Get
    End Property

    Public ReadOnly Property SupportReference As String
        Get
            Return _SupportReference
        End Get
    End Property

    ''' <summary>
    ''' Hashes the session id into a 31-bit value, then emits eight characters from a 30-character
    ''' alphabet with a dash after the fourth. The result has the form XXXX-XXXX and is the same
    ''' every time for the same id.
    ''' </summary>
    Private Shared Function BuildSupportReference(sessionId As String) As String
        Dim hash As Integer = 17
        For Each ch As Char In If(sessionId, String.Empty)
            ' The multiply is done in Long and masked to 31 bits, so CInt never overflows and hash
            ' stays non-negative, which keeps the Mod result a valid index.
            hash = CInt(((hash * 31& + AscW(ch)) And 2147483647&))
        Next
        Dim sb As New StringBuilder()
        For i As Integer = 0 To 7
            If i = 4 Then
                sb.Append("-"c)
            End If
            ' Example: if hash is 100, then 100 Mod 30 = 10 picks index 10, which is L. For i = 0
            ' the next step makes hash 100 \ 30 + 0 + 13 = 16.
            sb.Append("ABCDEFGHJKLMNPQRTUVWXYZ2346789"(hash Mod "ABCDEFGHJKLMNPQRTUVWXYZ2346789".Length))
            ' Adding i * 7919 + 13 keeps later characters varying after integer division has
            ' shrunk hash toward zero. With i at most 7, the sum stays well inside Integer range.
            hash = hash \ "ABCDEFGHJKLMNPQRTUVWXYZ2346789".Length + (i * 7919) + 13
        Next
        Return sb.ToString()
    End Function

    Public Property CustomerId As String
        Get
            Return _CustomerId
        End Get
        Set(value As String)
            _CustomerId = value
        End Set
    End Property

    Public Property UserId As String
        Get
            Return _UserId
        End Get
        Set(value As String)
            _UserId = value
        End Set
    End Property

    ''' <summary>
    ''' Called only after DownloadUpdate reports that the installer was launched. InstalledVersion
    ''' is null-checked but args itself is not; any exception from this is swallowed by the catch.
    ''' </summary>
    Private Sub LogUpdateStarted(args As UpdateInfoEventArgs)
        Try
            LoggingService.LogService.GetLogger(GetType(AutoUpdaterWrapper), Nothing) _
                .ForContext("eventName", "update.started") _
                .ForContext("UpdateSessionId", UpdateSessionId) _
                .ForContext("SupportReference", SupportReference) _
                .ForContext("UpdateCustomerId", CustomerId) _
                .ForContext("UpdateUserId", UserId) _
                .ForContext("FromVersion", args.InstalledVersion?.ToString()) _
                .ForContext("ToVersion", args.CurrentVersion) _
                .Information("Update started")
        Catch ex As Exception
            ' Never let logging affect update flow.
        End Try
    End Sub

    Private Sub LogUpdateFailed(eventName As String, args As UpdateInfoEventArgs, ex As Exception)
        Try
            ' Unlike the started event, this adds environment and installer details, including at
            ' most the last 8000 characters of the installer log. It also tolerates args being
            ' Nothing.
            Dim failureLogger As Serilog.ILogger = LoggingService.LogService.GetLogger(GetType(AutoUpdaterWrapper), Nothing) _
                .ForContext("eventName", eventName) _
                .ForContext("UpdateSessionId", UpdateSessionId) _
                .ForContext("SupportReference", SupportReference) _
                .ForContext("UpdateCustomerId", CustomerId) _
                .ForContext("UpdateUserId", UserId) _
                .ForContext("FromVersion", args?.InstalledVersion?.ToString()) _
                .ForContext("ToVersion", args?.CurrentVersion) _
                .ForContext("Is64BitOperatingSystem", Environment.Is64BitOperatingSystem) _
                .ForContext("IsElevated", IsProcessElevated()) _
                .ForContext("UpdateUrl", Url) _
                .ForContext("DownloadUrl", args?.DownloadURL) _
                .ForContext("InstallerArgs", args?.InstallerArgs) _
                .ForContext("InstallerLogPath", InstallerLogPath) _
                .ForContext("InstallerLogTail", ReadInstallerLogTail())
            ' ex is Nothing when the failure is inferred from the installer log instead of being
            ' thrown, so the overload without an exception is used.
            If ex Is Nothing Then
                failureLogger.Error("Update failed: {eventName}", eventName)
            Else
                failureLogger.Error(ex, "Update failed: {eventName}", eventName)
            End If
        Catch
            ' Never let logging affect update flow.
        End Try
    End Sub

    ''' <summary>
    ''' Any failure while reading the Windows identity yields False, so the log field reports the
    ''' process as not elevated instead of throwing.
    ''' </summary>
    Private Shared Function IsProcessElevated() As Boolean
        Try
            Using identity = System.Security.Principal.WindowsIdentity.GetCurrent()
                Dim principal = New System.Security.Principal.WindowsPrincipal(identity)
                Return principal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator)
            End Using
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False when no log path was assigned, which happens for non-.exe payloads, and also
    ''' on a read error. Returns True when the log file is missing. Returns True when the log shows
    ''' the elevated engine being launched but has no "Apply complete" marker.
    ''' </summary>
    Private Function LooksLikeElevationFailure() As Boolean
        If String.IsNullOrEmpty(InstallerLogPath) Then Return False
        Try
            If Not System.IO.File.Exists(InstallerLogPath) Then Return True
            Dim logContent As String = System.IO.File.ReadAllText(InstallerLogPath)
            Return logContent.IndexOf("Launching elevated engine process", System.StringComparison.OrdinalIgnoreCase) >= 0 _
                AndAlso logContent.IndexOf("Apply complete", System.StringComparison.OrdinalIgnoreCase) < 0
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns an empty string when there is no path, no file or a read error. Example: a
    ''' 10000-character log gives Substring(2000), which is its last 8000 characters.
    ''' </summary>
    Private Function ReadInstallerLogTail() As String
        Try
            If String.IsNullOrEmpty(InstallerLogPath) OrElse Not System.IO.File.Exists(InstallerLogPath) Then
                Return String.Empty
            End If
            Dim content As String = System.IO.File.ReadAllText(InstallerLogPath)
            Const MaxTailChars As Integer = 8000
            If content.Length <= MaxTailChars Then Return content
            Return content.Substring(content.Length - MaxTailChars)
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Placed under the common application data folder, so the log location does not depend on
    ''' which user runs the update.
    ''' </summary>
    Public Shared ReadOnly Property InstallerLogFolder As String
        Get
            Return System.IO.Path.Combine(
                Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                "Caliber",
                "Logs")
        End Get
    End Property

    ''' <summary>
    ''' Null or blank URLs give False. The .exe test ignores case, so setup.EXE?v=2 counts as a
    ''' bundle.
    ''' </summary>
    Private Shared Function IsBundlePayload(downloadUrl As String) As Boolean
        If String.IsNullOrWhiteSpace(downloadUrl) Then Return False
        Dim path = downloadUrl.Trim()
        Dim qIndex = path.IndexOf("?"c)
        If qIndex >= 0 Then path = path.Substring(0, qIndex)
        Return path.EndsWith(".exe", System.StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Falls back to the temp folder if the log folder cannot be created. The UTC timestamp plus a
    ''' new GUID makes each returned file name unique per call.
    ''' </summary>
    Private Shared Function BuildInstallerLogPath() As String
        Dim target As String = InstallerLogFolder
        Try
            System.IO.Directory.CreateDirectory(target)
        Catch
            target = System.IO.Path.GetTempPath()
        End Try
        Return System.IO.Path.Combine(
            target,
            String.Format("caliber-update-{0:yyyyMMdd-HHmmss}-{1:N}.log", System.DateTime.UtcNow, Guid.NewGuid()))
    End Function

    Public Sub New(url As String)
        _Url = url

        ' These are shared library settings. Synchronous makes Start raise CheckForUpdateEvent
        ' before it returns, which is why the handler can be removed right afterwards and
        ' _updateInfo checked once Start returns.
        AutoUpdater.ReportErrors = True
        AutoUpdater.Synchronous = True
        AddHandler AutoUpdater.CheckForUpdateEvent, AddressOf AutoUpdater_OnCheckForUpdate
        AutoUpdater.Start(url)
        RemoveHandler AutoUpdater.CheckForUpdateEvent, AddressOf AutoUpdater_OnCheckForUpdate

        ' Nothing here means the handler never stored a result, so the object would be unusable; a
        ' WebException is thrown instead.
        If _updateInfo Is Nothing Then
            Throw New WebException("Error downloading update information from Caliber. If this error persists please contact Caliber support.")

        End If
    End Sub

    Private Sub AutoUpdater_OnCheckForUpdate(args As UpdateInfoEventArgs)

        ' A failed check is thrown instead of stored, so _updateInfo is only ever set from an
        ' error-free result.
        If args.Error IsNot Nothing Then
            Throw args.Error
        End If

        _updateInfo = args

    End Sub

    ''' <summary>
    ''' Runs a second check instead of reusing _updateInfo. It relies on the synchronous setting
    ''' made in the constructor, so the handler needs to be attached only while Start runs.
    ''' </summary>
    Public Sub Update()
        AddHandler AutoUpdater.CheckForUpdateEvent, AddressOf AutoUpdater_OnUpdate
        AutoUpdater.Start(Url)
        RemoveHandler AutoUpdater.CheckForUpdateEvent, AddressOf AutoUpdater_OnUpdate

    End Sub

    Private Sub AutoUpdater_OnUpdate(args As UpdateInfoEventArgs)
        ' Carries the mandatory flag from the constructor's check, or a value set through
        ' IsMandatory, onto this fresh result.
        args.Mandatory.Value = IsMandatory

        If args.Error Is Nothing Then
            If args.IsUpdateAvailable Then
                Dim answer As DialogResult
                If args.Mandatory.Value Then
                    answer =
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("There is a new version {0} available. You are using version {1}. This is a required update. Press Ok to begin updating the application.", args.CurrentVersion, args.InstalledVersion), "Update Available",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    answer =
                        DevExpress.XtraEditors.XtraMessageBox.Show(String.Format("There is a new version {0} available. You are using version {1}. Do you want to update the application now?.", args.CurrentVersion, args.InstalledVersion), "Update Available",
                            MessageBoxButtons.YesNo, MessageBoxIcon.Information)
                End If

                ' OK can come only from the mandatory prompt and Yes only from the optional one.
                ' No on the optional prompt skips the update without any further message.
                If answer = DialogResult.OK Or answer = DialogResult.Yes Then
                    UpdateInProgress = True
                    AutoUpdater.RunUpdateAsAdmin = False

                    Dim appLocation As String = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

                    ' Appends the quoted folder of the running assembly, so the installer targets
                    ' the current install location.
                    args.InstallerArgs += String.Format(" INSTALLFOLDER={0}{1}{2}", ControlChars.Quote, appLocation, ControlChars.Quote)

                    ' Only .exe payloads get the log and session arguments. The query string is
                    ' removed first, so .../setup.exe?x=1 counts and .../setup.pelravel does not.
                    ' InstallerLogPath is assigned only here.
                    If IsBundlePayload(args.DownloadURL) Then
                        InstallerLogPath = BuildInstallerLogPath()
                        args.InstallerArgs += String.Format(" -passive -norestart -log {0}{1}{2}", ControlChars.Quote, InstallerLogPath, ControlChars.Quote)
                        args.InstallerArgs += String.Format(" CALIBERUPDATESESSIONID={0}{1}{2}", ControlChars.Quote, UpdateSessionId, ControlChars.Quote)
                        args.InstallerArgs += String.Format(" CALIBERSUPPORTREF={0}{1}{2}", ControlChars.Quote, SupportReference, ControlChars.Quote)
                        If Not String.IsNullOrWhiteSpace(CustomerId) Then
                            args.InstallerArgs += String.Format(" CALIBERCUSTOMERID={0}{1}{2}", ControlChars.Quote, CustomerId, ControlChars.Quote)
                        End If
                        If Not String.IsNullOrWhiteSpace(UserId) Then
                            args.InstallerArgs += String.Format(" CALIBERUSERID={0}{1}{2}", ControlChars.Quote, UserId, ControlChars.Quote)
                        End If
                    End If

                    Dim downloadLaunched As Boolean

                    ' The filtered Win32Exception catch must stay before the general one;
                    ' otherwise a cancelled elevation would be logged as update.launch.failed.
                    ' Both catches clear UpdateInProgress and leave before the branches below.
                    Try
                        downloadLaunched = AutoUpdater.DownloadUpdate(args)
                    Catch ex As Win32Exception When ex.NativeErrorCode = ErrorCancelled
                        UpdateInProgress = False
                        LogUpdateFailed("update.elevation.denied", args, ex)
                        Exit Sub
                    Catch ex As Exception
                        UpdateInProgress = False
                        LogUpdateFailed("update.launch.failed", args, ex)
                        Exit Sub
                    End Try

                    ' On success the attempt state is cleared and the start is logged, while
                    ' UpdateInProgress stays True.
                    If downloadLaunched Then
                        UpdateAttemptState.Clear()
                        LogUpdateStarted(args)
                    Else
                        UpdateInProgress = False
                        ' A suspected elevation failure records the failed version and shows the
                        ' support reference. Otherwise, an optional update is only reported as
                        ' cancelled, while a mandatory one shuts down the logger and exits the
                        ' process with code 0.
                        If LooksLikeElevationFailure() Then
                            LogUpdateFailed("update.elevation.denied", args, Nothing)
                            UpdateAttemptState.RecordFailure(args.CurrentVersion)
                            DevExpress.XtraEditors.XtraMessageBox.Show(
                                "Caliber could not be updated because installing software on this computer needs an administrator." & vbCrLf & vbCrLf &
                                "Caliber will keep working normally on the current version and will try again next time it starts. If this keeps happening, please contact your IT team or Caliber Support and give them reference " & SupportReference & ".",
                                "Update Postponed", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ElseIf Not args.Mandatory.Value Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(
                                "The update has been cancelled. However, Caliber will update automatically the next time you restart it.",
                                "Update Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Else
                            DevExpress.XtraEditors.XtraMessageBox.Show(
                                "This update is required. Caliber will close now and the update will begin automatically the next time it starts.",
                                "Update Cancelled", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            LoggingService.LogService.ShutDownLogger()
                            Environment.Exit(0)
                        End If
                    End If
                End If
            End If

        Else
            ' A WebException gets a connection message. Any other error shows its own message,
            ' with its type name as the caption.
            If TypeOf args.Error Is WebException Then
                DevExpress.XtraEditors.XtraMessageBox.Show(
                    "There was a problem connection to the update server. Please check your internet connection and try again.", "Update Check Failed",
                    MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show(args.Error.Message, args.Error.GetType().ToString(), MessageBoxButtons.OK,
                    MessageBoxIcon.Stop)
            End If
        End If
    End Sub
End Class
