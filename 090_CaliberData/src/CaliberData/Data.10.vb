Imports System.Reflection
Imports StaticObjects
Imports AlmeVo
Imports SharedObjects.Globals
Imports Serilog
Imports LoggingService

Namespace CaliberData
Partial Public Class Data
    Implements IDisposable


#Region "Core Public Interface"

#Region "ExecuteSPXMLScalarObject"
    ''' <summary>
    ''' Runs a Data Reader against the specified Stored Procedure with the supplied parameters
    ''' </summary>
    ''' <param name="spName">Name of Stored Procedure</param>
    ''' <param name="params">Array of Oledb Parameter Objects</param> 
    ''' <returns>Success/Failure</returns>

    Public Function ExecuteSPXMLScalarObject(ByVal spName As String, params() As OleDb.OleDbParameter, ByRef scal As System.Xml.XmlDocument, ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Data.StoredProcedure", New Object() {spName, params, scal, eMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try

            Try
                Dim tryWS As Boolean = mSettings.ConnectionType = Enums.ConnectionTypes.Web

                If mSettings.ConnectionType = Enums.ConnectionTypes.DirectConnect Or mSettings.ConnectionType = Enums.ConnectionTypes.DirectOrWeb Then

                    'Test the connection.  Make an actual call to sql server
                    'Upon failure, attempt to connect through web
                    Dim conn As New OleDb.OleDbConnection(ConnectionString)
                    Dim cmd As New OleDb.OleDbCommand("", conn)
                    If TestConnection(conn, False) = True Then

                        Dim sqlDal As New SQLData(ConnectionString)
                        If sqlDal.ExecuteXMLSPScalarObject(spName, params, scal, eMsg) = False Then
                            Return False
                        End If

                    ElseIf mSettings.ConnectionType = Enums.ConnectionTypes.DirectOrWeb Then
                        tryWS = True
                    Else
                        eMsg = "Direct connection failed for the following reason:  Unable to open connection."
                        Return False
                    End If
                End If

                If mSettings.ConnectionType = Enums.ConnectionTypes.Binary Or
                    mSettings.ConnectionType = Enums.ConnectionTypes.DirectOrBinary Then
                    If TestBinaryConnection() Then
                        Dim dsp = ConvertParametersToDS(params)
                        Dim scalObj As Object = Nothing
                        Dim success = bc.ExecuteSPXMLScalarObject(gUsr.WSUsrJson(), spName, dsp, scalObj, eMsg)
                        gUsr.BinaryToken = bc.BinaryToken
                        If success = False Then
                            Return False
                        End If
                        scal = New System.Xml.XmlDocument()
                        If scalObj IsNot Nothing Then scal.LoadXml(scalObj.ToString())
                    Else
                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})",
                                                                                                                        mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = Enums.ConnectionTypes.DirectOrBinary Then
                            tryWS = True
                        Else
                            eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If

                'This is for when the ConnectionType is web or the other connection methods were unsuccesful
                If tryWS = True Then

                    'Try web
                    Dim ds = ConvertParametersToDS(params)
                    Dim success = False
                    Dim scalObj As Object = Nothing

                    If ws.ExecuteSPXMLScalarObject(gUsr.WSUsrBin(), spName, ds, scalObj, eMsg) = False Then

                        success = False
                    Else
                        success = True
                    End If
                    scal = New System.Xml.XmlDocument()
                    If success AndAlso scalObj IsNot Nothing Then scal.LoadXml(scalObj.ToString())
                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception

                    End Try
                    Return success
                End If

            Catch objException As OleDb.OleDbException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(objException, spName)
                eMsg = "Data Exception: " & objException.Message

                Return False
            Catch objException As Net.WebException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(objException, spName)

                eMsg = "Web Exception: " & objException.Message

                Return False
            Catch objException As Exception
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(objException, spName)

                eMsg = "General Exception: " & objException.Message

                Return False
            End Try


            Return True

        Catch timedException As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, timedException)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Data.StoredProcedure")
        End Try

    End Function


#End Region

