' Runs write-side SQL (updates, deletes and statement batches) over the channel chosen by
' mSettings.ConnectionType: a direct OleDb connection, the binary client bc, or the web service
' ws. DirectWS and WebBinWS fall back to ws when their first channel can't be reached. The four
' main methods share one shape: MethodTimeLogger.Enter, try the channel, raise GotConnectionType
' to report which path served the call, turn OleDb, web and other exceptions into False with erMsg
' set, and log elapsed time in Finally. After each binary call, bc.BinaryToken is copied into
' gUsr. The last two methods are shorter overloads that pass a throwaway out-parameter to a fuller
' version.
Imports System.Data.OleDb
Imports System.Web.Services.Protocols
Imports BinaryClient
Imports DevExpress.Utils.Frames
Imports System.Text
Imports System.Net.Http
Imports System.Drawing.Imaging
Imports System.Net
Imports System.IO.Compression
Imports AlmeVo.Enums
Imports System.Web
Imports Newtonsoft.Json
Imports DevExpress.Data.ODataLinq.Helpers
Imports UpgradePackager
Imports LoggingService
Imports SharedObjects.Globals

Namespace CaliberData
Partial Public Class Data
    Implements IDisposable


#Region " W E B   S E R V I C E "


    Public Function UpdateRA(sql As String, ByRef RA As Integer, ByRef erMsg As String) As Boolean

        ' GetMethod is given the exact parameter list, with MakeByRefType for the ByRef arguments,
        ' because reflection only matches ByRef parameters that way. It also tells this overload
        ' apart from others with the same name. Enter runs outside the Try, so a failure here is
        ' not logged through Fault.
        MethodTimeLogger.Enter(GetType(Data).GetMethod(NameOf(UpdateRA), {GetType(String), GetType(Integer).MakeByRefType, GetType(String).MakeByRefType}), "Data.Command", New Object() {sql, RA, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim directSB As Boolean
        Try
            Try


                'Try direct first
                directSB = mSettings.ConnectionType = ConnectionTypes.WebService
                ' directSB starts True only for WebService, which skips the direct and binary
                ' blocks and goes straight to ws. Direct and DirectWS try OleDb first.
                If mSettings.ConnectionType = ConnectionTypes.Direct Or mSettings.ConnectionType = ConnectionTypes.DirectWS Then

                    ' A new connection is made for each call and closed in the Finally below.
                    ' ExecuteNonQuery runs on cn once TestConnection(cn, True) has returned True.
                    Dim cn As New OleDb.OleDbConnection(Me.ConnectionString)
                    Dim cmd As New OleDb.OleDbCommand("", cn)

                    If TestConnection(cn, True) = True Then
                        Try
                            ' OleDbCommand.CommandTimeout is in seconds, so a long update may run
                            ' up to 800 seconds before the provider gives up.
                            cmd.CommandTimeout = 800
                            cmd.CommandType = CommandType.Text
                            cmd.Parameters.Clear()
                            cmd.CommandText = sql
                            ' RA receives the provider's rows-affected count. For statements that
                            ' are not INSERT, UPDATE or DELETE, ExecuteNonQuery returns -1.
                            RA = cmd.ExecuteNonQuery()
                        Finally
                            ' Close runs even when ExecuteNonQuery throws. The exception then
                            ' continues to the OleDbException or general handler below.
                            If cn.State = ConnectionState.Open Then cn.Close()
                        End Try
                        cn = Nothing
                        cmd = Nothing
                        ' A failing event handler is swallowed here, so a subscriber cannot turn a
                        ' completed write into a False result.
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception
                        End Try

                        Return True
                    Else
                        ' Under DirectWS an unreachable database is not an error. The call drops
                        ' through the binary block, which doesn't match DirectWS, and reaches the
                        ' ws fallback.
                        If mSettings.ConnectionType = ConnectionTypes.DirectWS Then
                            directSB = True
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If

                End If

                ' Only WebBin and WebBinWS enter here. For DirectWS, directSB has already been
                ' decided above.
                If mSettings.ConnectionType = ConnectionTypes.WebBin Or mSettings.ConnectionType = ConnectionTypes.WebBinWS Then
                    If TestBinaryConnection() = True Then

                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                        Catch ex As Exception
                        End Try

                        ' The binary client gets the user as JSON plus the SQL, and fills erMsg
                        ' and RA through its ByRef arguments.
                        Dim res As Boolean = bc.UpdateRA(gUsr.WSUsrJson(), sql, erMsg, RA)
                        ' The token is copied back after every binary call, successful or not, so
                        ' the next call made through gUsr carries the latest value.
                        gUsr.BinaryToken = bc.BinaryToken
                        Return res
                    Else
                        ' The host and port are logged as structured values so the unreachable
                        ' endpoint shows in the log.
                        _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        ' WebBinWS falls back to ws. Plain WebBin gives up with a
                        ' remote-connection message.
                        If mSettings.ConnectionType = ConnectionTypes.WebBinWS Then
                            directSB = True
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If

                    End If
                End If

                ' This is reached for WebService, for DirectWS after a failed direct test, and for
                ' WebBinWS after a failed binary test.
                If directSB = True Then

                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception
                    End Try

                    ' The service is given gUsr.WSUsrBin rather than the JSON form used by the
                    ' binary client. Its Boolean result, erMsg and RA pass straight to the caller.
                    Return ws.UpdateRA(gUsr.WSUsrBin, sql, erMsg, RA)
                End If

            Catch e As OleDbException
                ' The SQL text is passed with the exception so the failing statement appears in
                ' the log entry.
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, sql)
                erMsg = "Data Exception: " & e.Message
                Return False
            Catch e As System.Net.WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, sql)
                erMsg = "Web Exception: " & e.Message
                Return False
            Catch e As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, sql)
                erMsg = "General Exception: " & e.Message
                Return False
            End Try
        Catch fault As Exception
            ' The inner handlers catch every Exception, so this outer block only sees errors
            ' raised inside those handlers, for example by logging. It records them with Fault and
            ' rethrows.
            MethodTimeLogger.Fault(GetType(Data).GetMethod(NameOf(UpdateRA), {GetType(String), GetType(Integer).MakeByRefType, GetType(String).MakeByRefType}), fault)
            Throw
        Finally
            ' Finally runs on every exit, including the Return statements inside the inner Try, so
            ' each call logs its duration.
            sw.Stop()
            MethodTimeLogger.Log(GetType(Data).GetMethod(NameOf(UpdateRA), {GetType(String), GetType(Integer).MakeByRefType, GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "Data.Command")
        End Try

    End Function


    ''' <summary>
    ''' Follows the same flow as UpdateRA, with count receiving rows affected. Only the Direct,
    ''' DirectWS and WebService paths are handled here; there is no binary-client branch.
    ''' </summary>
    Public Function Delete(sql As String, ByRef erMsg As String, ByRef count As Integer) As Boolean
        MethodTimeLogger.Enter(GetType(Data).GetMethod(NameOf(Delete), {GetType(String), GetType(String).MakeByRefType, GetType(Integer).MakeByRefType}), "Data.Command", New Object() {sql, erMsg, count}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim directSB As Boolean
        Try
            Try


                'Try direct first
                directSB = mSettings.ConnectionType = ConnectionTypes.WebService
                If mSettings.ConnectionType = ConnectionTypes.Direct Or mSettings.ConnectionType = ConnectionTypes.DirectWS Then

                    Dim cn As New OleDb.OleDbConnection(Me.ConnectionString)
                    Dim cmd As New OleDb.OleDbCommand("", cn)

                    If TestConnection(cn, True) = True Then
                        Try
                            cmd.CommandTimeout = 800
                            cmd.CommandType = CommandType.Text
                            cmd.Parameters.Clear()
                            cmd.CommandText = sql
                            ' count is set only on the direct path, or by the service call further
                            ' down. On an early failure it keeps the caller's value.
                            count = cmd.ExecuteNonQuery()
                        Finally
                            If cn.State = ConnectionState.Open Then cn.Close()
                        End Try
                        cn = Nothing
                        cmd = Nothing
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception
                        End Try

                        Return True
                    Else
                        If mSettings.ConnectionType = ConnectionTypes.DirectWS Then
                            directSB = True
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If

                End If

                ' Without a binary block, directSB is True only for WebService or for DirectWS
                ' after a failed direct test.
                If directSB Then

                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception
                    End Try

                    ' Deletes go through the service's UpdateRA, since both return a rows-affected
                    ' count through the last ByRef argument.
                    Return ws.UpdateRA(gUsr.WSUsrBin, sql, erMsg, count)
                End If

            Catch e As OleDbException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, sql)
                erMsg = "Data Exception: " & e.Message
                Return False
            Catch e As System.Net.WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, sql)
                erMsg = "Web Exception: " & e.Message
                Return False
            Catch e As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, sql)
                erMsg = "General Exception: " & e.Message
                Return False
            End Try
        Catch fault As Exception
            MethodTimeLogger.Fault(GetType(Data).GetMethod(NameOf(Delete), {GetType(String), GetType(String).MakeByRefType, GetType(Integer).MakeByRefType}), fault)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(Data).GetMethod(NameOf(Delete), {GetType(String), GetType(String).MakeByRefType, GetType(Integer).MakeByRefType}), sw.ElapsedMilliseconds, "Data.Command")
        End Try
    End Function

    ''' <summary>
    ''' Sends all statements in ar as one batch over the chosen channel. On the direct path they go
    ''' to the server in a single ExecuteNonQuery.
    ''' </summary>
    Public Function ExecuteMultiple(ar As ArrayList, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(Data).GetMethod(NameOf(ExecuteMultiple), {GetType(ArrayList), GetType(String).MakeByRefType}), "Data.Command", New Object() {ar, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim directSB As Boolean
        Try
            Try


                'Try direct first
                directSB = mSettings.ConnectionType = ConnectionTypes.WebService
                If mSettings.ConnectionType = ConnectionTypes.Direct Or mSettings.ConnectionType = ConnectionTypes.DirectWS Then

                    Dim cn As New OleDb.OleDbConnection(Me.ConnectionString)
                    Dim cmd As New OleDb.OleDbCommand("", cn)

                    If TestConnection(cn, True) = True Then
                        cmd.CommandTimeout = 800
                        cmd.CommandType = CommandType.Text
                        cmd.Parameters.Clear()

                        Try
                            ' An empty list sends nothing, yet still raises
                            ' GotConnectionType(Direct) and returns True.
                            If ar.Count > 0 Then
                                With New StringBuilder
                                    ' With XACT_ABORT ON, SQL Server stops the batch at the first
                                    ' runtime error and rolls back any open transaction. A failing
                                    ' statement therefore prevents the later ones in the same
                                    ' batch from running.
                                    .AppendLine("SET XACT_ABORT ON;")
                                    ' Each element is cast to String. A non-string entry throws
                                    ' InvalidCastException, which the general handler turns into a
                                    ' False result.
                                    For Each s As String In ar
                                        .AppendLine(s)
                                        ' Each statement is followed by a separator on its own
                                        ' line. For example, {"UPDATE A SET x=1", "DELETE B"}
                                        ' becomes SET XACT_ABORT ON;, UPDATE A SET x=1, ;, DELETE
                                        ' B, ; on separate lines.
                                        .AppendLine(";")
                                    Next
                                    cmd.CommandText = .ToString()
                                End With

                                ' The count from ExecuteNonQuery is discarded. Success means only
                                ' that no exception was thrown.
                                cmd.ExecuteNonQuery()
                            End If

                        Finally
                            If cn.State = ConnectionState.Open Then cn.Close()
                        End Try
                        cn = Nothing
                        cmd = Nothing
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception
                        End Try

                        Return True
                    Else
                        If mSettings.ConnectionType = ConnectionTypes.DirectWS Then
                            directSB = True
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If

                End If

                If mSettings.ConnectionType = ConnectionTypes.WebBin Or mSettings.ConnectionType = ConnectionTypes.WebBinWS Then
                    If TestBinaryConnection() = True Then


                        ' The binary client takes a String array, so the ArrayList is converted
                        ' with Cast(Of String). This throws if any element is not a string.
                        Dim res As Boolean = bc.ExecuteMultipleSQLs(gUsr.WSUsrJson, ar.Cast(Of String).ToArray, erMsg)
                        gUsr.BinaryToken = bc.BinaryToken
                        Return res

                    Else
                        _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = ConnectionTypes.WebBinWS Then
                            directSB = True
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If

                    End If
                End If

                If directSB = True Then

                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception
                    End Try

                    ' The service receives ar.ToArray, an Object array, rather than the String
                    ' array given to the binary client.
                    Return ws.ExecuteMultipleSQLs(gUsr.WSUsrBin, ar.ToArray, erMsg)
                End If

            Catch e As OleDbException
                ' All statements are joined with semicolons into one log message, so the whole
                ' batch is recorded with the error.
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, String.Join(";", ar.ToArray))
                erMsg = "Data Exception: " & e.Message
                Return False
            Catch e As System.Net.WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, String.Join(";", ar.ToArray))
                erMsg = "Web Exception: " & e.Message
                Return False
            Catch e As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, String.Join(";", ar.ToArray))
                erMsg = "General Exception: " & e.Message
                Return False
            End Try
        Catch fault As Exception
            MethodTimeLogger.Fault(GetType(Data).GetMethod(NameOf(ExecuteMultiple), {GetType(ArrayList), GetType(String).MakeByRefType}), fault)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(Data).GetMethod(NameOf(ExecuteMultiple), {GetType(ArrayList), GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "Data.Command")
        End Try

    End Function

    ''' <summary>
    ''' Despite the name, the direct path runs synchronously. Only the ws fallback path uses an
    ''' Async call.
    ''' </summary>
    Public Function ExecuteMultipleASYNC(ar As ArrayList, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(Data).GetMethod(NameOf(ExecuteMultipleASYNC), {GetType(ArrayList), GetType(String).MakeByRefType}), "Data.Command", New Object() {ar, erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim directSB As Boolean
        Try
            Try


                'Try direct first
                directSB = mSettings.ConnectionType = ConnectionTypes.WebService
                If mSettings.ConnectionType = ConnectionTypes.Direct Or mSettings.ConnectionType = ConnectionTypes.DirectWS Then

                    Dim cn As New OleDb.OleDbConnection(Me.ConnectionString)
                    Dim cmd As New OleDb.OleDbCommand("", cn)

                    If TestConnection(cn, True) = True Then
                        cmd.CommandTimeout = 800
                        cmd.CommandType = CommandType.Text
                        cmd.Parameters.Clear()

                        Try
                            ' Each statement is its own round trip on the same command. There is
                            ' no XACT_ABORT prefix, so when one fails, the earlier ones have
                            ' already executed and the rest are skipped.
                            For Each s As String In ar
                                cmd.CommandText = s
                                cmd.ExecuteNonQuery()
                            Next
                        Finally
                            If cn.State = ConnectionState.Open Then cn.Close()
                        End Try
                        cn = Nothing
                        cmd = Nothing
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception
                        End Try

                        Return True
                    Else
                        If mSettings.ConnectionType = ConnectionTypes.DirectWS Then
                            directSB = True
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If

                End If

                If mSettings.ConnectionType = ConnectionTypes.WebBin Or mSettings.ConnectionType = ConnectionTypes.WebBinWS Then
                    If TestBinaryConnection() = True Then


                        ' The binary path is the same blocking batch call used by ExecuteMultiple.
                        Dim res As Boolean = bc.ExecuteMultipleSQLs(gUsr.WSUsrJson, ar.Cast(Of String).ToArray, erMsg)
                        gUsr.BinaryToken = bc.BinaryToken
                        Return res

                    Else
                        _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = ConnectionTypes.WebBinWS Then
                            directSB = True
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If

                    End If
                End If

                If directSB = True Then

                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception
                    End Try

                    ' The return value of ExecuteMultipleSQLsAsync is not read. True is returned
                    ' as soon as the call comes back, so an outcome reported later by the service
                    ' doesn't reach this result.
                    ws.ExecuteMultipleSQLsAsync(gUsr.WSUsrBin, ar.ToArray, erMsg)
                    Return True
                End If

            Catch e As OleDbException
                ' Statements are joined for logging as in ExecuteMultiple. A non-string element
                ' would make String.Join use its ToString form.
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, String.Join(";", ar.ToArray))
                erMsg = "Data Exception: " & e.Message
                Return False
            Catch e As System.Net.WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, String.Join(";", ar.ToArray))
                erMsg = "Web Exception: " & e.Message
                Return False
            Catch e As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name).Error(e, String.Join(";", ar.ToArray))
                erMsg = "General Exception: " & e.Message
                Return False
            End Try
        Catch fault As Exception
            MethodTimeLogger.Fault(GetType(Data).GetMethod(NameOf(ExecuteMultipleASYNC), {GetType(ArrayList), GetType(String).MakeByRefType}), fault)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(Data).GetMethod(NameOf(ExecuteMultipleASYNC), {GetType(ArrayList), GetType(String).MakeByRefType}), sw.ElapsedMilliseconds, "Data.Command")
        End Try

    End Function


#End Region

    ' 005's callers leave out the trailing out-parameter that they don't read.
    Public Function Delete(sql As String, ByRef erMsg As String) As Boolean
        Dim count As Integer
        ' The row count from the full Delete is dropped. Only the Boolean and erMsg reach the
        ' caller.
        Return Delete(sql, erMsg, count)
    End Function

    Public Function SelectScalarString(sql As String, ByRef Scal As String) As Boolean
        ' erMsg is local, so the error text is discarded. The caller learns only the Boolean
        ' result and whatever is written to Scal.
        Dim erMsg As String = ""
        Return SelectScalarString(sql, Scal, erMsg)
    End Function

End Class
End Namespace
