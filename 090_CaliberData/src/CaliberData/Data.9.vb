' Runs stored procedures for the Data class over the route chosen by mSettings.ConnectionType: a
' direct OleDb connection, calls on bc, or calls on ws. Each function takes the same path. Direct
' or DirectFirst tries OleDb first, and Binary or BinaryFirst tries bc. The WebService type goes
' to ws, and so does a ...First type whose route cannot connect. Results come back through ByRef
' arguments, with a Boolean for success and eMsg for the reason. Handled exceptions are logged
' through _logger and become False. MethodTimeLogger wraps every call with entry, elapsed-time and
' fault logging.
Imports System.Data.OleDb
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports SharedObjects

Namespace CaliberData
Partial Public Class Data
    Implements IDisposable

    ' Private data member to hold the connection settings object 
    ' that the class will encapsulate.

#Region " Stored Procedures "

#Region "ExecuteSPFill"
    ''' <summary>
    ''' Fills table tName of ds from spName with the given parameters. On the bc and ws routes,
    ''' params is ByRef because it is replaced by an array rebuilt from the dataset sent with the
    ''' call. Returns True on success. On failure it returns False with eMsg set.
    ''' </summary>
    Public Function ExecuteSPFill(ByVal spName As String, ByRef params() As OleDb.OleDbParameter, ByVal tName As String, ByRef ds As DataSet, ByRef eMsg As String) As Boolean
        ' The full parameter type list, with ByRef types marked, is needed because ExecuteSPFill
        ' is overloaded. A lookup by name alone would be ambiguous between this overload and the
        ' one without params.
        Dim timedMethod As Reflection.MethodBase = GetType(Data).GetMethod("ExecuteSPFill", New Type() {GetType(String), GetType(OleDb.OleDbParameter()).MakeByRefType(), GetType(String), GetType(DataSet).MakeByRefType(), GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Data.StoredProcedure", New Object() {spName, params, tName, ds, eMsg}, False)
        ' Started after Enter so the elapsed time covers only the routing and query. The Finally
        ' below logs it on every exit path, including the early Returns.
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim objCn As OleDb.OleDbConnection
            Dim objCm As OleDb.OleDbCommand
            Dim da As OleDb.OleDbDataAdapter
            Dim UseWebService As Boolean
            Try
                ' Starts True only for the WebService type. The Direct and Binary blocks below
                ' switch it on only when a ...First type cannot connect.
                UseWebService = (mSettings.ConnectionType = ConnectionTypes.WebService)
                ' DirectFirst that fails to connect goes straight to ws and skips the Binary
                ' block, because that block tests only the two Binary types.
                If (mSettings.ConnectionType = ConnectionTypes.Direct) Or (mSettings.ConnectionType = ConnectionTypes.DirectFirst) Then
                    ' create the connection and command
                    objCn = New OleDbConnection(ConnectionString)
                    objCm = New OleDb.OleDbCommand("", objCn)
                    da = New OleDb.OleDbDataAdapter("", objCn)
                    ' The command is built only after TestConnection succeeds. A new connection is
                    ' created on each call, so nothing is shared between calls on this route.
                    If TestConnection(objCn, True) Then
                        objCm.CommandTimeout = 800   ' Raised from 600 secs to 800 secs to accommodate the load on aggregate reports
                        objCm.Parameters.Clear()
                        objCm.CommandText = spName
                        objCm.CommandType = CommandType.StoredProcedure
                        ' The caller's parameter objects are added directly, so any output values
                        ' the provider writes land in the caller's array. A Nothing array is not
                        ' guarded here, unlike in the scalar functions.
                        objCm.Parameters.AddRange(params)
                        da.SelectCommand.CommandTimeout = 800   ' Raised from 600 secs to 800 secs to accommodate the load on aggregate reports
                        ' The adapter's own select command is replaced by objCm, so objCm's
                        ' timeout, text, type and parameters are what Fill runs.
                        da.SelectCommand = objCm
                        Try
                            ' Fill opens and closes the connection itself if it is closed, and
                            ' appends rows to tName in the caller's ds.
                            da.Fill(ds, tName)
                        Catch
                            ' The normal close below is skipped when Fill throws, so the
                            ' connection is disposed first. The rethrow lands in the
                            ' OleDbException or general catch, which returns False with eMsg set.
                            objCn.Dispose()
                            Throw
                        End Try
                        ' Closes only if something left the connection open, for example if
                        ' TestConnection left it open.
                        If objCn.State = ConnectionState.Open Then objCn.Close()
                        objCn = Nothing
                        da = Nothing
                        objCm = Nothing
                        Try
                            ' A listener that throws is ignored, so it cannot turn a completed
                            ' query into a False result.
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception

                        End Try
                        Return True
                    Else
                        ' With DirectFirst, a failed connection is not an error: control falls
                        ' through to the ws call below with UseWebService set.
                        If mSettings.ConnectionType = ConnectionTypes.DirectFirst Then
                            UseWebService = True
                        Else
                            eMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If
                End If
                ' Either binary type returns from inside this block when TestBinaryConnection
                ' succeeds. Otherwise it logs the server and port and falls back to ws
                ' (BinaryFirst) or returns False (Binary).
                If (mSettings.ConnectionType = ConnectionTypes.Binary) Or (mSettings.ConnectionType = ConnectionTypes.BinaryFirst) Then
                    If TestBinaryConnection() Then
                        ' OleDb parameters are packed into a DataSet to cross to bc, and dsp is
                        ' passed so the call can work on it.
                        Dim dsp As DataSet = ConvertParametersToDS(params)
                        ' The binary route passes gUsr.WSUsrJson, while the ws route below passes
                        ' gUsr.WSUsrBin. Keep these paired with the client that receives them.
                        Dim rtn As Boolean = bc.ExecuteSPFill(gUsr.WSUsrJson, spName, dsp, tName, ds, eMsg)
                        ' params is rebuilt from dsp after the call whatever rtn is, and because
                        ' params is ByRef the caller sees the new array.
                        params = ConvertDSToParams(dsp)
                        ' The token bc holds after the call is copied to gUsr on each binary call,
                        ' so it is available for later calls.
                        gUsr.BinaryToken = bc.BinaryToken
                        Return rtn
                    Else
                        _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = ConnectionTypes.BinaryFirst Then
                            UseWebService = True
                        Else
                            eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If
                ' Reached with UseWebService True for the WebService type, or for DirectFirst and
                ' BinaryFirst after their first route could not connect.
                If UseWebService Then
                    Dim dsp As DataSet = ConvertParametersToDS(params)
                    ' Same packing of parameters as the binary route. ws fills ds and eMsg
                    ' directly, and rtn is returned as is.
                    Dim rtn As Boolean = ws.ExecuteSPFill(gUsr.WSUsrBin, spName, dsp, tName, ds, eMsg)
                    params = ConvertDSToParams(dsp)
                    Try
                        ' Raised after the ws call whether rtn is True or False. The binary route
                        ' raises no connection-type event.
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception

                    End Try
                    Return rtn
                End If
            Catch ex As OleDbException
                ' The stored procedure name is passed as the log message template, so the log
                ' shows which procedure failed.
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "Data Exception: " & ex.Message
                Return False
            Catch ex As Net.WebException
                ' Network failures on the bc or ws routes end here with a "Web Exception:" prefix
                ' on eMsg.
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "Web Exception: " & ex.Message
                Return False
            Catch ex As Exception
                ' Any other exception, including a bubbling one from the Fill catch that is not an
                ' OleDbException, is logged and reported as "General Exception:".
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "General Exception: " & ex.Message
                Return False
            End Try
            ' Reached only when ConnectionType is none of the five values tested above, and then
            ' no query runs.
            Return True
        Catch ex As Exception
            ' Only exceptions escaping the inner catches, such as one thrown while logging, reach
            ' here. They are recorded as a fault and rethrown unchanged.
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "Data.StoredProcedure")
        End Try
    End Function
#End Region

#Region "ExecuteSPFill wo Params"
    ''' <summary>
    ''' Same routing as the overload with parameters, for procedures that take no parameters. The bc
    ''' and ws routes send the text "EXEC " &amp; spName instead of a stored-procedure call, so
    ''' spName "usp_X" becomes "EXEC usp_X".
    ''' </summary>
    Public Function ExecuteSPFill(ByVal spName As String, ByVal tName As String, ByRef ds As DataSet, ByRef eMsg As String) As Boolean
        ' The type list matches this four-argument overload exactly. Changing the signature
        ' without changing it makes GetMethod return Nothing.
        Dim timedMethod As Reflection.MethodBase = GetType(Data).GetMethod("ExecuteSPFill", New Type() {GetType(String), GetType(String), GetType(DataSet).MakeByRefType(), GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Data.StoredProcedure", New Object() {spName, tName, ds, eMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim objCn As OleDb.OleDbConnection
            Dim objCm As OleDb.OleDbCommand
            Dim da As OleDb.OleDbDataAdapter
            Dim UseWebService As Boolean
            Try
                UseWebService = (mSettings.ConnectionType = ConnectionTypes.WebService)
                If (mSettings.ConnectionType = ConnectionTypes.Direct) Or (mSettings.ConnectionType = ConnectionTypes.DirectFirst) Then
                    ' create the connection and command
                    objCn = New OleDbConnection(ConnectionString)
                    objCm = New OleDb.OleDbCommand("", objCn)

                    da = New OleDb.OleDbDataAdapter("", objCn)
                    ' Parameters are cleared but none are added, so spName must not require any.
                    If TestConnection(objCn, True) Then
                        objCm.Parameters.Clear()
                        objCm.CommandTimeout = 800   ' Raised from 600 secs to 800 secs to accommodate the load on aggregate reports
                        objCm.CommandText = spName
                        objCm.CommandType = CommandType.StoredProcedure
                        da.SelectCommand.CommandTimeout = 800   ' Raised from 600 secs to 800 secs to accommodate the load on aggregate reports
                        da.SelectCommand = objCm
                        Try
                            ' On failure the connection is disposed and the exception rethrown, as
                            ' in the parameter overload.
                            da.Fill(ds, tName)
                        Catch
                            objCn.Dispose()
                            Throw
                        End Try
                        If objCn.State = ConnectionState.Open Then objCn.Close()
                        objCn = Nothing
                        da = Nothing
                        objCm = Nothing
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception

                        End Try
                        Return True
                    Else
                        If mSettings.ConnectionType = ConnectionTypes.DirectFirst Then
                            UseWebService = True
                        Else
                            eMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If
                End If
                If (mSettings.ConnectionType = ConnectionTypes.Binary) Or (mSettings.ConnectionType = ConnectionTypes.BinaryFirst) Then
                    If TestBinaryConnection() Then
                        ' bc.SelectFillTable takes ds before tName, while ws.SelectFillTable below
                        ' takes tName before ds. The argument order differs between the two
                        ' clients.
                        Dim rtn As Boolean = bc.SelectFillTable(gUsr.WSUsrJson, "EXEC " & spName, ds, tName, eMsg)
                        gUsr.BinaryToken = bc.BinaryToken
                        Return rtn
                    Else
                        _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = ConnectionTypes.BinaryFirst Then
                            UseWebService = True
                        Else
                            eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If
                If UseWebService Then
                    Dim rtn As Boolean
                    ' gUsr.WSUsrBin is used here, as on every ws call in this class.
                    rtn = ws.SelectFillTable(gUsr.WSUsrBin, "EXEC " & spName, tName, ds, eMsg)
                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception

                    End Try
                    Return rtn
                End If
            Catch ex As OleDbException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "Data Exception: " & ex.Message
                Return False
            Catch ex As Net.WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "Web Exception: " & ex.Message
                Return False
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "General Exception: " & ex.Message
                Return False
            End Try
            ' As above, only an unhandled connection type reaches this line.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "Data.StoredProcedure")
        End Try
    End Function
#End Region

#Region "ExecuteSPScalarInteger"
    ''' <summary>
    ''' Runs spName and returns its single value as an Integer in scal. The route used reports
    ''' through eMsg and the Boolean result. params is optional (Nothing is allowed) on the direct
    ''' route.
    ''' </summary>
    Public Function ExecuteSPScalarInteger(ByVal spName As String, ByVal params() As OleDb.OleDbParameter, ByRef scal As Integer, ByRef eMsg As String) As Boolean
        Dim timedMethod As Reflection.MethodBase = GetType(Data).GetMethod("ExecuteSPScalarInteger", New Type() {GetType(String), GetType(OleDb.OleDbParameter()), GetType(Integer).MakeByRefType(), GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Data.StoredProcedure", New Object() {spName, params, scal, eMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim objCn As OleDb.OleDbConnection
            Dim objCm As OleDb.OleDbCommand
            Dim UseWebService As Boolean
            Try
                UseWebService = (mSettings.ConnectionType = ConnectionTypes.WebService)
                If (mSettings.ConnectionType = ConnectionTypes.Direct) Or (mSettings.ConnectionType = ConnectionTypes.DirectFirst) Then
                    ' create the connection and command
                    objCn = New OleDbConnection(ConnectionString)
                    objCm = New OleDb.OleDbCommand("", objCn)
                    If TestConnection(objCn, True) Then
                        objCm.Parameters.Clear()
                        objCm.CommandTimeout = 800   ' Raised from 600 secs to 800 secs to accommodate the load on aggregate reports
                        objCm.CommandText = spName
                        objCm.CommandType = CommandType.StoredProcedure
                        ' Nothing means no parameters here, so a caller can pass Nothing for a
                        ' procedure without arguments.
                        If params IsNot Nothing Then
                            objCm.Parameters.AddRange(params)
                        End If
                        Try
                            ' ExecuteScalar yields the first column of the first row, or Nothing
                            ' for no rows. The value then goes through iNull with a default of 0
                            ' before assignment.
                            scal = iNull(objCm.ExecuteScalar, 0, True)
                        Catch
                            ' The connection is disposed before the rethrow because the close
                            ' below would be skipped. The outer catches then report the failure.
                            objCn.Dispose()
                            Throw
                        End Try
                        If objCn.State = ConnectionState.Open Then objCn.Close()
                        objCn = Nothing
                        objCm = Nothing
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception

                        End Try
                        Return True
                    Else
                        If mSettings.ConnectionType = ConnectionTypes.DirectFirst Then
                            UseWebService = True
                        Else
                            eMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If
                End If
                If (mSettings.ConnectionType = ConnectionTypes.Binary) Or (mSettings.ConnectionType = ConnectionTypes.BinaryFirst) Then
                    If TestBinaryConnection() Then
                        ' On the bc and ws routes, scal is filled by the client call itself rather
                        ' than by a local conversion.
                        Dim ds As DataSet = ConvertParametersToDS(params)
                        Dim rtn As Boolean = bc.ExecuteScalarSPInteger(gUsr.WSUsrJson, spName, ds, scal, eMsg)
                        ' params is rebuilt from ds only when the call succeeded. Because params
                        ' is ByVal in this function, the new array stays local.
                        If rtn Then params = ConvertDSToParams(ds)
                        ' The token is copied whether or not the call succeeded.
                        gUsr.BinaryToken = bc.BinaryToken
                        Return rtn
                    Else
                        _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = ConnectionTypes.BinaryFirst Then
                            UseWebService = True
                        Else
                            eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If
                If UseWebService Then
                    Dim ds As DataSet = ConvertParametersToDS(params)
                    ' Same shape as the binary route, but against ws with gUsr.WSUsrBin.
                    Dim rtn As Boolean = ws.ExecuteScalarSPInteger(gUsr.WSUsrBin, spName, ds, scal, eMsg)
                    If rtn Then params = ConvertDSToParams(ds)
                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception

                    End Try
                    Return rtn
                End If
            Catch ex As OleDbException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "Data Exception: " & ex.Message
                Return False
            Catch ex As Net.WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "Web Exception: " & ex.Message
                Return False
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "General Exception: " & ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "Data.StoredProcedure")
        End Try
    End Function
#End Region

#Region "ExecuteSPScalarObject"
    ''' <summary>
    ''' Like ExecuteSPScalarInteger but returns the raw value as an Object. The bc and ws routes do
    ''' not use a scalar call: they fill a one-table DataSet and read its first cell.
    ''' </summary>
    Public Function ExecuteSPScalarObject(ByVal spName As String, ByVal params() As OleDb.OleDbParameter, ByRef scal As Object, ByRef eMsg As String) As Boolean
        Dim timedMethod As Reflection.MethodBase = GetType(Data).GetMethod("ExecuteSPScalarObject", New Type() {GetType(String), GetType(OleDb.OleDbParameter()), GetType(Object).MakeByRefType(), GetType(String).MakeByRefType()})
        LoggingService.MethodTimeLogger.Enter(timedMethod, "Data.StoredProcedure", New Object() {spName, params, scal, eMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Dim objCn As OleDb.OleDbConnection
            Dim objCm As OleDb.OleDbCommand
            Dim UseWebService As Boolean
            Try
                UseWebService = (mSettings.ConnectionType = ConnectionTypes.WebService)
                If (mSettings.ConnectionType = ConnectionTypes.Direct) Or (mSettings.ConnectionType = ConnectionTypes.DirectFirst) Then
                    ' create the connection and command
                    objCn = New OleDbConnection(ConnectionString)
                    objCm = New OleDb.OleDbCommand("", objCn)
                    If TestConnection(objCn, True) Then
                        objCm.Parameters.Clear()
                        objCm.CommandTimeout = 800   ' Raised from 600 secs to 800 secs to accommodate the load on aggregate reports
                        objCm.CommandText = spName
                        objCm.CommandType = CommandType.StoredProcedure
                        If params IsNot Nothing Then
                            objCm.Parameters.AddRange(params)
                        End If
                        Try
                            ' No conversion is applied here, so scal can be Nothing for no rows or
                            ' DBNull.Value for a null first cell.
                            scal = objCm.ExecuteScalar
                        Catch
                            objCn.Dispose()
                            Throw
                        End Try
                        If objCn.State = ConnectionState.Open Then objCn.Close()
                        objCn = Nothing
                        objCm = Nothing
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                        Catch ex As Exception

                        End Try
                        Return True
                    Else
                        If mSettings.ConnectionType = ConnectionTypes.DirectFirst Then
                            UseWebService = True
                        Else
                            eMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If
                End If
                If (mSettings.ConnectionType = ConnectionTypes.Binary) Or (mSettings.ConnectionType = ConnectionTypes.BinaryFirst) Then
                    If TestBinaryConnection() Then
                        Dim dsp As DataSet = ConvertParametersToDS(params)
                        Dim dsr As New DataSet()
                        ' The result is filled into a new DataSet under table name "RET" and read
                        ' back from Tables(0).
                        Dim rtn As Boolean = bc.ExecuteSPFill(gUsr.WSUsrJson, spName, dsp, "RET", dsr, eMsg)
                        If rtn Then
                            ' With no rows, scal keeps whatever value the caller passed in.
                            If dsr.Tables(0).Rows.Count > 0 Then
                                scal = dsr.Tables(0).Rows(0)(0)
                            End If
                            params = ConvertDSToParams(dsp)
                            gUsr.BinaryToken = bc.BinaryToken
                            Return True
                        Else
                            ' The token is still copied on failure. eMsg has already been set by
                            ' the bc call.
                            gUsr.BinaryToken = bc.BinaryToken
                            Return False
                        End If

                    Else
                        _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = ConnectionTypes.BinaryFirst Then
                            UseWebService = True
                        Else
                            eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If
                If UseWebService Then
                    Dim dsp As DataSet = ConvertParametersToDS(params)
                    Dim rtn As Boolean = False
                    Try
                        Dim dsr As New DataSet()
                        ' A False result from ws leaves scal untouched and skips the parameter
                        ' rebuild further down.
                        If ws.ExecuteSPFill(gUsr.WSUsrBin, spName, dsp, "RET", dsr, eMsg) Then
                            rtn = True
                            ' The first column of the first row is taken, as on the binary route,
                            ' which reads only row 0. With
                            ' no rows, scal keeps the value the caller passed in.
                            If dsr.Tables(0).Rows.Count > 0 Then
                                scal = dsr.Tables(0).Rows(0)(0)
                            End If
                        Else
                            rtn = False
                        End If
                    Catch ex As Exception
                        ' Matching is on the trimmed, lower-cased message, so case and surrounding
                        ' spaces do not matter. Any other exception is rethrown and caught by the
                        ' general catch below, which returns False.
                        If ex.Message.Trim.ToLower.Contains("input string was not in a correct format") Then
                            Dim dsrt As New DataSet()
                            'this simply catches any old web service not capable of returning an object
                            rtn = ws.ExecuteSPFill(gUsr.WSUsrBin, spName, dsp, "TEMP", dsrt, eMsg)
                            If dsrt.Tables(0).Rows.Count > 0 Then
                                scal = dsrt.Tables(0).Rows(0)(0)
                            End If
                        Else
                            'some other random error has occurred
                            Throw ex
                        End If
                    End Try
                    ' Rebuilt only on success, and as in the Integer version params is ByVal, so
                    ' the caller's array is not replaced.
                    If rtn Then params = ConvertDSToParams(dsp)
                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception

                    End Try
                    ' The event has already been raised whether the call succeeded or not, and rtn
                    ' carries the outcome.
                    Return rtn
                End If
            Catch ex As OleDbException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "Data Exception: " & ex.Message
                Return False
            Catch ex As Net.WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "Web Exception: " & ex.Message
                Return False
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                eMsg = "General Exception: " & ex.Message
                Return False
            End Try
            ' As in the other functions, reached only for a connection type none of the branches
            ' handle.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(timedMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(timedMethod, methodTimer.ElapsedMilliseconds, "Data.StoredProcedure")
        End Try
    End Function
#End Region

#End Region

End Class
End Namespace