#Region "Execute SP With Table As Parameter"
    Public Function ExecuteQueryWithTableInput(ByVal dt As DataTable, ByVal paramname As String, ByVal spName As String, ByVal tablename As String, userid As Integer, ByRef ds As DataSet, ByRef eMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Data.StoredProcedure", New Object() {dt, paramname, spName, tablename, userid, ds, eMsg}, False)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim tryWS = mSettings.ConnectionType = Enums.ConnectionTypes.Web

                If mSettings.ConnectionType = Enums.ConnectionTypes.DirectConnect Or mSettings.ConnectionType = Enums.ConnectionTypes.DirectOrWeb Then
                    'Test the connection.  Make an actual call to sql server
                    'Upon failure, attempt to connect through web
                    Dim conn As New OleDb.OleDbConnection(ConnectionString)
                    Dim cmd As New OleDb.OleDbCommand("", conn)
                    If TestConnection(conn, False) = True Then

                        Dim sqlDal As New SQLData(Me.ConnectionString)
                        If sqlDal.ExecuteQueryWithTableInput(dt, paramname, spName, tablename, userid, ds, eMsg) = False Then
                            Return False
                        End If

                    ElseIf mSettings.ConnectionType = Enums.ConnectionTypes.DirectOrWeb Then
                        tryWS = True
                    Else
                        eMsg = "Direct connection failed for the following reason:  Unable to open connection."
                        Return False
                    End If


                End If

                If mSettings.ConnectionType = Enums.ConnectionTypes.Binary Or
                        mSettings.ConnectionType = Enums.ConnectionTypes.DirectOrBinary Then
                    If TestBinaryConnection() Then
                        Dim success = bc.ExecuteQueryWithTableInput(gUsr.WSUsrJson(), dt, paramname, spName, tablename, userid, ds, eMsg)
                        gUsr.BinaryToken = bc.BinaryToken
                        Return success
                    Else
                        _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})",
                                                                                                                       mSettings.BinaryServer, mSettings.BinaryServerPort)
                        If mSettings.ConnectionType = Enums.ConnectionTypes.DirectOrBinary Then
                            tryWS = True
                        Else
                            eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                            Return False
                        End If
                    End If
                End If

                'This is for when the ConnectionType is web or the other connection methods were unsuccesful
                If tryWS = True Then

                    'Try web
                    Dim success = False
                    If ws.ExecuteQueryWithTableInput(gUsr.WSUsrBin(), dt, paramname, spName, tablename, userid, ds, eMsg) = False Then

                        success = False
                    Else
                        success = True
                    End If

                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception

                    End Try
                    Return success
                End If

            Catch objException As OleDb.OleDbException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(objException, spName)
                eMsg = "Data Exception: " & objException.Message

                Return False
            Catch objException As Net.WebException
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(objException, spName)

                eMsg = "Web Exception: " & objException.Message

                Return False
            Catch objException As Exception
                _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(objException, spName)

                eMsg = "General Exception: " & objException.Message

                Return False
            End Try


            Return True
        Catch timedException As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, timedException)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Data.StoredProcedure")
        End Try
    End Function

#End Region

#End Region


