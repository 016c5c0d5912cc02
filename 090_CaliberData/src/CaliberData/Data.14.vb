' Moves stored binary objects and transaction confirmations between the client and the server over
' the configured connection route, and exposes the current user. The settings' ConnectionType
' chooses the path: a direct OleDb connection, the binary service, or the web service, with
' failover types dropping through to the web service when the first route cannot be reached.
' Uploads and downloads larger than mMaxWebChunkLength travel over the web service as pieces in
' the TempFiles table, which are keyed by a generated identifier and ordered by FilePieceIndex.
' Successful routes raise GotConnectionType, and the binary-service routes copy the service's
' BinaryToken back onto gUsr.
#Region "Imports"

Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects
Imports SharedObjects.Globals
imports System.Data.OleDb

#End Region

Namespace CaliberData
Partial Public Class Data
    Implements IDisposable

#Region "Class Variables"

    #Region "Private"


    #End Region

#End Region

    ''' <summary>
    ''' Returns True only when the confirmation is written; on any failure erMsg is filled and False
    ''' is returned. Cash runs one text command, while non-cash calls a stored procedure whose
    ''' output flag must come back True.
    ''' </summary>
    Public Function ValidateAndConfirmToken(TCID As Integer, IsCash As Boolean, ByRef erMsg As String) As Boolean
        Try
            Dim strSQL As String = ""
            If IsCash = True Then
                ' TCID goes into the command text through iNull rather than as a bound parameter,
                ' so there is no result value to check beyond ExecuteSQL succeeding.
                strSQL = "EXEC FinalizeTransactionConfirmation " & xNullFunctions.iNull(TCID, 1, True)
                If ExecuteSQL(strSQL, erMsg, Nothing) = False Then
                    Return False
                End If
            Else
                ' @Ret must stay the last parameter, because the check below reads the output
                ' value by position, not by name.
                Dim params As OleDbParameter() = (New ArrayList() From _
                    {AlmeVo.BuildParam.BuildParam(OleDbType.Integer, TCID, "@TCID", ParameterDirection.Input, 0), _
                     AlmeVo.BuildParam.BuildParam(OleDbType.Boolean, False, "@Ret", ParameterDirection.Output, 0)}).ToArray(GetType(OleDbParameter))

                If ExecuteSP("FinalizeAndValidateTransactionConfirmation", params, erMsg) = False Then
                    Return False
                End If

                ' A null or missing output value becomes 0 through bNull, so it counts as a failed
                ' validation rather than a success.
                If CBool(xNullFunctions.bNull(params(params.Length - 1).Value, 0, True)) = False Then
                    erMsg = "Error writing confirmation, transaction has been rolled back."
                    Return False
                End If
            End If

        Catch ex As Exception
            erMsg = "Error writing confirmation, transaction has been rolled back." & vbCrLf & ex.Message
            Return False
        End Try

        Return True
    End Function
    Public Function GetUsr() As Usr
        Return gUsr
    End Function
    ''' <summary>
    ''' Returns 0 when no user is set, so callers get a number either way.
    ''' </summary>
    Public Function GetUsrRefID() As Integer
        If gUsr IsNot Nothing Then
            GetUsrRefID = gUsr.RefID
        Else
            GetUsrRefID = 0
        End If
    End Function

    #Region "Binary"

    ''' <summary>
    ''' Returns True only if the connection string is valid, cn exists and it actually reaches the
    ''' Open state. With bLeaveOpen set, the caller receives an open connection and must close it.
    ''' An open failure is logged and reported as False instead of throwing.
    ''' </summary>
    Private Function TestConnection(ByRef cn As OleDb.OleDbConnection, Optional bLeaveOpen As Boolean = False) As Boolean
        If IsValidConnectionString = False Then
            Return False
        End If

        If cn IsNot Nothing Then
            Try
                cn.Open()
                If cn.State = ConnectionState.Open Then
                    If bLeaveOpen = False Then
                        cn.Close()
                    End If
                    Return True
                End If
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, cn.DataSource)
            End Try
        End If

        Return False
    End Function

    Private Function TestBinaryConnection() As Boolean
        Return bc.IsBinaryServerAvailable()
    End Function

    ''' <summary>
    ''' Each route returns as soon as it finishes. A failing direct or binary attempt only falls
    ''' through to the web service for the FailOverToWS and BinaryServiceWFailOverToWS types.
    ''' Exceptions inside a route return False at once without failover. A connection type that none
    ''' of the blocks handles reaches the end and returns False, Boolean's default.
    ''' </summary>
    Public Function UploadObject(bin As Byte(), TableName As String, IDCol As String, BlobColumn As String, ByRef ID As Integer, ByRef erMsg As String) As Boolean
        ' Automatic skips both the direct and the binary blocks and goes straight to the web
        ' service.
        Dim bFallThroughToWS As Boolean = (mSettings.ConnectionType = ConnectionTypes.Automatic)

        If mSettings.ConnectionType = ConnectionTypes.Direct Or mSettings.ConnectionType = ConnectionTypes.FailOverToWS Then
            Try
                Dim cn As New OleDbConnection(ConnectionString)
                Dim cm As New OleDbCommand("", cn)
                ' The connection is left open so the stored procedure can run while it is still
                ' available.
                If TestConnection(cn, True) Then
                    Dim params As OleDbParameter() = (New ArrayList() From _
                        {BuildParam.BuildParam(OleDbType.VarChar, BlobColumn, "@BlobColumn", ParameterDirection.Input, 100), _
                         BuildParam.BuildParam(OleDbType.VarChar, TableName, "@TableName", ParameterDirection.Input, 100), _
                         BuildParam.BuildParam(OleDbType.VarChar, IDCol, "@IDCol", ParameterDirection.Input, 100), _
                         BuildParam.BuildParam(OleDbType.Integer, ID, "@ID", ParameterDirection.Input, 0), _
                         BuildParam.BuildParam(OleDbType.LongVarBinary, If(bin Is Nothing, CObj(DBNull.Value), bin), "@BLOB", ParameterDirection.Input, 0)}).ToArray(GetType(OleDbParameter))
                    If ExecuteSPScalarInteger("UploadObject", params, ID, erMsg) = False Then
                        _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error($"{erMsg} - {TableName}")
                        cn.Close()
                        Return False
                    End If
                    If cn.State = ConnectionState.Open Then cn.Close()
                    cn = Nothing
                    ' The event is raised inside its own Try, so a failing handler cannot turn a
                    ' completed upload into a failure.
                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                    Catch ex As Exception
                    End Try

                    Return True
                Else
                    If mSettings.ConnectionType = ConnectionTypes.FailOverToWS Then
                        bFallThroughToWS = True
                    Else
                        erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                        Return False
                    End If
                End If
            Catch ex As System.Data.OleDb.OleDbException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, TableName)
                erMsg = ex.Message & " - " & ex.StackTrace
                Return False
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, TableName)
                erMsg = ex.Message & " - " & ex.StackTrace
                Return False
            End Try
        End If

        If mSettings.ConnectionType = ConnectionTypes.BinaryServiceWFailOver Or mSettings.ConnectionType = ConnectionTypes.BinaryServiceWFailOverToWS Then
            If TestBinaryConnection() Then
                Try

                    Try
                        RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                    Catch ex As Exception
                    End Try
                    ' The service token is copied back after the call so later binary-service
                    ' calls use the current one.
                    Dim val As Boolean = bc.UploadObject(gUsr.WSUsrJson(), bin, TableName, IDCol, BlobColumn, ID, erMsg)
                    gUsr.BinaryToken = bc.BinaryToken
                    Return val
                Catch ex As Net.WebException
                    _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, TableName)
                    erMsg = ex.Message
                    Return False
                Catch ex As Exception
                    _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, TableName)
                    erMsg = ex.Message
                    Return False
                End Try
            Else
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                If (mSettings.ConnectionType = ConnectionTypes.BinaryServiceWFailOverToWS) Then
                    bFallThroughToWS = True
                Else
                    erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                    Return False
                End If
            End If
        End If

        If bFallThroughToWS Then
            Try
                Try
                    RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                Catch ex As Exception
                End Try
                ' Anything over mMaxWebChunkLength is uploaded in pieces and then reassembled on
                ' the server under fileID. A null or small bin goes up in one call.
                If Not bin Is Nothing AndAlso bin.Length > mMaxWebChunkLength Then
                    Dim fileID As String = ""
                    If Not UploadObjectSegmented(bin, TableName, IDCol, BlobColumn, fileID, erMsg) Then Return False
                    Return ws.ReConstructUploadedObject(gUsr.WSUsrBin(), fileID, TableName, IDCol, BlobColumn, ID, erMsg)
                Else
                    Return ws.UploadObject(gUsr.WSUsrBin(), bin, TableName, IDCol, BlobColumn, ID, erMsg)
                End If
            Catch ex As Net.WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, TableName)
                erMsg = ex.Message
                Return False
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, TableName)
                erMsg = ex.Message
                Return False
            End Try
        End If

    End Function

    ''' <summary>
    ''' Splits bin into chunks of at most mMaxWebChunkLength bytes, then uploads each as a TempFiles
    ''' row and tags it with FileIdent, its length, index and start offset. For example, a limit of
    ''' 100 and a 250-byte bin give pieces of 100, 100 and 50 bytes at offsets 0, 100 and 200 with
    ''' indexes 0, 1 and 2.
    ''' </summary>
    Private Function UploadObjectSegmented(bin As Byte(), TableName As String, IDCol As String, BlobColumn As String, ByRef FileIdent As String, ByRef erMsg As String) As Boolean
        Dim FilePieces As New ArrayList
        Dim chunk As Byte()
        Dim offset As Integer = 0
        Dim Position As Integer = 0
        Dim strSQL As String = ""

        Try
            Do Until offset >= bin.Length
                ' The upper bound is one less than the size: a full chunk of mMaxWebChunkLength,
                ' or only the bytes that remain at the tail.
                chunk = New Byte(Math.Min(mMaxWebChunkLength - 1, bin.Length - offset - 1)) {}
                Array.Copy(bin, offset, chunk, 0, Math.Min(mMaxWebChunkLength, bin.Length - offset))
                Dim fp As New FilePiece
                fp.Bin = chunk
                fp.Length = chunk.Length
                fp.Offset = offset
                FilePieces.Add(fp)
                offset += chunk.Length
            Loop
        Catch ex As Exception
            erMsg = "Error uploading upgrade to server: " & ex.Message
            Return False
        End Try

        Position = 0
        ' The identifier joins the user's RefID with the current date and time parts down to the
        ' millisecond, so all pieces of one upload share a key.
        FileIdent = gUsr.RefID & Date.Today.Month & Date.Today.Day & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & Date.Now.Millisecond
        For Each fp As FilePiece In FilePieces
            Dim FilePieceID As Integer = 0
            ' Each piece is inserted as a new row, and its new ID comes back in FilePieceID for
            ' the update that follows.
            If ws.UploadObject(gUsr.WSUsrBin(), fp.Bin, "TempFiles", "ID", "FileBlob", FilePieceID, erMsg) = False Then Return False
            strSQL = "UPDATE TempFiles SET FileIdentifier = " & xNullFunctions.sNull(FileIdent, 1, True) & ",Length = " & xNullFunctions.iNull(fp.Length, 1, True) & ",FilePieceIndex = " & xNullFunctions.iNull(Position, 1, True) & ",StartPosition = " & xNullFunctions.iNull(fp.Offset, 1, True) & " WHERE ID = " & xNullFunctions.iNull(FilePieceID, 1, True)
            If ExecuteSQL(strSQL, erMsg, Nothing) = False Then Return False
            Position += 1
        Next
        Return True
    End Function

    ''' <summary>
    ''' Uses the same route selection and failover rules as UploadObject. The object's bytes are
    ''' returned through bin, and erMsg explains a missing object or failed route.
    ''' </summary>
    Public Function DownloadObject(ByRef bin As Byte(), TableName As String, IDCol As String, BlobColumn As String, ByRef ID As Integer, ByRef erMsg As String) As Boolean
        Dim bFallThroughToWS As Boolean = (mSettings.ConnectionType = ConnectionTypes.Automatic)

        If mSettings.ConnectionType = ConnectionTypes.Direct Or mSettings.ConnectionType = ConnectionTypes.FailOverToWS Then
            Dim cn As New OleDbConnection(ConnectionString)
            Dim cm As New OleDbCommand("", cn)
            If TestConnection(cn, True) Then
                Try
                    ' OleDb binds ? placeholders by position, so the four parameters must be added
                    ' in exactly this order.
                    SQL = "EXEC DownloadObject ?, ?, ?, ?"
                    cm.Parameters.Clear()
                    cm.CommandType = CommandType.Text
                    cm.CommandText = SQL
                    cm.Parameters.Add(BuildParam.BuildParam(OleDbType.VarChar, BlobColumn, "@BlobColumn", ParameterDirection.Input, 100))
                    cm.Parameters.Add(BuildParam.BuildParam(OleDbType.VarChar, TableName, "@TableName", ParameterDirection.Input, 100))
                    cm.Parameters.Add(BuildParam.BuildParam(OleDbType.VarChar, IDCol, "@IDCol", ParameterDirection.Input, 100))
                    cm.Parameters.Add(BuildParam.BuildParam(OleDbType.Integer, ID, "@ID", ParameterDirection.Input, 0))
                    Dim dr As OleDbDataReader = cm.ExecuteReader
                    dr.Read()
                    If dr.HasRows Then
                        If Not IsDBNull(dr.Item(0)) Then
                            ' GetBytes with a Nothing buffer returns the field's total length. The
                            ' array's upper bound is that length minus one, and the second call
                            ' then fills it.
                            Dim bout(dr.GetBytes(0, 0, Nothing, 0, Integer.MaxValue) - 1) As Byte
                            dr.GetBytes(0, 0, bout, 0, bout.Length)
                            dr.Close()
                            bin = bout
                            If cn.State = ConnectionState.Open Then cn.Close()
                            cn = Nothing
                            cm = Nothing
                            Try
                                RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
                            Catch ex As Exception
                            End Try
                            Return True
                        Else
                            erMsg = "No document exists in the database"
                            Return False
                        End If
                    Else
                        erMsg = "No document exists in the database"
                        Return False
                    End If
                Catch ex As Exception
                    _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, "EXEC DownloadObject " & xNullFunctions.sNull(BlobColumn, 1, True) & ", " & xNullFunctions.sNull(TableName, 1, True) & ", " & xNullFunctions.sNull(IDCol, 1, True) & ", " & xNullFunctions.iNull(ID, 1, True))
                    erMsg = ex.Message
                    Return False
                Finally
                    ' Closes the connection on the error and not-found paths, which return without
                    ' closing it themselves.
                    If cn IsNot Nothing AndAlso cn.State = ConnectionState.Open Then cn.Close()
                End Try
            Else
                If mSettings.ConnectionType = ConnectionTypes.FailOverToWS Then
                    bFallThroughToWS = True
                Else
                    erMsg = "Direct connection failed for the following reason:  Unable to open connection."
                    Return False
                End If
            End If
        End If

        If mSettings.ConnectionType = ConnectionTypes.BinaryServiceWFailOver Or mSettings.ConnectionType = ConnectionTypes.BinaryServiceWFailOverToWS Then
            If TestBinaryConnection() Then
                Dim x As Integer = 0
                ' The chunk count written into x is not used on this route.
                Dim val As Boolean = bc.DownloadObject(gUsr.WSUsrJson(), bin, x, TableName, IDCol, BlobColumn, ID, erMsg)
                gUsr.BinaryToken = bc.BinaryToken
                Return val
            Else
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                If (mSettings.ConnectionType = ConnectionTypes.BinaryServiceWFailOverToWS) Then
                    bFallThroughToWS = True
                Else
                    erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                    Return False
                End If
            End If
        End If

        If bFallThroughToWS Then
            Try
                Dim chunk As Integer = 0
                Dim toRet As Integer
                toRet = ws.Timeout
                ' A timeout of -1 lets a large download run without a time limit. The saved value
                ' is put back on each normal return path.
                ws.Timeout = -1
                If Not ws.DownloadObject(gUsr.WSUsrBin(), bin, chunk, TableName, IDCol, BlobColumn, ID, erMsg) Then
                    ' A failed single download that still reports a positive chunk means the
                    ' object must be fetched in pieces; with chunk 0 it is a real failure.
                    If chunk > 0 Then
                        Dim pieces As DataSet = Nothing
                        Dim ident As String = ""
                        If Not ws.DownloadObjectSegmented(gUsr.WSUsrBin(), pieces, TableName, IDCol, BlobColumn, ID, ident, erMsg) Then Return False
                        Dim ret As Byte() = Nothing
                        Dim ret2 As Byte() = Nothing
                        Dim retOffset As Integer = 0
                        ' Rows are sorted by FilePieceIndex so the pieces are appended in their
                        ' original order.
                        For Each r As DataRow In pieces.Tables("TempFiles").Select("", "FilePieceIndex")
                            Dim iLen As Integer
                            If Not ws.DownloadObject(gUsr.WSUsrBin(), ret2, 0, "TempFiles", "ID", "FileBlob", xNullFunctions.iNull(r.Item("ID"), 0, True), erMsg) Then Return False
                            If ret Is Nothing Then
                                iLen = ret2.Length - 1
                            Else
                                ' Grows ret by the new piece's length. For example, with pieces of
                                ' 100 and 50 bytes, the first makes ret 100 bytes; the second
                                ' gives an upper bound of 100 + 49, so ret becomes 150 bytes and
                                ' the copy fills 50 bytes starting at offset 100.
                                iLen = ret.Length + (ret2.Length - 1)
                            End If
                            ReDim Preserve ret(iLen)
                            Array.Copy(ret2, 0, ret, retOffset, ret.Length - retOffset)
                            retOffset += ret2.Length
                        Next
                        bin = ret
                        ' Uses the identifier returned by DownloadObjectSegmented to finalize the
                        ' segmented download on the server once the bytes are joined.
                        ws.FinalizeDownloadObjectSegmentedAsync(gUsr.WSUsrBin(), ident, erMsg)
                        ws.Timeout = toRet
                        Try
                            RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
                        Catch ex As Exception
                        End Try
                        Return True
                    Else
                        ' These two server messages both mean the row holds no blob, so they are
                        ' replaced with a message a user can act on.
                        If erMsg = "Conversion from type 'DBNull' to type 'Integer' is not valid." Or erMsg = "Object Data is NULL, no object exists in the database." Then
                            erMsg = "This template doesn't have a saved document."
                        End If
                        ws.Timeout = toRet
                        Return False
                    End If
                Else
                    ws.Timeout = toRet
                    Return True
                End If
            Catch ex As Net.WebException
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, "EXEC DownloadObject " & xNullFunctions.sNull(BlobColumn, 1, True) & ", " & xNullFunctions.sNull(TableName, 1, True) & ", " & xNullFunctions.sNull(IDCol, 1, True) & ", " & xNullFunctions.iNull(ID, 1, True))
                erMsg = ex.Message
                Return False
            Catch ex As Exception
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod.Name).Error(ex, "EXEC DownloadObject " & xNullFunctions.sNull(BlobColumn, 1, True) & ", " & xNullFunctions.sNull(TableName, 1, True) & ", " & xNullFunctions.sNull(IDCol, 1, True) & ", " & xNullFunctions.iNull(ID, 1, True))
                erMsg = ex.Message
                Return False
            End Try
        End If

    End Function

    ''' <summary>
    ''' Reads the FileBlob column of the UpgradeFiles row with this ID through the same routed
    ''' download.
    ''' </summary>
    Public Function DownloadUpgradeFile(FileID As Integer, ByRef binFile As Byte(), ByRef erMsg As String) As Boolean
        Try
            Return DownloadObject(binFile, "UpgradeFiles", "ID", "FileBlob", FileID, erMsg)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    Public Function CreateDMRootFolder(path As String, ByRef eMsg As String) As Boolean
        Try
            ' Sends a fixed key along with the path to the web service, and reports any exception
            ' through eMsg as False.
            Return ws.CreateDMRootFolder("YOUR_DM_ROOT_FOLDER_KEY", path, eMsg)
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

#End Region

End Class
End Namespace
