' Runs one scalar SQL query, or a batch of them, and returns the result through ByRef arguments.
' The transport is a direct OLE DB connection, the binary client bc or the web service ws, chosen
' by mSettings.ConnectionType. The two "ThenWeb" modes fall back to the web service by jumping to
' the tryTheWebService label when their first transport cannot be reached, while the "only" modes
' report failure instead. Each method returns True on success or a prefixed message in erMsg on
' failure, raises GotConnectionType for the transport that answered, and is timed through
' LoggingService.MethodTimeLogger.
Imports CaliberData.CaliberWS
Imports BinaryClient
Imports AlmeVo.Enums
Imports Serilog
Imports SharedObjects.Globals
Imports System.Data.OleDb
Imports System.Net
Imports System.Reflection
Imports bz = AlmeVo.xNullFunctions

Namespace CaliberData
Partial Public Class Data
    Implements IDisposable

#Region "Private variables for properties"

#End Region

#Region "Queries"
    ''' <summary>
    ''' Returns the value as a Long, and a query that yields no row gives 0. Errors from any
    ''' transport are caught, logged with the SQL text and reported as False with erMsg set, so
    ''' callers must test the return value rather than expect an exception.
    ''' </summary>
    Public Function SelectScalarInteger(sql As String, ByRef scal As Long, Optional ByRef erMsg As String = "") As Boolean
        Dim timedMethod As MethodBase = MethodBase.GetCurrentMethod()
        ' The SQL text and incoming argument values go to the timing logger on entry; the matching
        ' Log call in the outer Finally records elapsed milliseconds even when the method returns
        ' early or jumps between transports.
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Data.Query", New Object() {sql, scal, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try

            Dim scalObject As Object
            Try
                ' Web-only mode skips both the direct and the binary blocks.
                If mSettings.ConnectionType = ConnectionTypes.onlyWeb Then GoTo tryTheWebService

                If mSettings.ConnectionType = ConnectionTypes.onlyDirect Or mSettings.ConnectionType = ConnectionTypes.directThenWeb Then

                    Dim myConnection As New OleDbConnection(ConnectionString)
                    Dim myCommand As New OleDbCommand("", myConnection)
                    Try
                    ' ExecuteScalar needs an open connection, so only a True result lets the
                    ' command run; a False result either falls back to the web service or fails,
                    ' depending on the mode.
                    If TestConnection(myConnection, True) Then

                        ' The timeout is in seconds, so a slow query can hold the caller for over
                        ' thirteen minutes before it fails.
                        myCommand.CommandTimeout = 800
                        myCommand.CommandType = CommandType.Text

                        myCommand.Parameters.Clear()
                        myCommand.CommandText = sql
                        scalObject = myCommand.ExecuteScalar
                        ' ExecuteScalar gives Nothing when the query returns no rows; any other
                        ' value, including a database null, goes through bz.iNull with 0 as the
                        ' default.
                        If scalObject Is Nothing Then
                            scal = 0
                        Else
                            scal = bz.iNull(scalObject, 0, True)
                        End If

                        ' Setting the connection to Nothing after closing it means the Dispose in
                        ' the Finally below is skipped on this success path; on the fallback,
                        ' failure and exception paths the variable is still set and is disposed
                        ' there.
                        If myConnection.State = ConnectionState.Open Then myConnection.Close()
                        myConnection = Nothing
                        myCommand = Nothing

                        ' Handler exceptions are swallowed so that a failing subscriber cannot
                        ' turn a successful query into a False result.
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception
                        End Try

                        Return True ' got to the end so all is well.

                    Else

                        If mSettings.ConnectionType = ConnectionTypes.directThenWeb Then
                            GoTo tryTheWebService
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If

                    End If
                    Finally
                        ' Also runs when the GoTo leaves this Try block, so the direct connection
                        ' is released before the web service is tried.
                        If myConnection IsNot Nothing Then myConnection.Dispose()
                    End Try
                End If

                ' Only the binary modes reach this block; the direct modes have already returned,
                ' jumped to the label or thrown.
                If mSettings.ConnectionType = ConnectionTypes.onlyBinary Or mSettings.ConnectionType = ConnectionTypes.binaryThenWeb Then
                    If TestBinaryConnection() Then

                        scalObject = Nothing
                        ' The binary client receives gUsr.WSUsrJson, while the web service below
                        ' receives gUsr.WSUsrBin.
                        scalObject = bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg)

                        ' The token held by the binary client is copied onto the shared user
                        ' object after every binary call, whether or not a value came back.
                        gUsr.BinaryToken = bc.BinaryToken

                        If scalObject Is Nothing Then
                            scal = 0
                        Else
                            ' If bz.iNull throws on the returned object, the conversion is retried
                            ' with bz.iNull64; the direct path above makes no such second attempt.
                            Try
                                scal = bz.iNull(scalObject, 0, True)
                            Catch ex As Exception
                                scal = bz.iNull64(scalObject, 0, True)
                            End Try
                        End If

                        Try
                            ' Binary results are reported as the WebService connection type; no
                            ' separate type is raised for the binary client.
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                        Catch ex As Exception
                        End Try

                        Return True

                    Else

                        ' Logged before deciding whether to fall back, so an unreachable binary
                        ' server is recorded even when the web service then answers.
                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)

                        If mSettings.ConnectionType = ConnectionTypes.binaryThenWeb Then
                            GoTo tryTheWebService
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If

                    End If

                End If

tryTheWebService:
                ' The ThenWeb modes get here only through the GoTo jumps, because their own blocks
                ' return on success; onlyWeb arrives through the jump at the top.
                If mSettings.ConnectionType = ConnectionTypes.onlyWeb Or mSettings.ConnectionType = ConnectionTypes.directThenWeb Or mSettings.ConnectionType = ConnectionTypes.binaryThenWeb Then

                    scalObject = Nothing
                    ' The web service gets gUsr.WSUsrBin as its user argument; a Nothing result
                    ' becomes 0 just as on the other paths.
                    scalObject = ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg)
                    If scalObject Is Nothing Then
                        scal = 0
                    Else
                        Try
                            scal = bz.iNull(scalObject, 0, True)
                        Catch ex As Exception
                            scal = bz.iNull64(scalObject, 0, True)
                        End Try
                    End If

                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception
                    End Try

                    Return True
                End If

            Catch ex As OleDbException
                ' Catches run from specific to general so the erMsg prefix names the exception
                ' family; each one logs the SQL text as the message.
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, sql)
                erMsg = "Data Exception: " & ex.Message
                Return False

            Catch ex As WebException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, sql)
                erMsg = "Web Exception: " & ex.Message
                Return False

            Catch ex As Exception
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, sql)
                erMsg = "General Exception: " & ex.Message
                Return False

            End Try

            ' Reached only when ConnectionType matches none of the modes tested above; scal is
            ' then left as the caller passed it.
            Return True

        Catch timedEx As Exception
            ' The inner handlers turn exceptions into a False result, so this rethrow sees only
            ' exceptions raised outside that inner Try, after the timing logger records them as a
            ' fault.
            LoggingService.MethodTimeLogger.Fault(timedMethod, timedEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "Data.Query")
        End Try
    End Function
    ''' <summary>
    ''' Runs every query in tSQLs and replaces tScals with their results in the same order. On the
    ''' direct path all queries share one open connection and one command. An empty tSQLs gives an
    ''' empty array, and a query with no row gives 0 at its position.
    ''' </summary>
    Public Function SelectScalarIntegerMultiple(tSQLs() As String, ByRef tScals() As Integer, ByRef erMsg As String) As Boolean
        Dim timedMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Data.Query", New Object() {tSQLs, tScals, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try

            Dim WSscal As Integer
            ' Results are gathered here and copied into tScals only after the loop, so a query
            ' that throws part way leaves the caller's tScals as it was.
            Dim WStScals As New List(Of Integer)

            Try
                If mSettings.ConnectionType = ConnectionTypes.onlyWeb Then GoTo tryTheWebService

                If mSettings.ConnectionType = ConnectionTypes.onlyDirect Or mSettings.ConnectionType = ConnectionTypes.directThenWeb Then

                    Dim myConnection As New OleDbConnection(ConnectionString)
                    Dim myCommand As New OleDbCommand("", myConnection)
                    Try
                    If TestConnection(myConnection, True) Then

                        myCommand.CommandTimeout = 800
                        myCommand.CommandType = CommandType.Text

                        Dim scalObject As Object

                        ' The command is reused, with parameters cleared and CommandText replaced
                        ' for each query; for example three queries returning 5, no row and 7 give
                        ' tScals = {5, 0, 7}.
                        For Each tSQL In tSQLs
                            myCommand.Parameters.Clear()
                            myCommand.CommandText = tSQL
                            scalObject = myCommand.ExecuteScalar
                            If scalObject Is Nothing Then
                                WSscal = 0
                            Else
                                WSscal = bz.iNull(scalObject, 0, True)
                            End If
                            WStScals.Add(WSscal)
                        Next
                        ' A new array replaces the caller's, so its length always equals the
                        ' number of queries run on this path.
                        tScals = WStScals.ToArray

                        If myConnection.State = ConnectionState.Open Then myConnection.Close()
                        myConnection = Nothing
                        myCommand = Nothing

                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception
                        End Try

                        Return True ' got to the end so all is well.

                    Else
                        If mSettings.ConnectionType = ConnectionTypes.directThenWeb Then
                            GoTo tryTheWebService
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If
                    Finally
                        If myConnection IsNot Nothing Then myConnection.Dispose()
                    End Try
                End If

                If mSettings.ConnectionType = ConnectionTypes.onlyBinary Or mSettings.ConnectionType = ConnectionTypes.binaryThenWeb Then
                    If TestBinaryConnection() Then

                        ' tScals is passed straight to the binary client, so its contents on this
                        ' path are whatever that call leaves in it; no per-item conversion happens
                        ' here.
                        Dim jsonResp = bc.SelectScalarIntegerMultiple(gUsr.WSUsrJson, tSQLs, tScals, erMsg)

                        ' As in the single-query method, the client's token is copied back onto
                        ' gUsr after the batch call.
                        gUsr.BinaryToken = bc.BinaryToken

                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                        Catch ex As Exception
                        End Try

                        Return True

                    Else

                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)

                        If mSettings.ConnectionType = ConnectionTypes.binaryThenWeb Then
                            GoTo tryTheWebService
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If

                    End If

                End If

