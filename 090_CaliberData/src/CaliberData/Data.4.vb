' Runs a SQL SELECT and returns the result through one of three transports, chosen by
' mSettings.ConnectionType: direct OLE DB, the binary client bc, or the web service ws. The "Then"
' modes fall back to the web service when the first transport is unavailable. Each method
' validates the SQL first, reports failure through its Boolean result and erMsg, raises
' GotConnectionType on success, and is timed by MethodTimeLogger, with faults logged and rethrown.
' The methods differ in where rows land: SelectFillTable replaces or fills a single DataTable,
' SelectFill merges each result table into the caller's DataSet by name, and SelectFillDataset
' fills or adds tables to the caller's DataSet directly.
Option Strict Off
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Net
Imports System.Reflection
Imports CaliberData.CaliberWS
Imports BinaryClient
Imports LoggingService
Imports AlmeVo.Enums
Imports SharedObjects.Globals
Imports Serilog

Namespace CaliberData
Partial Public Class Data
    Implements IDisposable

#Region "Private Variables"

#End Region

#Region "Public Functions"
#Region "Direct Data Access"
    Public Function SelectFillTable(sql As String, ByRef dt As DataTable, ByRef erMsg As String, Optional ByVal tablename As String = "") As Boolean

        ' The call and its arguments are logged on entry, and the stopwatch spans the whole call;
        ' the Finally block logs the elapsed milliseconds under the same "Data.Query" category on
        ' every exit path, including Return and rethrow.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Data.Query", New Object() {sql, dt, erMsg, tablename}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try

            ' Queries the default database. 
            Dim isWebservice As Boolean
            Dim oCon As OleDbConnection
            Dim oQry As OleDbDataAdapter

            Try
                ' Invalid SQL returns False at once, before any connection is created, leaving
                ' erMsg as ValidateSQL set it.
                If ValidateSQL(sql, erMsg) = False Then Return False
                ' Pure Webservice mode starts with isWebservice already True and matches neither
                ' the direct nor the binary block, so only the final web service block runs.
                isWebservice = mSettings.ConnectionType = ConnectionTypes.Webservice
                ' A caller may pass Nothing, so a fresh table is created as a Fill target; the
                ' binary and web paths later replace dt with a copy anyway.
                If dt Is Nothing Then
                    dt = New DataTable
                End If
                ' Both Database and DatabaseThenWebservice try OLE DB first; they differ only when
                ' the connection test fails.
                If mSettings.ConnectionType = ConnectionTypes.Database Or mSettings.ConnectionType = ConnectionTypes.DatabaseThenWebservice Then
                    oCon = New OleDbConnection(ConnectionString)
                    oQry = New OleDbDataAdapter("", oCon)
                    ' The query runs only when TestConnection accepts the connection; otherwise
                    ' the mode decides between fallback and failure.
                    If TestConnection(oCon, False) Then

                        Try
                            ' The adapter was built with empty command text, so the SQL is set
                            ' here; the timeout is in seconds, and the parameters are cleared so
                            ' the text runs with none attached.
                            oQry.SelectCommand.CommandTimeout = 800
                            oQry.SelectCommand.CommandText = sql
                            oQry.SelectCommand.CommandType = CommandType.Text
                            oQry.SelectCommand.Parameters.Clear()
                            ' Fill adds rows to whatever dt already holds, so a table passed in
                            ' with rows keeps them.
                            oQry.Fill(dt)

                            ' The table name is only overwritten when one is given; otherwise
                            ' Fill's naming is kept.
                            If tablename <> "" Then
                                dt.TableName = tablename
                            End If

                            ' Calling dispose to avoid memory leaks
                            oQry.Dispose()
                            oCon.Dispose()

                            oQry = Nothing
                            oCon = Nothing
                            GCwrap.Collect()
                            GCwrap.WaitForPendingFinalizers()
                            ' Only this direct path reports CurrentConnectionTypes.Direct.
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                            Return True

                        Catch ex As Exception
                            ' An error while running the query returns False even in
                            ' DatabaseThenWebservice mode; the web service fallback is taken only
                            ' when the connection test fails, not when the query itself fails.
                            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, sql)
                            erMsg = "SelectFillTable failed for the following reason:  " & ex.Message
                            Return False
                        End Try

                    Else
                        ' Setting isWebservice routes control to the web service block below; the
                        ' binary block is skipped because this mode is not a binary one.
                        If mSettings.ConnectionType = ConnectionTypes.DatabaseThenWebservice Then
                            isWebservice = True
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.NoConnection)
                            Return False
                        End If
                    End If
                End If

                ' Binary and BinaryThenWebService both try the binary client first; only the
                ' second falls back.
                If mSettings.ConnectionType = ConnectionTypes.Binary Or mSettings.ConnectionType = ConnectionTypes.BinaryThenWebService Then
                    If TestBinaryConnection() Then
                        Dim ds As DataSet
                        ds = New DataSet
                        ' A default name is supplied for the binary call, so after this tablename
                        ' is never empty and the result table is always renamed.
                        If tablename = "" Then tablename = "Table0"
                        ' On failure the binary client's erMsg is logged with the SQL and passed
                        ' back to the caller unchanged.
                        If Not bc.SelectFillTable(gUsr.WSUsrJson, sql, ds, tablename, erMsg) Then
                            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error($"{erMsg} - {sql}")
                            Return False
                        Else
                            ' The token held by the binary client after a successful call is
                            ' stored back on gUsr for later calls.
                            gUsr.BinaryToken = bc.BinaryToken
                            ' Only the first returned table is kept, as a copy detached from ds.
                            ' An empty DataSet counts as failure, with no erMsg added here.
                            If ds.Tables.Count > 0 Then
                                dt = ds.Tables.Item(0).Copy
                                If tablename <> "" Then
                                    dt.TableName = tablename
                                End If
                                ' Binary success is reported as WebService, not Direct.
                                RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    Else
                        ' The unavailable binary endpoint is logged in both binary modes, before
                        ' deciding whether to fall back.
                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = ConnectionTypes.BinaryThenWebService Then
                            isWebservice = True
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If

                ' Reached in Webservice mode, or after either fallback has set the flag.
                If isWebservice Then
                    'Web service access
                    Dim ds As DataSet
                    ds = New DataSet
                    If tablename = "" Then tablename = "Table0"
                    ' The web service is given gUsr.WSUsrBin(), while the binary client above is
                    ' given gUsr.WSUsrJson.
                    If Not ws.SelectFillTable(gUsr.WSUsrBin(), sql, tablename, ds, erMsg) Then
                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error($"{erMsg} - {sql}")
                        Return False
                    Else
                        If ds.Tables.Count > 0 Then
                            dt = ds.Tables.Item(0).Copy
                            If tablename <> "" Then
                                dt.TableName = tablename
                            End If
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                            Return True
                        Else
                            Return False
                        End If
                    End If
                End If
            Catch EX1 As OleDbException
                ' These handlers cover exceptions outside the guarded direct fill, such as from
                ' building the connection or from the binary and web calls. They prefix erMsg with
                ' the exception kind and return False without rethrowing.
                erMsg = "Data Exception: " & EX1.Message
                Return False
            Catch EX3 As WebException
                erMsg = "Web Exception: " & EX3.Message
                Return False
            Catch ex As Exception
                erMsg = "General Exception: " & ex.Message
                Return False
            End Try
            ' Reached only when the connection type matches none of the branches above; the method
            ' then reports success with dt untouched, or as a new empty table.
            Return True

        Catch faultEx As Exception
            ' Only exceptions escaping the inner handlers reach here; they are logged as a fault
            ' and rethrown to the caller.
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), faultEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Data.Query")
        End Try

    End Function
    ''' <summary>
    ''' Results are merged into the caller's DataSet by table name rather than replacing it, so
    ''' repeated calls with the same TableName accumulate rows in one table.
    ''' </summary>
    Public Function SelectFill(SQL As String, TableName As String, ByRef ds As DataSet, Optional ByRef erMsg As String = "") As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Data.Query", New Object() {SQL, TableName, ds, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Queries the default database. 
            Dim isWebservice As Boolean
            Dim oCon As OleDbConnection
            Dim oQry As OleDbDataAdapter

            Try
                If ValidateSQL(SQL, erMsg) = False Then Return False
                isWebservice = mSettings.ConnectionType = ConnectionTypes.Webservice
                If mSettings.ConnectionType = ConnectionTypes.Database Or mSettings.ConnectionType = ConnectionTypes.DatabaseThenWebservice Then
                    oCon = New OleDbConnection(ConnectionString)
                    oQry = New OleDbDataAdapter("", oCon)
                    If TestConnection(oCon, False) Then

                        Try
                            ' The direct fill goes into a temporary DataSet so its tables can be
                            ' merged into ds by name afterwards, instead of Fill writing into ds
                            ' directly.
                            Dim dsTemp As DataSet = New DataSet
                            oQry.SelectCommand.CommandTimeout = 800
                            oQry.SelectCommand.CommandText = SQL
                            oQry.SelectCommand.CommandType = CommandType.Text
                            oQry.SelectCommand.Parameters.Clear()
                            ' When the SQL returns several result sets, Fill names them TableName,
                            ' TableName1, TableName2 and so on, which the merge loop below relies
                            ' on.
                            oQry.Fill(dsTemp, TableName)

                            ' Calling dispose to avoid memory leaks
                            oQry.Dispose()
                            oCon.Dispose()

                            oQry = Nothing
                            oCon = Nothing


                            ' Single result: for example, if ds already holds "Orders" with 10
                            ' rows and the query returns 5, Merge adds them to that table (rows
                            ' matching a primary key are updated instead). If ds has no "Orders"
                            ' table, a copy is added.
                            If dsTemp.Tables.Count = 1 Then
                                If ds.Tables.Contains(TableName) Then
                                    ds.Tables(TableName).Merge(dsTemp.Tables.Item(0).Copy)
                                Else
                                    ds.Tables.Add(dsTemp.Tables.Item(0).Copy)
                                End If
                            Else
                                ' Several results: each table is merged into, or added to, ds
                                ' under its own name.
                                For Each SourceTable As DataTable In dsTemp.Tables
                                    If ds.Tables.Contains(SourceTable.TableName) Then
                                        ds.Tables(SourceTable.TableName).Merge(SourceTable.Copy)
                                    Else
                                        ds.Tables.Add(SourceTable.Copy)
                                    End If
                                Next
                            End If
                            dsTemp.Dispose()
                            GCwrap.Collect()
                            GCwrap.WaitForPendingFinalizers()
                            Try
                                ' Only this direct path guards the event. On the binary and web
                                ' paths a handler exception falls to the outer catch and the call
                                ' returns False.
                                RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                            Catch ex As Exception    'ignore error from subscribers
                            End Try
                            Return True

                        Catch ex As Exception
                            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, SQL)
                            ' As in SelectFillTable, a query error here returns False without
                            ' trying the web service, even in DatabaseThenWebservice mode.
                            erMsg = ex.Message
                            Return False
                        End Try

                    Else
                        If mSettings.ConnectionType = ConnectionTypes.DatabaseThenWebservice Then
                            isWebservice = True
                            ' Before falling back, the existing table is emptied so that the web
                            ' rows merged into it replace the old rows rather than adding to them.
                            ' For example, a table holding 10 rows is cleared and then holds only
                            ' the rows the web service returns.
                            If ds.Tables.Contains(TableName) Then
                                Dim dt As DataTable = ds.Tables(TableName)
                                dt.Clear()
                            End If
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If
                End If
                If mSettings.ConnectionType = ConnectionTypes.Binary Or mSettings.ConnectionType = ConnectionTypes.BinaryThenWebService Then
                    If TestBinaryConnection() Then
                        Dim ds2 As DataSet
                        ds2 = New DataSet
                        Try
                            ' The binary client returns a new DataSet, replacing the empty one
                            ' created just above; an exception from the call is logged and
                            ' returned as a retrieval error.
                            ds2 = bc.SelectFill(gUsr.WSUsrJson, SQL, TableName, erMsg)
                            gUsr.BinaryToken = bc.BinaryToken
                        Catch ex As Exception
                            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, SQL)
                            erMsg = "There was an error retrieving your data. " & ex.Message
                            Return False
                        End Try
                        ' A Nothing result is a failure; erMsg is whatever the binary client set.
                        If ds2 Is Nothing Then
                            Return False
                        End If
                        ' The same merge rules as the direct path: a single table goes under
                        ' TableName, and several tables each go under their own names.
                        If ds2.Tables.Count = 1 Then
                            If ds.Tables.Contains(TableName) Then
                                ds.Tables(TableName).Merge(ds2.Tables.Item(0).Copy)
                            Else
                                ds.Tables.Add(ds2.Tables.Item(0).Copy)
                            End If
                        Else
                            For Each SourceTable As DataTable In ds2.Tables
                                If ds.Tables.Contains(SourceTable.TableName) Then
                                    ds.Tables(SourceTable.TableName).Merge(SourceTable.Copy)
                                Else
                                    ds.Tables.Add(SourceTable.Copy)
                                End If
                            Next
                        End If
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                        Return True
                    Else
                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = ConnectionTypes.BinaryThenWebService Then
                            isWebservice = True
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If
                If isWebservice = True Then
                    'Web service access
                    Dim ds2 As DataSet
                    ds2 = New DataSet
                    ' Only this method sets the web service timeout before calling.
                    ws.Timeout = -1

                    Try
                        ' As with the binary call, an exception is logged with the SQL and turned
                        ' into a retrieval error message.
                        ds2 = ws.SelectFill(gUsr.WSUsrBin(), SQL, TableName, erMsg)
                    Catch ex As Exception
                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, SQL)
                        erMsg = "There was an error retrieving your data. " & ex.Message
                        Return False
                    End Try
                    If ds2 Is Nothing Then
                        Return False
                    End If
                    ' Web results are merged into ds with the same single-table and multi-table
                    ' rules as the other two paths.
                    If ds2.Tables.Count = 1 Then
                        If ds.Tables.Contains(TableName) Then
                            ds.Tables(TableName).Merge(ds2.Tables.Item(0).Copy)
                        Else
                            ds.Tables.Add(ds2.Tables.Item(0).Copy)
                        End If
                    Else
                        For Each SourceTable As DataTable In ds2.Tables
                            If ds.Tables.Contains(SourceTable.TableName) Then
                                ds.Tables(SourceTable.TableName).Merge(SourceTable.Copy)
                            Else
                                ds.Tables.Add(SourceTable.Copy)
                            End If
                        Next
                    End If
                    RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Return True
                End If
            Catch EX1 As OleDbException
                ' Unlike SelectFillTable, each outer handler here logs the exception with the SQL
                ' before returning False.
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(EX1, SQL)
                erMsg = "Data Exception: " & EX1.Message
                Return False
            Catch EX3 As WebException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(EX3, SQL)
                erMsg = "Web Exception: " & EX3.Message
                Return False
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, SQL)
                erMsg = "General Exception: " & ex.Message
                Return False
            End Try
            ' Reached only when the connection type matches no branch; ds is returned unchanged
            ' and the call reports success.
            Return True

        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), faultEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Data.Query")
        End Try
    End Function

    ''' <summary>
    ''' Unlike SelectFill, the direct path fills ds in place, and the binary and web paths add
    ''' copied tables without merging, so those paths require that ds not already hold a table with
    ''' the returned names.
    ''' </summary>
    Public Function SelectFillDataset(ByVal SQL As String, ByVal TableName As String, ByRef ds As DataSet, ByRef erMsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Data.Query", New Object() {SQL, TableName, ds, erMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Queries the default database. 
            Dim isWebservice As Boolean
            Dim oCon As OleDbConnection
            Dim oQry As OleDbDataAdapter
            Try
                If ValidateSQL(SQL, erMsg) = False Then Return False
                isWebservice = mSettings.ConnectionType = ConnectionTypes.Webservice
                If mSettings.ConnectionType = ConnectionTypes.Database Or mSettings.ConnectionType = ConnectionTypes.DatabaseThenWebservice Then
                    oCon = New OleDbConnection(ConnectionString)
                    oQry = New OleDbDataAdapter("", oCon)
                    If TestConnection(oCon, False) Then
                        Dim tableCount As Integer

                        Try
                            ' The table count before the fill is recorded so that tables a failed
                            ' Fill created can be removed in the handler below.
                            tableCount = ds.Tables.Count
                            oQry.SelectCommand.CommandTimeout = 800
                            oQry.SelectCommand.CommandText = SQL
                            oQry.SelectCommand.CommandType = CommandType.Text
                            oQry.SelectCommand.Parameters.Clear()
                            ' Fill writes straight into ds: rows go into an existing table named
                            ' TableName, or a new table is created, and extra result sets become
                            ' TableName1, TableName2 and so on.
                            oQry.Fill(ds, TableName)

                            ' Calling dispose to avoid memory leaks
                            oQry.Dispose()
                            oCon.Dispose()

                            oQry = Nothing
                            oCon = Nothing

                            GCwrap.Collect()
                            GCwrap.WaitForPendingFinalizers()
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                            Return True

                        Catch ex As Exception
                            ' Unlike the other two methods, a failed query here, and not only a
                            ' failed connection test, falls back to the web service in
                            ' DatabaseThenWebservice mode.
                            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, SQL)
                            If mSettings.ConnectionType = ConnectionTypes.DatabaseThenWebservice Then
                                isWebservice = True
                                ' Tables created by the failed Fill are removed so the web service
                                ' results can be added under the same names.
                                While ds.Tables.Count > tableCount
                                    ds.Tables.RemoveAt(ds.Tables.Count - 1)
                                End While
                            Else
                                erMsg = "Direct connection failed for the following reason:  " & ex.Message
                                Return False
                            End If
                        End Try
                    Else
                        If mSettings.ConnectionType = ConnectionTypes.DatabaseThenWebservice Then
                            isWebservice = True
                        Else
                            erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                            Return False
                        End If
                    End If
                End If

                If mSettings.ConnectionType = ConnectionTypes.Binary Or mSettings.ConnectionType = ConnectionTypes.BinaryThenWebService Then
                    If TestBinaryConnection() Then
                        Dim ds2 As DataSet
                        ds2 = New DataSet

                        ' The binary call is not wrapped in its own Try; an exception from it
                        ' reaches the outer handlers and returns False as a general or web
                        ' exception.
                        ds2 = bc.SelectFill(gUsr.WSUsrJson, SQL, TableName, erMsg)
                        gUsr.BinaryToken = bc.BinaryToken

                        ' Failure is judged by erMsg being non-empty after the call, not by the
                        ' returned DataSet.
                        If erMsg <> "" Then
                            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error($"{erMsg} - {SQL}")
                            Return False
                        End If

                        For Each SourceTable As DataTable In ds2.Tables
                            ' DataTableCollection.Add throws if ds already holds a table of the
                            ' same name; that exception reaches the outer catch, so the method
                            ' returns False even though the data arrived.
                            ds.Tables.Add(SourceTable.Copy)
                        Next

                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                        Return True
                    Else
                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = ConnectionTypes.BinaryThenWebService Then
                            isWebservice = True
                        Else
                            erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If
                If isWebservice = True Then
                    'Web service access
                    Dim ds2 As DataSet
                    ds2 = New DataSet

                    ' As on the binary path, any exception from the web service call is handled
                    ' only by the outer catch blocks.
                    ds2 = ws.SelectFill(gUsr.WSUsrBin(), SQL, TableName, erMsg)

                    ' As on the binary path, a non-empty erMsg marks failure; the returned DataSet
                    ' is used only when erMsg is empty.
                    If erMsg <> "" Then
                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error($"{erMsg} - {SQL}")
                        Return False
                    End If

                    For Each SourceTable As DataTable In ds2.Tables
                        ' Each returned table is added as a copy, with the same duplicate-name
                        ' rule as the binary path.
                        ds.Tables.Add(SourceTable.Copy)
                    Next

                    RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Return True
                End If


            Catch EX1 As OleDbException
                ' Each outer handler logs the exception with the SQL and returns False with a
                ' prefixed message; none of them fall back to another transport.
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(EX1, SQL)
                erMsg = "Data Exception: " & EX1.Message
                Return False
            Catch EX3 As WebException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(EX3, SQL)
                erMsg = "Web Exception: " & EX3.Message
                Return False
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod().Name).Error(ex, SQL)
                erMsg = "General Exception: " & ex.Message
                Return False
            End Try




            ' Reached only when the connection type matches no branch; ds is returned unchanged
            ' and the call reports success.
            Return True

        Catch faultEx As Exception
            ' Exceptions escaping the inner handlers are logged as a fault and rethrown; the
            ' Finally block still records the elapsed time.
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), faultEx)
            Throw
        Finally
            methodTimer.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), methodTimer.ElapsedMilliseconds, "Data.Query")
        End Try
    End Function

#End Region
#End Region


End Class
End Namespace
