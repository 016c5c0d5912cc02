' Runs one SQL statement that yields a single value and converts it to a type picked by a short
' prefix. The configured connection type chooses the channel: a direct OleDb connection, a binary
' service client (bc) or the web service (ws). Fallback types drop through to the web service when
' the preferred channel is unavailable. The paths that produce a value raise GotConnectionType and
' return True, while handled failures set erMsg and return False. Timing is logged through
' MethodTimeLogger on every exit.
Imports AlmeVo
Imports SharedObjects
Imports System.Data.OleDb
Imports CaliberData.CaliberWS
Imports BinaryClient
Imports Serilog
Imports System.Net
Imports LoggingService

Namespace CaliberData
Partial Public Class Data
    Implements IDisposable

#Region "Properties"
#End Region
#Region "Constructors"
#End Region
#Region "Public Methods"
#Region "Select Methods"
#Region "Select Info from a Table or Stored Procedure"
    ''' <summary>
    ''' Scal receives the converted value and erMsg receives the failure text. The return value says
    ''' whether a value was obtained, not whether it was non-null, because each converter is called
    ''' with a default of 0.
    ''' </summary>
    Public Function SelectScalarObject(sql As String, ByRef Scal As Object, xNullPrefix As String, ByRef erMsg As String) As Boolean
        MethodTimeLogger.[Enter](System.Reflection.MethodBase.GetCurrentMethod(), "Data.Query", New Object() {sql, Scal, xNullPrefix, erMsg}, False)

        ' The stopwatch starts before the outer Try so the Finally can log the duration even when
        ' an exception is rethrown.
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Try
                ' The flag gates only the ws call at the end. It starts True for WebServiceOnly
                ' and is set True later by the two fallback branches.
                Dim bDirectLogic As Boolean

                ' A WebServiceOnly setting matches neither block below and goes straight to the ws call at
                ' the end.
                bDirectLogic = mSettings.ConnectionType = Enums.ConnectionTypes.WebServiceOnly
                If mSettings.ConnectionType = Enums.ConnectionTypes.BinaryPrimary Or mSettings.ConnectionType = Enums.ConnectionTypes.BinaryFallback Then
                    Dim cn As OleDbConnection = New OleDbConnection(ConnectionString)
                    Dim cm As OleDbCommand = New OleDbCommand("", cn)

                    Try
                    ' The command runs on cn only after a True result here. A False result either
                    ' routes BinaryFallback on to the web service or ends the call with an error.
                    If TestConnection(cn, True) Then
                        ' CommandTimeout is in seconds, so a slow query may run for 800 seconds
                        ' before OleDb raises an error.
                        cm.CommandTimeout = 800
                        cm.CommandType = CommandType.Text
                        cm.Parameters.Clear()
                        cm.CommandText = sql
                        ' The prefix is lowercased, so "DEC" and "dec" both reach decNull. The
                        ' prefixes "sng", "dbl", "dec" and "f" all go through decNull. Any
                        ' unlisted prefix falls to sNull. A Nothing prefix throws here and ends up
                        ' as a "General Exception" result.
                        Select Case xNullPrefix.ToLower
                            Case "s"
                                Scal = sNull(cm.ExecuteScalar, 0, True)
                            Case "i"
                                Scal = iNull(cm.ExecuteScalar, 0, True)
                            Case "d"
                                Scal = dNull(cm.ExecuteScalar, 0, True)
                            Case "b"
                                Scal = bNull(cm.ExecuteScalar, 0, True)
                            Case "sng"
                                Scal = decNull(cm.ExecuteScalar, 0, True)
                            Case "dbl"
                                Scal = decNull(cm.ExecuteScalar, 0, True)
                            Case "dec"
                                Scal = decNull(cm.ExecuteScalar, 0, True)
                            Case "f"
                                Scal = decNull(cm.ExecuteScalar, 0, True)
                            Case "g"
                                Scal = gNull(cm.ExecuteScalar, 0, True)
                            Case Else
                                Scal = sNull(cm.ExecuteScalar, 0, True)
                        End Select
                        ' On this success path the variables are cleared after closing, so the
                        ' Finally below only disposes objects on the fallback and failure paths,
                        ' where they are still set.
                        If cn.State = ConnectionState.Open Then cn.Close()
                        cn = Nothing
                        cm = Nothing
                        ' The event is raised in its own Try so that an exception in a handler
                        ' cannot turn an already obtained value into a failure.
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception
                        End Try
                        Return True
                    ElseIf mSettings.ConnectionType = Enums.ConnectionTypes.BinaryFallback Then
                        bDirectLogic = True
                    Else
                        ' Plain BinaryPrimary has no fallback, so a failed connection test ends
                        ' the call here.
                        erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                        Return False
                    End If
                    Finally
                        If cm IsNot Nothing Then cm.Dispose()
                        If cn IsNot Nothing Then cn.Dispose()
                    End Try
                End If
                ' The binary client path sends the user as gUsr.WSUsrJson, whereas the ws path
                ' uses gUsr.WSUsrBin.
                If mSettings.ConnectionType = Enums.ConnectionTypes.Remote Or mSettings.ConnectionType = Enums.ConnectionTypes.RemoteFallback Then
                    If TestBinaryConnection() Then
                        Select Case xNullPrefix.ToLower
                            Case "s"
                                Scal = sNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                            Case "i"
                                Scal = iNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                            Case "d"
                                Scal = dNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                            Case "b"
                                Scal = bNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                            Case "sng"
                                Scal = decNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                            Case "dbl"
                                Scal = decNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                            Case "dec"
                                Scal = decNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                            Case "f"
                                Scal = decNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                            Case "g"
                                Scal = gNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                            Case Else
                                Scal = sNull(bc.ExecuteScalar(gUsr.WSUsrJson, sql, erMsg), 0, True)
                        End Select
                        ' The token held by the client after the call is copied back onto gUsr, so
                        ' later calls carry whatever token the client now holds.
                        gUsr.BinaryToken = bc.BinaryToken
                        Try
                            ' This path reports WebService as its connection type, the same value
                            ' the ws path raises.
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                        Catch ex As Exception
                        End Try
                        Return True
                    Else
                        ' The server and port are logged as structured properties before any
                        ' fallback is taken.
                        _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)

                        ' Only RemoteFallback continues to the web service. Plain Remote returns
                        ' False with a fixed message.
                        If mSettings.ConnectionType = Enums.ConnectionTypes.RemoteFallback Then
                            bDirectLogic = True
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If
                'bDirectLogic
                If bDirectLogic Then
                    Select Case xNullPrefix.ToLower
                        Case "s"
                            Scal = sNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                        Case "i"
                            Scal = iNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                        Case "d"
                            Scal = dNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                        Case "b"
                            Scal = bNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                        Case "sng"
                            Scal = decNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                        Case "dbl"
                            Scal = decNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                        Case "dec"
                            Scal = decNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                        Case "f"
                            Scal = decNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                        Case "g"
                            Scal = gNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                        Case Else
                            Scal = sNull(ws.ExecuteScalar(gUsr.WSUsrBin, sql, erMsg), 0, True)
                    End Select
                    ' As with the other paths, a failing event handler is ignored and the value
                    ' still counts as obtained.
                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception
                    End Try
                    Return True
                End If
            Catch ex As OleDb.OleDbException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error(ex, sql)
                erMsg = "Data Exception: " & ex.Message
                Return False
            Catch ex As WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error(ex, sql)
                erMsg = "Web Exception: " & ex.Message
                Return False
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error(ex, sql)
                erMsg = "General Exception: " & ex.Message
                Return False
            End Try
            ' Reached only when the connection type matches none of the blocks above. In that case
            ' True is returned and Scal keeps the value it was passed in with.
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            ' The elapsed milliseconds are logged under "Data.Query", the same category passed to
            ' Enter, whichever way the method exits.
            sw.Stop()
            MethodTimeLogger.[Log](System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Data.Query")
        End Try
    End Function
#End Region
#End Region
#Region "Update DataBase Methods"
#Region "Update Table via OleDbAdapater"
#End Region
#End Region
#End Region
#Region "Friends"
#End Region
#Region "ws Events"
#End Region
#Region "Functions"
#Region "Helper Functions"
#End Region
#Region "Math Functions"
#End Region
#Region "String Functions"
#End Region
#Region "Logical Functions"
#End Region
#Region "Reporting Functions"
#End Region
#End Region
End Class
End Namespace
