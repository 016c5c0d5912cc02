Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net
Imports System.Reflection
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects.Globals

Namespace CaliberData
    Partial Public Class Data
        Implements IDisposable
#Region "Declarations"

#End Region

#Region "Stored Procedures"

        ''' <summary>
        ''' Use this method to execute a stored procedure and store any output parameter values in the in the Parameter array.
        ''' </summary>
        ''' <param name="spName">Name of the stored procedure.</param>
        ''' <param name="params">Array of System.Data.OleDb.OleDbParameter objects.  The values are set and the references passed to the Stored Procedure.</param>
        ''' <param name="eMsg">If the method fails it will return false.  If this occurs, the eMsg will contain a description of the error.</param>
        ''' <returns>Returns True if successful.</returns>
        ''' <remarks></remarks>
        Public Function ExecuteSP(ByVal spName As String, ByRef params() As OleDbParameter, ByRef eMsg As String) As Boolean
            ' Enter runs outside the Try, so an exception here is neither reported as a fault nor
            ' timed.
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data.StoredProcedure", New Object() {spName, params, eMsg}, False)

            Dim bFallBack As Boolean
            Dim oConn As OleDbConnection = Nothing
            Dim oComm As OleDbCommand
            Dim oDataSet As DataSet
            Dim oretval As Object

            Dim oStopwatch As Stopwatch = Stopwatch.StartNew()
            Try
                Try
                    If (Me.mSettings.ConnectionType = ConnectionTypes.Direct Or Me.mSettings.ConnectionType = ConnectionTypes.DirectWithFallbackToWS) Then
                        oConn = New OleDbConnection(Me.ConnectionString)
                        oComm = New OleDbCommand("", oConn)
                        If TestConnection(oConn, True) Then

                            ' CommandTimeout is in seconds, so 800 allows 13 minutes 20 seconds
                            ' before the command is abandoned.
                            oComm.CommandTimeout = 800

                            oComm.Parameters.Clear()
                            oComm.CommandText = spName
                            oComm.CommandType = CommandType.StoredProcedure
                            ' The caller's own parameter objects are added, so output values land
                            ' in them directly and this path needs no copy-back. The OLE DB
                            ' provider binds stored procedure parameters by position, so the array
                            ' order must match the procedure's parameter order.
                            oComm.Parameters.AddRange(params)
                            oComm.ExecuteNonQuery()

                            If oConn.State = ConnectionState.Open Then
                                oConn.Close()
                            End If

                            oConn = Nothing
                            oComm = Nothing

                            'This event is raised when a successful data transaction occurs in order to display a connection icon on the form.
                            Try
                                ' Wrapped so that a failing handler cannot turn a completed call
                                ' into a failure.
                                RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                            Catch ex As Exception

                            End Try
                            Return True
                        Else
                            ' Only DirectWithFallbackToWS sets the flag. The binary block below is
                            ' skipped for direct types, so control goes straight to the
                            ' web-service block.
                            If mSettings.ConnectionType = ConnectionTypes.DirectWithFallbackToWS Then
                                bFallBack = True
                            Else
                                eMsg = "Direct connection failed for the following reason:  Unable to open connection."
                                Return False
                            End If
                        End If
                    End If
                    If mSettings.ConnectionType = ConnectionTypes.Binary Or mSettings.ConnectionType = ConnectionTypes.BinaryWithFallbackToWS Then
                        If TestBinaryConnection() Then
                            Dim oDS As DataSet = ConvertParametersToDS(params)
                            Dim success As Boolean = bc.ExecuteSP(gUsr.WSUsrJson, spName, oDS, eMsg)
                            ' The token is read back before success is checked, so it is refreshed
                            ' on failure as well.
                            gUsr.BinaryToken = bc.BinaryToken
                            ' Outputs come back only through the dataset. On success the ByRef
                            ' array is replaced with new parameter objects, so references the
                            ' caller kept to the old objects do not see the output values.
                            If success Then params = ConvertDSToParams(oDS)
                            Return success
                        Else
                            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                            If mSettings.ConnectionType = ConnectionTypes.BinaryWithFallbackToWS Then
                                bFallBack = True
                            Else
                                eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                                Return False
                            End If
                        End If
                    End If

                    If mSettings.ConnectionType = ConnectionTypes.WebService Or bFallBack Then
                        oDataSet = ConvertParametersToDS(params)
                        oretval = ws.ExecuteSP(gUsr.WSUsrBin, spName, oDataSet, eMsg)
                        ' oretval is typed Object, and CType turns it into the result. Only on
                        ' True is the ByRef array replaced with new objects holding the outputs.
                        If CType(oretval, Boolean) = True Then params = ConvertDSToParams(oDataSet)
                        'This event is raised when a successful data transaction occurs in order to display a connection icon on the form.
                        Try
                            ' Raised whatever the service returned, including False.
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                        Catch ex As Exception

                        End Try
                        Return CType(oretval, Boolean)
                    End If
                Catch ex As OleDbException
                    _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                    eMsg = "Data Exception: " & ex.Message
                    Return False
                Catch ex As WebException
                    _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                    eMsg = "Web Exception: " & ex.Message
                    Return False
                Catch ex As Exception
                    _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(ex, spName)
                    eMsg = "General Exception: " & ex.Message
                    Return False
                Finally
                    If oConn IsNot Nothing AndAlso oConn.State = ConnectionState.Open Then
                        oConn.Close()
                    End If
                End Try

                ' Reached only when ConnectionType matches none of the branches above; nothing is
                ' executed and True is returned.
                Return True
            Catch ex As Exception
                ' The inner handlers already turn every exception into False with a message. This
                ' block only sees exceptions raised inside those handlers, which are logged as
                ' faults and rethrown.
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                ' Runs on every exit, including the early returns, so each call logs one timing.
                oStopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oStopwatch.ElapsedMilliseconds, "Data.StoredProcedure")
            End Try
        End Function


        ''' <summary>
        ''' As of Calibre 4.0.9800, this Function has been repaired and fully tested.
        ''' </summary>
        ''' <param name="oDataTables">The dictionary of tables to insert prior to execution of the stored procedure</param>
        ''' <param name="oParams">OleDbParameters default to an OUT direction.  Using this method, one or more of the parameters will be assigned the appropriate values.</param>
        ''' <param name="sSPName">Name of the stored procedure</param>
        ''' <param name="sErrMsg">Return the error message within</param>
        ''' <returns>Returns the execution status.  Check the err message for detailed error info if status is false</returns>
        Public Function ExecuteSPWithTableInputs(ByVal oDataTables As Dictionary(Of String, DataTable), ByRef oParams() As OleDbParameter, ByVal sSPName As String, ByRef sErrMsg As String) As Boolean
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data.StoredProcedure", New Object() {oDataTables, oParams, sSPName, sErrMsg}, False)

            Dim bFallback As Boolean
            Dim oRawParams As List(Of SqlParameter) = New List(Of SqlParameter)
            'Since the DB Library was designed with Microsoft, who has ADO as the only consumer of the library, our designs tend to reflect similar
            'conventions and methods.  MS has a concept of 'Params.Add()' and generally, adding to the collection appears as a FIFO queue. You have
            'to play a bit of DB objects (ADO vs ODBC/OLEDB yada yada) but generally its tried and true.  For this prupose, the DB Library of 3.0.0 forward
            'assumes ADO or OLEDB getting to the DB through ODBC.  In Calibre.v4, this will most likely bode changes for what is primary - ADO or ODBC Driver 
            'which classifies as native for Postgres.  The following function was made to work however initially, some days later, and why I have the following comments
            'I found that the implementation was reversed.  I coded this family of functions as if in the final CALIBRE 4.0, we would primaritly use 
            'ADO to go through the DB (Postgres) via the ODBC Driver (see how that worked?)  Therefore, to keep things simple, I'm loading the OleDbParamerer
            'in an IDictionary (similar to the C# 'Map') where the key is the supplied name.  In large stack procedures, certain conditional code holds
            'and follows.  In some cases, the OleDb execution is primary and the fallback is to Direct then Binary then WS.  In others, the primary is 
            'direct then WS.  The primary reason for this is that standard since V4.0 for CALIBRE is where we want to be - primarily, Direct > WS.  Please
            'notice that there is no longer a (near painful) 'fall back' connection type in the case of direct failure but no WS style access nor present
            'use of the 'Fall back' for binary.  We'd uniformly go with the primary > secondary standard even though it does not appear to be free style
            'to the final solution.  Keep this in mind when you notice inconsistencies - we still want to follow the standard per the documentation however
            'revisions need to move forward.

            Dim oStopwatch As Stopwatch = Stopwatch.StartNew()
            Try
                For ii As Integer = 0 To oParams.Count - 1
                    Dim q As SqlParameter = New SqlParameter(oParams(ii).ParameterName, oParams(ii).DbType)
                    q.Value = oParams(ii).Value
                    q.Direction = oParams(ii).Direction
                    ' The constructor above receives a DbType, which does not widen to SqlDbType,
                    ' so Visual Basic binds the name-and-value overload. The real value is only
                    ' set on the line above, and the type only takes effect here; dropping either
                    ' line leaves the enum as the value or a type inferred from it.
                    q.DbType = oParams(ii).DbType
                    oRawParams.Add(q)
                Next
                Try
                    If Me.mSettings.ConnectionType = ConnectionTypes.Direct Or Me.mSettings.ConnectionType = ConnectionTypes.DirectWithFallbackToWS Then
                        Dim cn As OleDbConnection = New OleDbConnection(Me.ConnectionString)
                        Dim cmd As OleDbCommand = New OleDbCommand("", cn)
                        Dim da As OleDbDataAdapter = New OleDbDataAdapter("", cn)
                        If TestConnection(cn, False) Then
                            Dim core As SQLData = New SQLData(Me.ConnectionString)
                            ' A False result is thrown so that the handler below logs it and
                            ' returns False with the same message.
                            If Not core.ExecuteSPWithTableInputs(oDataTables, oRawParams.ToArray, sSPName, sErrMsg) Then
                                Throw New Exception(sErrMsg)
                            End If
                            ' Only Output parameters are copied back on this path; InputOutput and
                            ' ReturnValue parameters keep their caller-side values.
                            If oRawParams.Any(Function(p) p.Direction = ParameterDirection.Output) Then
                                For Each p As SqlParameter In oRawParams.Where(Function(p1) p1.Direction = ParameterDirection.Output)
                                    ' Always found, because every copy was made from oParams under
                                    ' the same name. With duplicate names, the first match gets
                                    ' the value.
                                    Dim q As OleDbParameter = oParams.FirstOrDefault(Function(p1) p1.ParameterName = p.ParameterName)
                                    q.Value = p.Value
                                Next
                            End If
                        Else
                            If mSettings.ConnectionType = ConnectionTypes.DirectWithFallbackToWS Then
                                bFallback = True
                            Else
                                sErrMsg = "Direct connection failed for the following reason:  Unable to open connection."
                                Return False
                            End If
                        End If
                    ElseIf Me.mSettings.ConnectionType = ConnectionTypes.Binary Or Me.mSettings.ConnectionType = ConnectionTypes.BinaryWithFallbackToWS Then
                    Else
                        ' Reached only for types outside the direct and binary families.
                        ' WebService sets the flag that selects the web-service block.
                        If mSettings.ConnectionType = ConnectionTypes.DirectWithFallbackToWS Or mSettings.ConnectionType = ConnectionTypes.WebService Then
                            bFallback = True
                        Else
                            sErrMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If

                    If mSettings.ConnectionType = ConnectionTypes.Binary Or mSettings.ConnectionType = ConnectionTypes.BinaryWithFallbackToWS Then
                        If TestBinaryConnection() Then
                            ' Binary Path
                            Dim oDataSet As DataSet = New DataSet
                            Dim inParams As DataTable = New DataTable
                            inParams = ConvertParametersToDT(oRawParams.ToArray)
                            oDataSet.Tables.Add(inParams)
                            If Not bc.ExecuteSPWithTableInputs(gUsr.WSUsrJson, oDataTables, oDataSet, sSPName, sErrMsg) Then
                                Throw New Exception(sErrMsg)
                            End If
                            ' Read only after a successful call, since a failure throws first.
                            gUsr.BinaryToken = bc.BinaryToken
                            ' The outputs are read from the table with the same name as the one
                            ' sent, so the call must return it under that name. The ByRef array is
                            ' then replaced with new objects.
                            oParams = ConvertDTToOleDbParameters(oDataSet.Tables(inParams.TableName))
                        Else
                            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                            If mSettings.ConnectionType = ConnectionTypes.BinaryWithFallbackToWS Then
                                bFallback = True
                            Else
                                sErrMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                                Return False
                            End If
                        End If
                    End If

                    If mSettings.ConnectionType = ConnectionTypes.WebService Or bFallback Then
                        ' WS Path
                        Dim oDataSet As DataSet = New DataSet
                        Dim inparamsdt As DataTable
                        inparamsdt = New DataTable
                        ' oDataTables is sent as a single Key/Value table.
                        ' ConvertDictionaryToDataTable throws on Nothing, so this path needs a
                        ' dictionary even when no tables are passed.
                        inparamsdt = ConvertDictionaryToDataTable(oDataTables)
                        Dim inCrit As DataTable
                        inCrit = ConvertParametersToDT(oRawParams.ToArray)
                        oDataSet.Tables.Add(inCrit)

                        If Not ws.ExecuteSPWithTableInputs(gUsr.WSUsrBin, inparamsdt, oDataSet, sSPName, sErrMsg) Then
                            Throw New Exception(sErrMsg)
                        End If
                        oParams = ConvertDTToOleDbParameters(oDataSet.Tables(inCrit.TableName))
                    End If
                Catch ex As Exception
                    _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(ex, sSPName)
                    ' Unlike ExecuteSP, the message carries no prefix naming the kind of
                    ' exception.
                    sErrMsg = ex.Message
                    Return False
                End Try
                ' The direct path ends here on success, as it has no return of its own.
                Return True
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                oStopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oStopwatch.ElapsedMilliseconds, "Data.StoredProcedure")
            End Try
        End Function

        Private Function ConvertDictionaryToDataTable(oDictionary As IDictionary) As DataTable

            Dim result As New DataTable("ConvertedDictionary")

            ' Column types come from the runtime type's two generic arguments, so Dictionary(Of
            ' String, DataTable) gives a String Key column and a DataTable Value column. A Nothing
            ' argument or a non-generic dictionary throws here.
            Dim types = oDictionary.GetType.GetGenericArguments()
            result.Columns.Add("Key", types(0))
            result.Columns.Add("Value", types(1))

            ' Populate Datatable.
            For i As Integer = 0 To oDictionary.Count - 1
                ' One row per entry, pairing each table with its key. An empty dictionary yields
                ' both columns and no rows.
                result.Rows.Add(oDictionary.Keys(i), oDictionary.Values(i))
            Next

            Return result

        End Function

        ''' <summary>
        ''' pass optional datatables for store plocedure inputs and get output datatable.
        ''' currently implemented for webservice and binary call (store procedure running on server). can be incorporated
        ''' for other connection types (if required) by creating appropriate sql statement based on data tables provided.
        ''' (sprocTableinput- ssp_executespfromws and ssp_executespwithtableinputfrombinary)
        ''' </summary>
        ''' <param name="oDataTables">dictionary of datatables. App calling this method should know that key pair naming convention used. for some inhouse defined store procedures.</param>
        ''' <param name="oParams"></param>
        ''' <param name="sSPName">name of store procedure contining sptableinput</param>
        ''' <param name="oDataSet">out datatable with format same as sptableinput</param>
        Public Function ExecuteSPFillWithTableInputs(ByVal oDataTables As Dictionary(Of String, DataTable), ByVal oParams() As OleDbParameter, ByVal sSPName As String, ByVal tableName As String, ByRef oDataSet As DataSet, ByRef sErrMsg As String) As Boolean
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data.StoredProcedure", New Object() {oDataTables, oParams, sSPName, tableName, oDataSet, sErrMsg}, False)

            Dim oStopwatch As Stopwatch = Stopwatch.StartNew()
            Try
                Dim retval As Boolean
                ' On the direct path, the overload below returns its result under the table name
                ' "results", which this wrapper then renames.
                retval = ExecuteSPFillWithTableInputs(oDataTables, oParams, sSPName, oDataSet, sErrMsg)
                If retval = True Then
                    ' If no table named "results" comes back, Tables returns Nothing and this line
                    ' throws. The same happens if tableName already names another table in the
                    ' set. Either exception is logged as a fault and rethrown rather than returned
                    ' as False.
                    oDataSet.Tables("results").TableName = tableName
                End If
                Return retval
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                ' This wrapper and the overload each log their own timing, so one call produces
                ' two entries.
                oStopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oStopwatch.ElapsedMilliseconds, "Data.StoredProcedure")
            End Try
        End Function

        ''' <summary>
        ''' pass optional datatables for store plocedure inputs and get output datatable.
        ''' currently implemented for webservice and binary call (store procedure running on server). can be incorporated
        ''' for other connection types (if required) by creating appropriate sql statement based on data tables provided.
        ''' (sprocTableinput- ssp_executespfromws and ssp_executespwithtableinputfrombinary)
        ''' </summary>
        ''' <param name="oDataTables">dictionary of datatables. App calling this method should know that key pair naming convention used. for some inhouse defined store procedures.</param>
        ''' <param name="oParams"></param>
        ''' <param name="sSPName">name of store procedure or sptableinput procedure</param>
        ''' <param name="oDataSet">output of sptableinput procedure.</param>
        Public Function ExecuteSPFillWithTableInputs(ByVal oDataTables As Dictionary(Of String, DataTable), ByVal oParams() As OleDbParameter, ByVal sSPName As String, ByRef oDataSet As DataSet, ByRef sErrMsg As String) As Boolean
            LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Data.StoredProcedure", New Object() {oDataTables, oParams, sSPName, oDataSet, sErrMsg}, False)

            Dim bFallBack As Boolean
            Dim oRawParams As List(Of SqlParameter)
            'Since the DB Library was designed with Microsoft, who has ADO as the only consumer of the library, our designs tend to reflect similar
            'conventions and methods.  MS has a concept of 'Params.Add()' and generally, adding to the collection appears as a FIFO queue. You have
            'to play a bit of DB objects (ADO vs ODBC/OLEDB yada yada) but generally its tried and true.  For this prupose, the DB Library of 3.0.0 forward
            'assumes ADO or OLEDB getting to the DB through ODBC.  In Calibre.v4, this will most likely bode changes for what is primary - ADO or ODBC Driver 
            'which classifies as native for Postgres.  The following function was made to work however initially, some days later, and why I have the following comments
            'I found that the implementation was reversed.  I coded this family of functions as if in the final CALIBRE 4.0, we would primaritly use 
            'ADO to go through the DB (Postgres) via the ODBC Driver (see how that worked?)  Therefore, to keep things simple, I'm loading the OleDbParamerer
            'in an IDictionary (similar to the C# 'Map') where the key is the supplied name.  In large stack procedures, certain conditional code holds
            'and follows.  In some cases, the OleDb execution is primary and the fallback is to Direct then Binary then WS.  In others, the primary is 
            'direct then WS.  The primary reason for this is that standard since V4.0 for CALIBRE is where we want to be - primarily, Direct > WS.  Please
            'notice that there is no longer a (near painful) 'fall back' connection type in the case of direct failure but no WS style access nor present
            'use of the 'Fall back' for binary.  We'd uniformly go with the primary > secondary standard even though it does not appear to be free style
            'to the final solution.  Keep this in mind when you notice inconsistencies - we still want to follow the standard per the documentation however
            'revisions need to move forward.

            Dim oStopwatch As Stopwatch = Stopwatch.StartNew()
            Try
                Try
                    ' Only name and value are copied, so the copies keep the default Input
                    ' direction. Because oParams is ByVal, no output values reach the caller from
                    ' this method.
                    oRawParams = New List(Of SqlParameter)
                    For ii As Integer = 0 To oParams.Count - 1
                        Dim q As SqlParameter = New SqlParameter(oParams(ii).ParameterName, oParams(ii).DbType)
                        q.Value = oParams(ii).Value
                        oRawParams.Add(q)
                    Next
                    If Me.mSettings.ConnectionType = ConnectionTypes.Direct Or Me.mSettings.ConnectionType = ConnectionTypes.DirectWithFallbackToWS Then
                        Dim cn As OleDbConnection = New OleDbConnection(Me.ConnectionString)
                        Dim cmd As OleDbCommand = New OleDbCommand("", cn)
                        Dim da As OleDbDataAdapter = New OleDbDataAdapter("", cn)
                        If TestConnection(cn, False) Then
                            Dim core As SQLData = New SQLData(Me.ConnectionString())
                            ' "results" is the name that the wrapper overload renames to its own
                            ' table name.
                            If Not core.ExecuteSPFillWithTableInputs(oDataTables, oRawParams.ToArray, sSPName, "results", oDataSet, sErrMsg) Then
                                Throw New Exception(sErrMsg)
                            End If
                        Else
                            If mSettings.ConnectionType = ConnectionTypes.DirectWithFallbackToWS Then
                                bFallBack = True
                            Else
                                sErrMsg = "Direct connection failed for the following reason:  Unable to open connection."
                                Return False
                            End If

                        End If
                    End If

                    If mSettings.ConnectionType = ConnectionTypes.Binary Or mSettings.ConnectionType = ConnectionTypes.BinaryWithFallbackToWS Then
                        If Me.TestBinaryConnection Then
                            ' Binary Path
                            Dim ds As New List(Of KeyValuePair(Of String, DataTable))
                            Dim dtParams As DataTable = ConvertParametersToDT(oRawParams.ToArray)
                            ' The result is returned as is, without throwing, so sErrMsg holds
                            ' whatever message the call set. The token is read back whether or not
                            ' the call succeeded.
                            Dim retVal As Boolean = Me.bc.ExecuteSPFillWithTableInput(gUsr.WSUsrJson, oDataTables, dtParams, sSPName, oDataSet, sErrMsg)
                            gUsr.BinaryToken = Me.bc.BinaryToken
                            Return retVal
                        Else
                            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                            If mSettings.ConnectionType = ConnectionTypes.BinaryWithFallbackToWS Then
                                bFallBack = True
                            Else
                                sErrMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                                Return False
                            End If
                        End If
                    End If

                    If mSettings.ConnectionType = ConnectionTypes.WebService Or bFallBack Then
                        ' WS Path
                        Dim dic As New List(Of KeyValuePair(Of String, DataTable))
                        Dim inparamsdt As DataTable
                        inparamsdt = New DataTable
                        inparamsdt = ConvertDictionaryToDataTable(oDataTables)
                        Dim inCrit As DataTable
                        inCrit = ConvertParametersToDT(oRawParams.ToArray)
                        ' oDataTables goes as one Key/Value table and the parameters as a second
                        ' table. The result is returned without throwing.
                        Return ws.ExecuteSPFillWithTableInput(gUsr.WSUsrBin, inparamsdt, inCrit, sSPName, oDataSet, sErrMsg)
                    End If
                Catch ex As Exception
                    _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(ex, sSPName)
                    sErrMsg = ex.Message
                    Return False
                End Try
                ' The direct path ends here on success, since it has no return of its own.
                Return True
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
                Throw
            Finally
                oStopwatch.Stop()
                LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), oStopwatch.ElapsedMilliseconds, "Data.StoredProcedure")
            End Try
        End Function


#End Region

    End Class
End Namespace
