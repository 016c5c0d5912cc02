' Holds the program-wide shared state: one lazily created Data instance, one cached AlertEngine
' and the user's AP options, plus a few UI helpers. Because mDT is declared WithEvents, whichever
' Data object sits in it has its GLEntriesPosted event routed to the handler here, which turns
' each posting into an alert. KillDT disposes and clears the instance so the next DT access builds
' a fresh one.
Imports CaliberData
Imports Alerts

Module Globals

    Public WithEvents mDT As Data
    Public Property DT As Data
        Get
            ' Assigning mDT also hooks the event handler below to the new object.
            If mDT Is Nothing Then mDT = New Data
            Return mDT
        End Get
        Set(value As Data)
            mDT = value
        End Set
    End Property
    ''' <summary>
    ''' Only mDT is touched, so calling it when no instance exists does nothing; failures are logged
    ''' and rethrown, and the elapsed time is logged either way.
    ''' </summary>
    Public Sub KillDT()
        LoggingService.MethodTimeLogger.Enter()
        Dim _Watch = Stopwatch.StartNew
        Try
            If mDT IsNot Nothing Then
                mDT.Dispose()
                mDT = Nothing
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _Watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _Watch.ElapsedMilliseconds)
        End Try
    End Sub

    Public fMain As frmInvoiceEntry
    Private gAlertEngine As AlertEngine
    ''' <summary>
    ''' ldt is read only on the first call; later calls return the cached engine even if a different
    ''' Data object is passed.
    ''' </summary>
    Public ReadOnly Property AlertEngine(ldt As Data) As AlertEngine
        Get
            If gAlertEngine Is Nothing Then gAlertEngine = New AlertEngine(ldt.ConnectionString, ldt.URL, ldt.ConnectionType)
            Return gAlertEngine
        End Get
    End Property
    Private Sub DT_GLEntriesPosted(AccountID As Integer, Amount As Decimal) Handles mDT.GLEntriesPosted
        LoggingService.MethodTimeLogger.Enter(AccountID, Amount)
        Dim _Watch = Stopwatch.StartNew
        Try
            ' Shares the same cache as the AlertEngine property, so the engine is built from
            ' whichever Data object asks first.
            If gAlertEngine Is Nothing Then gAlertEngine = New AlertEngine(Globals.mDT.ConnectionString, Globals.mDT.URL, Globals.mDT.ConnectionType)

            ' Each posting yields one alert dated today, carrying the account as a parameter and
            ' the posted amount.
            Dim newAlert As New Alert
            newAlert.AlertDate = Date.Today
            newAlert.AlertEventType = AlmeVo.Enums.AlertEventTypes.ProcessGLEntriesPosted
            newAlert.AlertParameters.Add(New Alerts.AlertExecuteParameter("AccountID", AccountID))
            newAlert.Amount = Amount
            gAlertEngine.ProcessAlert(newAlert,
                                     False)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            _Watch.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, _Watch.ElapsedMilliseconds)
        End Try
    End Sub

    Public Property APUserOptions() As APOptions
        Get
            ' Load runs once, when the options object is first created; assigning through the
            ' setter skips it.
            If mAPOptions Is Nothing Then mAPOptions = New APOptions : mAPOptions.Load()
            Return mAPOptions
        End Get
        Set(ByVal value As APOptions)
            mAPOptions = value
        End Set
    End Property
    Private mAPOptions As APOptions = Nothing

    Public DivisionNodeBackColor As System.Drawing.Color = Drawing.Color.Green
    ''' <summary>
    ''' Both paths end in a backslash so callers can append a file name directly.
    ''' </summary>
    Public gUserSettingsPath As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Caliber" & "\"
    Public gPrimaryAppPath As String = Application.StartupPath & "\"

    ' The shared helpers the forms call through this module.
    Public Function MessageBox_THREADSAFE(owner As Control, message As String, Optional title As String = "Information", Optional buttons As MessageBoxButtons = MessageBoxButtons.OK, Optional icon As MessageBoxIcon = MessageBoxIcon.Information) As DialogResult
        Return Common_Objects.Globals.MessageBox_THREADSAFE(owner, message, title, buttons, icon)
    End Function

    Public ReadOnly Property Favicon As System.Drawing.Icon
        Get
            Return SharedObjects.Globals.Favicon
        End Get
    End Property
End Module
