' Runs stored procedures against SQL Server through one connection, one command and one data
' adapter, which the instance creates lazily and reuses for every call. The constructor rebuilds
' the caller's connection string from four recognised settings. Each public method then calls
' openConn first, which creates or reopens the shared objects and clears leftover parameters. Each
' public method reports success as a Boolean and writes exception text into its ByRef error
' argument. Each also clears the command's parameters in its Finally block, so one call's
' parameters do not reach the next. The scalar, XML and non-query calls close the connection
' themselves, while the DataSet-filling calls leave opening and closing to the adapter's Fill.
Option Strict On
Imports System.Data.SqlClient

Namespace CaliberData
Public Class SQLData
    ''' <summary>
    ''' These three are created together on the first successful openConn and kept for the
    ''' instance's lifetime; mCMD is bound to mConn and mDA wraps mCMD, so every method shares one
    ''' command whose text, type and parameters are reset per call.
    ''' </summary>
    Private mConn As System.Data.SqlClient.SqlConnection
    Private mCMD As SqlCommand
    Private mDA As SqlDataAdapter
    ''' <summary>
    ''' This holds the normalized string built by the constructor, not the caller's original text.
    ''' </summary>
    Private mConnString As String = ""

#Region "BaseMethods"
    Public Sub New(ByVal scnstring As String)


        mConnString = scnstring

        Dim sKeyValPairs() As String
        Dim sKeyVal() As String
        Dim sSvr As String = ""
        Dim sDB As String = ""
        Dim sUID As String = ""
        Dim sPWD As String = ""
        ' Only the server, database, user and password settings are kept; keys are trimmed and
        ' lowercased before matching, so "Server", " data source " and "DATA SOURCE" all count, a
        ' later duplicate key overwrites an earlier one, and any other setting is dropped.
        sKeyValPairs = scnstring.Trim.Split(";"c)
        For i As Integer = 0 To sKeyValPairs.Length - 1
            sKeyVal = sKeyValPairs(i).Split(New Char() {"="c}, 2)
            ' A pair splits at its first "=", so an entry with no "=" is ignored and that setting
            ' stays empty.
            If sKeyVal.Length = 2 Then
                Select Case sKeyVal(0).ToString.Trim.ToLower
                    Case "database", "initial catalog"
                        sDB = sKeyVal(1).Trim
                    Case "server", "data source"
                        sSvr = sKeyVal(1).Trim
                    Case "password", "pwd"
                        sPWD = sKeyVal(1).Trim
                    Case "user id", "uid"
                        sUID = sKeyVal(1).Trim
                End Select
            End If
        Next
        ' For "Server=db1; Database=Sales;uid=app;pwd=x;Timeout=5" the result is "Data
        ' Source=db1;Initial Catalog=Sales;User ID=app;Password=x;Asynchronous Processing=true;",
        ' so Timeout is lost and any missing setting appears with an empty value.
        mConnString = "Data Source=" & sSvr & ";Initial Catalog=" & sDB
        mConnString += ";User ID=" & sUID & ";Password=" & sPWD & ";Asynchronous Processing=true;"

    End Sub

    ''' <summary>
    ''' Returns False with erMsg set instead of throwing, so callers can simply return; on success
    ''' the shared command holds no parameters.
    ''' </summary>
    Private Function openConn(ByRef erMsg As String) As Boolean
        Try
            If mConnString Is Nothing OrElse mConnString = "" Then
                erMsg = "No connection string was passed. Connection to Database failed."
                Return False
            End If
            ' The three objects are created only once; later calls reuse them and merely reopen a
            ' connection that an earlier call, or the adapter's Fill, left closed.
            If mConn Is Nothing Then
                mConn = New SqlConnection(mConnString)
                mCMD = New SqlCommand("", mConn)
                mDA = New SqlDataAdapter(mCMD)
            End If
            If mConn.State <> ConnectionState.Open Then
                mConn.Open()
            End If
            If mCMD IsNot Nothing Then mCMD.Parameters.Clear()
        Catch ex As SqlException
            ' The error text appends the connection string with its password hidden by
            ' MaskedConnString.
            erMsg = (ex.ToString + System.Environment.NewLine + ex.StackTrace + System.Environment.NewLine + "ConnString is: " & MaskedConnString())
            Return False
        Catch e As Exception
            erMsg = (e.ToString + System.Environment.NewLine + e.StackTrace + System.Environment.NewLine + "ConnString is: " & MaskedConnString())
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Replaces everything from "Password=" up to the next semicolon, ignoring case, so "User
    ''' ID=app;Password=x;Asynchronous" becomes "User ID=app;Password=*****;Asynchronous".
    ''' </summary>
    Private Function MaskedConnString() As String
        If mConnString Is Nothing Then Return ""
        Return System.Text.RegularExpressions.Regex.Replace(mConnString, "(Password=)[^;]*", "$1*****", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Leaves erMsg untouched on success, so when called from a Finally block it keeps any earlier
    ''' error text unless the close itself throws.
    ''' </summary>
    Private Function closeConn(ByRef erMsg As String) As Boolean
        Try
            If mConn IsNot Nothing AndAlso Not mConn.State = ConnectionState.Closed Then
                mConn.Close()
            End If
        Catch ex As SqlException
            erMsg = ex.ToString
            Return False
        Catch e As Exception
            erMsg = e.ToString
            Return False
        End Try
        Return True
    End Function

#End Region

    ''' <summary>
    ''' Runs a parameterless stored procedure and returns the first column of the first row through
    ''' scalarObject, which is Nothing when no rows come back. Even the early Return False after a
    ''' failed openConn passes through the Finally block.
    ''' </summary>
    Public Function ExecuteXMLSPScalarObject(ByVal spName As String, ByRef scalarObject As Object, ByRef erMsg As String) As Boolean
        Try
            If Not (openConn(erMsg)) Then Return False
            mCMD.CommandText = spName
            mCMD.CommandType = CommandType.StoredProcedure
            Dim result As Object = Nothing
            result = mCMD.ExecuteScalar
            scalarObject = result
        Catch ex As SqlException
            erMsg = ex.ToString
            Return False
        Catch e As Exception
            erMsg = e.ToString
            Return False
        Finally
            If mCMD IsNot Nothing Then mCMD.Parameters.Clear()
            closeConn(erMsg)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Each OleDb parameter becomes a SqlParameter with the same name and value, with
    ''' OleDbType.Integer mapped to Int and every other type to NVarChar; a VarChar or Date
    ''' parameter, for example, is sent as NVarChar. A null params array throws on Length and comes
    ''' back as False.
    ''' </summary>
    Public Function ExecuteXMLSPScalarObject(ByVal spName As String, ByVal params() As System.Data.OleDb.OleDbParameter, ByRef xdoc As Xml.XmlDocument, ByRef erMsg As String) As Boolean
        Try
            If Not (openConn(erMsg)) Then Return False
            Dim oparams(params.Length - 1) As SqlParameter
            For i As Integer = 0 To params.Length - 1
                Dim p As System.Data.OleDb.OleDbParameter = params(i)
                Dim sp As New SqlParameter(p.ParameterName, p.Value)
                Select Case p.OleDbType
                    Case System.Data.OleDb.OleDbType.Integer
                        sp.SqlDbType = SqlDbType.Int
                    Case Else
                        sp.SqlDbType = SqlDbType.NVarChar
                End Select
                oparams(i) = sp
            Next
            mCMD.CommandText = spName
            mCMD.CommandType = CommandType.StoredProcedure
            mCMD.Parameters.AddRange(oparams)
            ' The procedure must return XML. The inner Finally loads the document and closes the
            ' reader before the outer Finally closes the connection, because the connection stays
            ' busy while the reader is open.
            Dim xreader As System.Xml.XmlReader = mCMD.ExecuteXmlReader
            xdoc = New System.Xml.XmlDocument
            Try
                xdoc.Load(xreader)
            Finally
                xreader.Close()
            End Try
        Catch ex As SqlException
            erMsg = ex.ToString
            Return False
        Catch e As Exception
            erMsg = e.ToString
            Return False
        Finally
            If mCMD IsNot Nothing Then mCMD.Parameters.Clear()
            closeConn(erMsg)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' //This method will execute the SP with the Table as input parameter
    ''' </summary>

    Public Function ExecuteSPWithTableInputs(ByVal oDataTables As Dictionary(Of String, DataTable), _
                                             ByVal oParams() As SqlParameter, _
                                             ByVal sSPName As String, ByRef sErrMsg As String) _
                                            As Boolean
        Try

            If Not openConn(sErrMsg) Then Return False

            Dim oTableParams As New List(Of SqlParameter)
            ' Each dictionary entry becomes a table-valued (Structured) parameter named by its
            ' key; the i-th key and i-th value stay paired because a Dictionary enumerates keys
            ' and values in the same order.
            For i As Integer = 0 To oDataTables.Count - 1
                Dim oTableParam As _
                             New SqlParameter(oDataTables.Keys(i), SqlDbType.Structured)
                oTableParam.Value = oDataTables.Values(i)
                oTableParams.Add(oTableParam)
            Next
            mCMD.CommandText = sSPName
            mCMD.CommandType = CommandType.StoredProcedure
            mCMD.Parameters.AddRange(oTableParams.ToArray)
            mCMD.Parameters.AddRange(oParams)
            mCMD.ExecuteNonQuery()
        Catch ex As Exception
            sErrMsg = ex.ToString
            Return False
        Finally
            If mCMD IsNot Nothing Then mCMD.Parameters.Clear()
            closeConn(sErrMsg)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' //This method will execute the SP filling the DataSet with Table as input parameter
    ''' </summary>

    Public Function ExecuteSPFillWithTableInputs(ByVal oDataTables As Dictionary(Of String, DataTable), _
                                             ByVal oParams() As SqlParameter, _
                                             ByVal sSPName As String, _
                                             ByVal sOutputTableName As String, _
                                             ByRef oDataSet As DataSet, _
                                             ByRef sErrMsg As String) _
                                            As Boolean
        Try

            If Not openConn(sErrMsg) Then Return False

            ' openConn ran for its side effects: it creates the shared command and adapter and
            ' checks that a connection can open. Closing the connection again lets Fill open it
            ' itself and close it when done, which is why the Finally block has no closeConn.
            closeConn(sErrMsg)

            Dim oTableParams As New List(Of SqlParameter)
            For i As Integer = 0 To oDataTables.Count - 1
                Dim oTableParam As _
                             New SqlParameter(oDataTables.Keys(i), SqlDbType.Structured)
                oTableParam.Value = oDataTables.Values(i)
                oTableParams.Add(oTableParam)
            Next
            mCMD.CommandText = sSPName
            mCMD.CommandType = CommandType.StoredProcedure
            mCMD.Parameters.AddRange(oTableParams.ToArray)
            mCMD.Parameters.AddRange(oParams)
            ' Fill adds rows to the table named sOutputTableName in the caller's DataSet, creating
            ' it if needed; any further result sets go to tables named with a numeric suffix.
            mDA.SelectCommand = mCMD
            mDA.Fill(oDataSet, sOutputTableName)
        Catch ex As SqlException
            sErrMsg = ex.ToString
            Return False
        Catch e As Exception
            sErrMsg = e.ToString
            Return False
        Finally
            If mCMD IsNot Nothing Then mCMD.Parameters.Clear()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' //This method will execute the SPs with the Table as input parameter creating different Table Types.
    ''' </summary>

    Public Function ExecuteQueryWithTableInput(ByVal inputtable As DataTable, _
                                          ByVal paramname As String, ByVal spname As String, ByVal tablename As String, ByVal userid As Integer, _
                                          ByRef ds As System.Data.DataSet, ByRef ermsg As String) As Boolean
        Try
            If Not openConn(ermsg) Then Return False

            ' As in ExecuteSPFillWithTableInputs, the connection is closed so that Fill opens it
            ' and closes it again itself.
            closeConn(ermsg)

            ' Exactly two parameters are sent: the table as a table-valued parameter under the
            ' caller's paramname, and the user id as the Int parameter @UserID.
            Dim oParam As _
                New SqlParameter(paramname, SqlDbType.Structured)
            Dim oUserID As SqlParameter = New SqlParameter("@UserID", SqlDbType.Int, userid)

            oParam.Value = inputtable
            ' Value is assigned here because the third constructor argument above is a size, not
            ' the value.
            oUserID.Value = userid

            Dim oParams(1) As SqlParameter 'Two parameters to the Stored Procedure
            oParams(0) = oParam
            oParams(1) = oUserID

            mCMD.CommandText = spname
            mCMD.CommandType = CommandType.StoredProcedure
            mCMD.Parameters.AddRange(oParams)
            mDA.SelectCommand = mCMD
            mDA.Fill(ds, tablename)
        Catch ex As SqlException
            ermsg = ex.ToString
            Return False
        Catch e As Exception
            ermsg = e.ToString
            Return False
        Finally
            If mCMD IsNot Nothing Then mCMD.Parameters.Clear()
        End Try
        Return True
    End Function
End Class
End Namespace
