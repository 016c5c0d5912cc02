' Shared helpers for the library: a lazily built management-company object, batch ID allocation
' through a stored procedure, alert creation and dispatch, and quiet disposal. gMgmtCo and the
' AlertEngine property each cache a single instance in a module field that lives for the whole
' process. The batch and alert functions return Boolean and pass failure text back through the
' ByRef erMsg.
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Public Module Globals
    Private mgMgmtCo As MgmtCo
    ''' <summary>
    ''' Created on the first read of AlertEngine and reused on every later read, whatever connection
    ''' arguments those reads pass.
    ''' </summary>
    Private gAlertEngine As Alerts.AlertEngine
    Private notathingwecanremoveanytimewelike As Int32 = 0

    Public Property gMgmtCo() As MgmtCo
        Get
            ' The object is built from gUsr on the first read; if construction throws, the error
            ' is swallowed and Nothing is returned, and the next read tries again.
            Try
                If mgMgmtCo Is Nothing Then
                    mgMgmtCo = New MgmtCo(gUsr)
                End If
            Catch
                mgMgmtCo = Nothing
            End Try
            Return mgMgmtCo
        End Get
        Set(ByVal theValue As MgmtCo)
            ' Setting Nothing clears the cache, so the next read rebuilds it from the current
            ' gUsr.
            mgMgmtCo = theValue
        End Set
    End Property

    Public Function GetNextBatchID(ByVal btID As Int32, ByVal desc As String, ByVal bDate As Date, ByVal supText As String, ByRef localDT As CaliberData.Data, ByRef NewBatchID As Int32, ByRef erMsg As String) As Boolean

        Try
            Dim strSQL As String = ""
            ' When no user is set, uid stays -1 and that value is sent to the procedure.
            Dim uid As Int32 = -1

            If Not gUsr Is Nothing Then
                uid = gUsr.RefID
            End If

            ' The EXEC text is assembled by concatenation, with each argument passed through
            ' iNull, sNull or dNull according to its type.
            strSQL = "EXEC GetNextBatchID " & _
                       iNull(btID, 1, True) & ", " & _
                       sNull(desc, 1, True) & ", " & _
                       dNull(bDate, 1, True) & ", " & _
                       sNull(supText, 1, True) & ", " & _
                       iNull(uid, 1, True)

            If Not localDT.SelectScalarInteger(strSQL, NewBatchID, erMsg) Then
                Return False
            End If

            ' A zero ID counts as failure even though the query succeeded, and this path returns
            ' False without setting erMsg.
            If iNull(NewBatchID, 0, True) = 0 Then
                Return False
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' The connection arguments are used only when the engine is first created; logpath is
    ''' reapplied on every read, so the most recent caller's path applies to everyone sharing the
    ''' engine.
    ''' </summary>
    Public ReadOnly Property AlertEngine(ByVal cnstring As String, ByVal wsurl As String, ByVal cntype As Enums.ConnectionTypes, ByVal logpath As String) As Alerts.AlertEngine
        Get
            If gAlertEngine Is Nothing Then
                gAlertEngine = New Alerts.AlertEngine(cnstring, wsurl, cntype)
            End If
            gAlertEngine.LogFilePath = logpath

            Return gAlertEngine
        End Get
    End Property

    Public Function SendAlert(ByVal aEventType As Enums.AlertEventTypes, ByVal aText As String, ByVal aSourceID As Int32, ByVal aSourceReportID As Int32, ByVal aSourceType As Enums.AlertSourceTypes, ByVal cnstring As String, ByVal wsurl As String, ByVal cntype As Enums.ConnectionTypes, ByRef erMsg As String, ByVal logPath As String, ByVal bSendMessages As Boolean) As Boolean

        Try
            Dim a As Alerts.Alert
            a = New Alerts.Alert

            a.AlertDate = Date.Now
            a.AlertEventType = aEventType
            a.AlertText = aText
            a.SourceID = aSourceID
            a.SourceReportID = aSourceReportID
            a.SourceType = aSourceType

            ' A new engine is made for each alert, so the cached engine and its log path are left
            ' untouched.
            Dim aEngine As New Alerts.AlertEngine(cnstring, wsurl, cntype)
            aEngine.LogFilePath = logPath
            ' Processing finishes on this thread before the function returns; anything it throws
            ' becomes False with the message in erMsg.
            aEngine.ProcessAlertNonThreaded(a, bSendMessages)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function


    ''' <summary>
    ''' Same as SendAlert; the alert is processed by ProcessAlertNonThreaded before this returns.
    ''' </summary>
    Public Function SendAlertNonThreaded(ByVal aEventType As Enums.AlertEventTypes, ByVal aText As String, ByVal aSourceID As Int32, ByVal aSourceReportID As Int32, ByVal aSourceType As Enums.AlertSourceTypes, ByVal cnstring As String, ByVal wsurl As String, ByVal cntype As Enums.ConnectionTypes, ByRef erMsg As String, ByVal logPath As String, ByVal bSendMessages As Boolean) As Boolean

        Try
            Dim a As Alerts.Alert
            a = New Alerts.Alert

            a.AlertDate = Date.Now
            a.AlertEventType = aEventType
            a.AlertText = aText
            a.SourceID = aSourceID
            a.SourceReportID = aSourceReportID
            a.SourceType = aSourceType

            Dim aEngine As New Alerts.AlertEngine(cnstring, wsurl, cntype)
            aEngine.LogFilePath = logPath
            aEngine.ProcessAlertNonThreaded(a, bSendMessages)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Disposes a file stream, writer or reader on a cleanup path: Nothing is skipped and a
    ''' failure to dispose is ignored.
    ''' </summary>
    Friend Sub DisposeQuietly(ByVal item As IDisposable)
        If item Is Nothing Then Return
        Try
            item.Dispose()
        Catch
        End Try
    End Sub

End Module