tryTheWebService:
                If mSettings.ConnectionType = ConnectionTypes.onlyWeb Or mSettings.ConnectionType = ConnectionTypes.directThenWeb Or mSettings.ConnectionType = ConnectionTypes.binaryThenWeb Then
                    ' The whole batch and tScals go to the web service in one call, mirroring the
                    ' binary path.
                    Dim jsonResp = ws.SelectScalarIntegerMultiple(gUsr.WSUsrBin, tSQLs, tScals, erMsg)
                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception
                    End Try
                    Return True
                End If
            Catch ex As OleDbException
                ' All statements are joined with semicolons into one log message so the failing
                ' batch can be identified.
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, String.Join(";", tSQLs))
                erMsg = "Data Exception: " & ex.Message
                Return False

            Catch ex As WebException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, String.Join(";", tSQLs))
                erMsg = "Web Exception: " & ex.Message
                Return False

            Catch ex As Exception
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, String.Join(";", tSQLs))
                erMsg = "General Exception: " & ex.Message
                Return False

            End Try

            ' Reached only when ConnectionType matches none of the modes above, leaving tScals
            ' unchanged.
            Return True

        Catch timedEx As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, timedEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "Data.Query")
        End Try
    End Function
    ''' <summary>
    ''' Uses the same transport selection and fallback as SelectScalarInteger, but returns a String,
    ''' and a query with no row yields an empty string rather than 0. Here erMsg is required, unlike
    ''' the optional one in SelectScalarInteger.
    ''' </summary>
    Public Function SelectScalarString(sql As String, ByRef Scal As String, ByRef erMsg As String) As Boolean
        Dim timedMethod As MethodBase = MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Data.Query", New Object() {sql, Scal, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try

            Dim scalObject As Object
            Try

                If mSettings.ConnectionType = ConnectionTypes.onlyWeb Then GoTo tryTheWebService
                If mSettings.ConnectionType = ConnectionTypes.onlyDirect Or mSettings.ConnectionType = ConnectionTypes.directThenWeb Then

                    Dim myConnection As New OleDbConnection(ConnectionString)
                    Dim myCommand As New OleDbCommand("", myConnection)
                    Try
                    If TestConnection(myConnection, True) Then

                        myCommand.CommandTimeout = 800
                        myCommand.CommandType = CommandType.Text

                        myCommand.Parameters.Clear()

                        myCommand.CommandText = sql

                        scalObject = myCommand.ExecuteScalar
                        If scalObject Is Nothing Then
                            Scal = ""
                        Else
                            ' Non-Nothing values, including a database null, are converted by
                            ' bz.sNull; the arguments mirror the integer conversion.
                            Scal = bz.sNull(scalObject, 0, True)
                        End If

                        If myConnection.State = ConnectionState.Open Then myConnection.Close()
                        myConnection = Nothing
                        myCommand = Nothing

                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception
                        End Try

                        Return True ' got to the end so all is well.
                    Else
                        If mSettings.ConnectionType = ConnectionTypes.directThenWeb Then
                            GoTo tryTheWebService
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If
                    Finally
                        If myConnection IsNot Nothing Then myConnection.Dispose()
                    End Try
                End If


                If mSettings.ConnectionType = ConnectionTypes.onlyBinary Or mSettings.ConnectionType = ConnectionTypes.binaryThenWeb Then
                    If TestBinaryConnection() Then

                        scalObject = Nothing
                        ' Unlike the integer method, the remote paths make no second conversion
                        ' attempt when bz.sNull is applied.
                        scalObject = bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg)

                        gUsr.BinaryToken = bc.BinaryToken

                        If scalObject Is Nothing Then
                            Scal = ""
                        Else
                            Scal = bz.sNull(scalObject, 0, True)
                        End If

                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                        Catch ex As Exception
                        End Try

                        Return True

                    Else

                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)

                        If mSettings.ConnectionType = ConnectionTypes.binaryThenWeb Then
                            GoTo tryTheWebService
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If

                    End If

                End If


tryTheWebService:
                If mSettings.ConnectionType = ConnectionTypes.onlyWeb Or mSettings.ConnectionType = ConnectionTypes.directThenWeb Or mSettings.ConnectionType = ConnectionTypes.binaryThenWeb Then
                    scalObject = Nothing
                    ' As on the other paths, a Nothing result becomes an empty string before the
                    ' WebService connection type is raised.
                    scalObject = ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg)
                    If scalObject Is Nothing Then
                        Scal = ""
                    Else
                        Scal = bz.sNull(scalObject, 0, True)
                    End If

                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception
                    End Try

                    Return True
                End If

            Catch ex As OleDbException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, sql)
                erMsg = "Data Exception: " & ex.Message
                Return False

            Catch ex As WebException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, sql)
                erMsg = "Web Exception: " & ex.Message
                Return False

            Catch ex As Exception
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, sql)
                erMsg = "General Exception: " & ex.Message
                Return False

            End Try

            ' Reached only when ConnectionType matches none of the modes above, leaving Scal
            ' unchanged.
            Return True

        Catch timedEx As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, timedEx)
            Throw
        Finally
            ' Stops the timer and logs elapsed milliseconds whether the method returned True,
            ' returned False or rethrew.
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "Data.Query")
        End Try
    End Function
#End Region

End Class
End Namespace