#Region "Helpers"

    Public Function InsertError(refType As Classes.Enums.ErrorLogTypes, text As String, ByRef erMsg As String) As Boolean


        Try
            Dim params = New ArrayList() From {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, refType, "@RefType"),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"),
                BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, text, "@Text")
            }.ToArray(GetType(OleDb.OleDbParameter))

            If ExecuteSP("[InsertErrorLog]", params, erMsg) = False Then
                Return False
            End If
        Catch ex As Exception
            _logger.ForContext("Data Access Exception", MethodBase.GetCurrentMethod.Name).Error(ex, text)
            erMsg = "General Exception: " & ex.Message

            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Converts an oledb parameters dataset into an array of parameters
    ''' </summary>
    ''' <param name="dsp">Dataset containing oledb parameters (usually from transfer via webservice or wcf)</param>
    ''' <returns>Array of oledb parameters</returns>
    Function ConvertDSToParams(dsp As DataSet) As OleDb.OleDbParameter()
        Return ConvertDTToParams(dsp.Tables("Params"))
    End Function

    ''' <summary>
    ''' Converts an oledb parameters datatable into an array of parameters
    ''' </summary>
    ''' <param name="dst">Datatable containing oledb parameters (usually from transfer via webservice or wcf)</param>
    ''' <returns>Array of oledb parameters</returns>
    Function ConvertDTToParams(dst As DataTable) As OleDb.OleDbParameter()
        Dim alParams As New ArrayList
        Dim param As OleDb.OleDbParameter
        For Each dr As DataRow In dst.Select("", "Index")


            param = New OleDb.OleDbParameter
            With dr
                param.Direction = CInt(.Item("ParameterDirection"))
                param.ParameterName = CStr(.Item("ParameterName"))
                param.Size = CInt(.Item("ParameterSize"))
                param.OleDbType = CType(.Item("DBType"), OleDb.OleDbType)

                Select Case param.OleDbType
                    Case OleDb.OleDbType.Integer, OleDb.OleDbType.SmallInt, OleDb.OleDbType.TinyInt, OleDb.OleDbType.BigInt
                        param.Value = xNullFunctions.iNull(.Item("ParameterValue"))
                    Case OleDb.OleDbType.Single, OleDb.OleDbType.Double, OleDb.OleDbType.Currency, OleDb.OleDbType.Decimal
                        param.Value = xNullFunctions.decNull(.Item("ParameterValue"))
                    Case OleDb.OleDbType.Boolean
                        param.Value = xNullFunctions.bNull(.Item("ParameterValue"))
                    Case OleDb.OleDbType.Date
                        If .Table.Columns.Contains("ParameterValueDate") Then
                            param.Value = xNullFunctions.dNull(.Item("ParameterValueDate"))
                        Else
                            param.Value = xNullFunctions.dNull(.Item("ParameterValue"))
                        End If

                    Case Else
                        param.Value = .Item("ParameterValue")

                End Select
            End With
            alParams.Add(param)

        Next
        Return alParams.ToArray(GetType(OleDb.OleDbParameter))

    End Function

    Private Function ConvertDTToOleDbParameters(ByVal oDataTable As DataTable) As OleDb.OleDbParameter()
        Dim oRow As DataRow
        Dim oOleDbParameter As OleDb.OleDbParameter
        Dim oOleDbParameters As New List(Of OleDb.OleDbParameter)()
        'For backword compatibility

        For Each oRow In oDataTable.Rows
            oOleDbParameter = New OleDb.OleDbParameter()

            If oDataTable.Columns.Contains("Direction") Then
                oOleDbParameter.Direction = oRow("Direction")
            ElseIf oDataTable.Columns.Contains("ParameterDirection") Then
                oOleDbParameter.Direction = oRow("ParameterDirection")
            Else
                Throw New Exception("Can't find parameter direction or direction")
            End If

            oOleDbParameter.ParameterName = CStr(oRow("ParameterName"))

            oOleDbParameter.OleDbType = BinarySerializer.CommonFunctions.MapDbTypeToOleDbTypeValue(CType(oRow("DBType"), DbType))


            If oDataTable.Columns.Contains("Value") AndAlso Not IsDBNull(oRow("Value")) Then
                oOleDbParameter.Value = oRow("Value")
            ElseIf oDataTable.Columns.Contains("ParameterValue") AndAlso Not IsDBNull(oRow("ParameterValue")) Then
                oOleDbParameter.Value = oRow("ParameterValue")
            ElseIf oDataTable.Columns.Contains("Value") OrElse oDataTable.Columns.Contains("ParameterValue") Then
                oOleDbParameter.Value = DBNull.Value
            Else
                Throw New Exception("Can't find parameter value or value")
            End If


            oOleDbParameters.Add(oOleDbParameter)
        Next

        Return oOleDbParameters.ToArray
    End Function

    Private Function ConvertParametersToDT(params As SqlClient.SqlParameter()) As DataTable
        Dim dt As New DataTable("Params")
        dt.Columns.Add("Index", GetType(Integer))
        dt.Columns.Add("ParameterName", GetType(String))
        dt.Columns.Add("DBType", GetType(Integer))
        dt.Columns.Add("ParameterSize", GetType(String))
        dt.Columns.Add("ParameterDirection", GetType(Integer))
        dt.Columns.Add("ParameterValue", GetType(String))
        dt.Columns.Add("ParameterValueDate", GetType(DateTime))
        For i As Integer = 0 To If(params Is Nothing, -1, params.Length - 1)
            Dim dr = dt.NewRow
            dr.Item("Index") = i
            dr.Item("ParameterName") = params(i).ParameterName
            dr.Item("DBType") = params(i).DbType
            dr.Item("ParameterSize") = params(i).Size
            dr.Item("ParameterDirection") = params(i).Direction
            'Datatype for our purposes (text is actually datatype of size)
            dr.Item("ParameterValue") = params(i).SqlDbType
            If Not IsDBNull(params(i).Value) Then dr.Item("ParameterValue") = params(i).Value
            dt.Rows.Add(dr)
        Next
        dt.AcceptChanges()
        Return dt
    End Function

    Private Function ConvertParametersToDS(params() As OleDb.OleDbParameter) As DataSet
        Dim ds As New DataSet
        Dim dt As New DataTable("Params")
        dt.Columns.Add("Index", GetType(Integer))
        dt.Columns.Add("ParameterName", GetType(String))
        dt.Columns.Add("DBType", GetType(Integer))
        dt.Columns.Add("ParameterSize", GetType(String))
        dt.Columns.Add("ParameterDirection", GetType(Integer))
        dt.Columns.Add("ParameterValue", GetType(String))
        dt.Columns.Add("ParameterValueDate", GetType(DateTime))

        For i As Integer = 0 To params.Length - 1
            Dim dr = dt.NewRow
            dr.Item("Index") = i
            dr.Item("ParameterName") = params(i).ParameterName
            dr.Item("DBType") = params(i).OleDbType
            dr.Item("ParameterSize") = params(i).Size
            dr.Item("ParameterDirection") = params(i).Direction
            Select Case params(i).OleDbType
                Case OleDb.OleDbType.Integer, OleDb.OleDbType.SmallInt, OleDb.OleDbType.TinyInt, OleDb.OleDbType.BigInt
                    dr.Item("ParameterValue") = xNullFunctions.iNull(params(i).Value)
                Case OleDb.OleDbType.Boolean
                    dr.Item("ParameterValue") = xNullFunctions.bNull(params(i).Value)
                Case OleDb.OleDbType.Date
                    dr.Item("ParameterValue") = params(i).Value
                    If dr.Table.Columns.Contains("ParameterValueDate") Then
                        dr.Item("ParameterValueDate") = xNullFunctions.dNull(params(i).Value)
                        Dim tDate As Date = xNullFunctions.dNull(params(i).Value)
                        If tDate <= New Date(1900, 1, 1) Or tDate = New Date(2000, 1, 1) Then dr.Item("ParameterValueDate") = xNullFunctions.dNull(Nothing)
                    End If
                Case Else
                    dr.Item("ParameterValue") = params(i).Value


            End Select
            dt.Rows.Add(dr)
        Next
        dt.AcceptChanges()
        ds.Tables.Add(dt)
        Return ds
    End Function

    Public Function SaveUserSetting(SettingID As Integer, SettingValue As String, ByRef erMsg As String) As Boolean


        Try
            Dim params = New ArrayList() From {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, SettingID, "@SettingID"),
                BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, SettingValue, "@SettingValue")
            }.ToArray(GetType(OleDb.OleDbParameter))

            If ExecuteSP("[SaveUserSetting]", params, erMsg) = False Then
                Return False
            End If
        Catch ex As Exception

            erMsg = "General Exception: " & ex.Message

            Return False
        End Try

        Return True

    End Function

    Public Function GetUserSetting(SettingID As Integer, ByRef SettingValue As String, ByRef erMsg As String) As Boolean

        Try
            Dim params = New ArrayList() From {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID"),
                BuildParam.BuildParam(OleDb.OleDbType.Integer, SettingID, "@SettingID")
            }.ToArray(GetType(OleDb.OleDbParameter))
            Dim scalObj As Object = Nothing

            If ExecuteSPScalarObject("[GetUserSetting]", params, scalObj, erMsg) = False Then
                Return False
            End If
            SettingValue = xNullFunctions.sNull(scalObj)
        Catch ex As Exception

            erMsg = "General Exception: " & ex.Message

            Return False
        End Try

        Return True

    End Function
    Private Function ValidateSQL(tSQL As String, ByRef eMsg As String) As Boolean
        'It's "sort of" a vulnerablity to pass in any SQL here but this really is an "inside out" function.  i.e. do not allow remote access
        'to qlcalc so we don't want to prevent legitimate calls to developer SQL

        '10/2/2009 Bug in code.  indexof searches substrings inside parent strings.  i.e.  if youre searching for "update" and
        'the word used is "updated," indexof will find update inside updated.  Thus innocent words containing unauthorized strings
        'were getting flagged as unauthorized.
        'Also added functionality to query string to check the beginning position of unauth words, and check if there are letters, numbers
        'or common sql syntax characters/puncuation before or after.  Updated the same way words with added "s" were being caught.
        'Added functionality to check if unauthorized SQL is literally inside a string (eg "she's" in 'Joe she's happy')

        'Bug found:  SP strings such as INSERT_Memo or CALC_ARType get broken when Insert or Alter tokens are replaced.
        'BUT if we allow those from other states of preceeding text, there is a vulnerability in particular character
        'Fixed..  we now allow underscore and letters and numbers before matching words

        Dim authCommands2() As String = New String() {"insert", "update", "delete", "alter", "drop", _
            "execute", "exec", "create", "kill", "shutdown"}
        Dim alphaNum As String = "abcdefghijklmnopqrstuvwxyz0123456789"
        Dim prependableCharlist As String = alphaNum & "[]._=+'<>[]"

        tSQL = tSQL.ToLower.Trim

        If tSQL.StartsWith("select ") Or (tSQL.StartsWith("(select") And tSQL.Contains(") union (")) Then

            'Now check for "unauthorized SQL keywords" -- the "delete" keyword may seem identical to "delete" as part of a string literal
            'But the argument for vulnerability does not apply here because the true set of keyword values is no larger than the battery
            'The fact that we can write legitimately to caliber (a delete) does not allow unauthorized access/modification through just any SQL.
            For Each command As String In authCommands2
                While tSQL.Contains(command)
                    Dim i As Integer = tSQL.IndexOf(command)
                    Dim p As String = " "
                    Dim n As String = " "
                    If i > 0 Then p = tSQL.Substring(i - 1, 1)
                    If i + command.Length < tSQL.Length Then n = tSQL.Substring(i + command.Length, 1)
                    If Not prependableCharlist.Contains(p) And Not prependableCharlist.Contains(n) Then
                        If Not IsInsideString(tSQL, i) Then
                            eMsg = "Unauthorized use of SQL keyword:  " & command.ToUpper
                            Return False
                        End If
                    End If
                    'If we reach this point we've verified that the keyword is part of a literal string and is acceptable.
                    If i = 0 Then
                        tSQL = tSQL.Substring(command.Length)
                    Else
                        tSQL = tSQL.Substring(0, i) & _
                            tSQL.Substring(i + command.Length)
                    End If

                End While

            Next

            '==========================================================================================

        ElseIf Not tSQL.StartsWith("exec ") And Not tSQL.StartsWith("execute ") Then
            eMsg = "SQL statement does not begin with the keyword SELECT"
            Return False
        End If

        Return True

    End Function

    Private Function IsInsideString(tSQL As String, idx As Integer) As Boolean
        'first verify quotes and fail if not.
        'Count number of quotes, if there is an even number, then we are outside a string!
        Dim c As Integer = 0
        For i As Integer = 0 To idx - 1
            If tSQL.Substring(i, 1) = "'" Then c += 1
        Next

        Return c Mod 2 = 1

    End Function

    Private Function RunUpdateLastChangeDate(ByRef erMsg As String) As Boolean


        Try
            SQL = "UPDATE Settings SET SettingValue = " & _
            xNullFunctions.dNull(Now, 1) & " WHERE SettingName = 'LastChangeDate'"
            If ExecuteSQL(SQL, erMsg) = False Then
                Return False
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

#End Region


End Class
End Namespace
