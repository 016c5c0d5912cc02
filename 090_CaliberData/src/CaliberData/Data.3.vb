' Lists desktop files, downloads update files, logs users in and posts general-ledger entries for
' the shared data class. Each method picks a route from the connection type in mSettings: direct
' OleDb, the binary service through bc, or the web service ws. SSOLoginDesktop turns an SSO token
' into a username and password in gUsr, may switch the settings to web-service mode, and then
' hands over to Login. Login checks gUsr against the configured route and fills in its type,
' reference and role, so gUsr must already hold a username and password. The Log variants,
' DirectLog and BinaryLog, fall back to the web service when their primary connection cannot be
' reached, both in Login and in PostGLEntries.
Imports System.IO
Imports AlmeVo
Imports AlmeVo.Enums
Imports LoggingService
Imports Newtonsoft.Json.Linq
Imports Serilog
Imports SharedObjects
Imports SharedObjects.Globals
Imports System.Net.Http
Imports System.Net.Http.Headers

Namespace CaliberData
Partial Public Class Data
    Implements IDisposable


    ''' <summary>
    ''' Recursively adds the lower-cased full paths of files under fldr to arFiles and skips any
    ''' subdirectory whose trimmed lower-case name is in arExceptions, so arExceptions entries must
    ''' be lower case to match. It returns False on the first non-IO failure at any depth, with
    ''' erMsg set; arFiles keeps everything gathered before that point.
    ''' </summary>
    Public Function GetCurrentDesktopFiles(ByVal fldr As String, ByRef arFiles As ArrayList, ByVal arExceptions As ArrayList, ByRef erMsg As String) As Boolean
        Dim di As New DirectoryInfo(fldr)

        Try

            Dim arFile As FileInfo() = di.GetFiles()
            Dim file As FileInfo
            For Each file In arFile
                ' The empty branches are the exclusions, compared lower-cased: TMP_a.exe and
                ' setup.XML are both skipped, as are config, manifest, zip and vshost files.
                If file.Name.ToLower.StartsWith("tmp_") Then
                ElseIf file.Extension.ToLower = ".xml" Then
                ElseIf file.Extension.Trim.ToLower = ".config" Then
                ElseIf file.Extension.Trim.ToLower = ".manifest" Then
                ElseIf file.Name.ToLower.EndsWith(".vshost.exe") Then
                ElseIf file.Extension.ToLower = ".zip" Then
                Else
                    ' Paths are stored lower-cased, so callers comparing against them must
                    ' lower-case too.
                    arFiles.Add(file.FullName.ToLower)
                End If


            Next file


            Dim arSubDir As DirectoryInfo() = di.GetDirectories()
            Dim subdir As DirectoryInfo
            For Each subdir In arSubDir
                ' The recursive call shares arFiles and erMsg, so a failure deep in the tree
                ' passes False straight up through every level.
                If arExceptions.Contains(subdir.Name.Trim.ToLower) Then
                ElseIf Not GetCurrentDesktopFiles(subdir.FullName, arFiles, arExceptions, erMsg) Then
                    Return False
                End If
            Next subdir
        Catch e As IO.IOException
            ' An IO exception only records the message; execution goes on to Return True, so the
            ' caller gets True with a possibly partial list and has to inspect erMsg.
            erMsg = "File security issue: " & e.Message
        Catch e As Exception
            erMsg = e.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Passes bin to DownloadObject to fetch the FileData column of the UpgradeFiles row with this
    ''' FileID; any exception becomes False, with erMsg prefixed by its kind: data, web or general.
    ''' </summary>
    Public Function GetUpdateFile(ByVal FileID As Integer, ByVal bin() As Byte, ByRef erMsg As String) As Boolean
        Try
            If Not DownloadObject(bin, "UpgradeFiles", "FileID", "FileData", FileID, erMsg) Then
                Return False
            End If
        Catch ex As OleDb.OleDbException
            erMsg = "Data Exception: " & ex.Message
            Return False
        Catch ex As System.Net.WebException
            erMsg = "Web Exception: " & ex.Message
            Return False
        Catch ex As Exception
            erMsg = "General Exception: " & ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Exchanges an SSO bearer token for a connection address and user credentials, then logs in
    ''' through Login. token and refreshToken are ByRef so that a refreshed pair reaches the caller.
    ''' Any exception, including a non-success HTTP status, shows a message box and returns False
    ''' instead of throwing.
    ''' </summary>
    Public Function SSOLoginDesktop(ByVal suiteManagerUrl As String,
                                ByRef token As String, Optional ByRef refreshToken As String = "", Optional refreshTokenUrl As String = "") As Boolean
        Dim eMsg As String = Nothing
        Try

            Dim result As String = String.Empty
            Dim relativeResource As String = "api/Users/ProductRegistration/Caliber"
            Dim providerUrl As New System.Uri(suiteManagerUrl)
            ' Uri(base, relative) resolves against the base path: with a trailing slash on the
            ' base the resource is appended, otherwise the base's last segment is replaced.
            Dim callerUri As System.Uri = New Uri(providerUrl, relativeResource)

            Using client As HttpClient = New HttpClient()
                client.DefaultRequestHeaders.Authorization =
                    New AuthenticationHeaderValue("Bearer", token)

                ' .Result blocks until the request completes; failures arrive wrapped in an
                ' AggregateException and are handled by the outer catch.
                Dim response As HttpResponseMessage = client.GetAsync(callerUri).Result

                ' The request is retried once, with the new access token, only when
                ' SsoTokenRefresh allows it for this status and these refresh details; if the
                ' refresh fails, the original response is kept and checked below.
                If SsoTokenRefresh.ShouldRetry(response.StatusCode, refreshToken, refreshTokenUrl) Then
                    Dim pair As SsoTokenPair = SsoTokenRefresh.TryRefresh(client, refreshTokenUrl, token, refreshToken)
                    If pair.Succeeded Then
                        token = pair.AccessToken
                        refreshToken = pair.RefreshToken
                        client.DefaultRequestHeaders.Authorization =
                            New AuthenticationHeaderValue("Bearer", token)
                        response = client.GetAsync(callerUri).Result
                    End If
                End If

                ' Throws for any non-2xx status, so a response that is still unauthorized after a
                ' failed refresh ends in the outer catch.
                response.EnsureSuccessStatusCode()
                Dim responseAsString As String = response.Content.ReadAsStringAsync().Result
                Dim result_obj As JObject = JObject.Parse(responseAsString)
                ' A body without caliberUser makes the next line throw; a missing dbConnection
                ' leaves result as Nothing.
                Dim caliberUser As JObject = CType(result_obj("caliberUser"), JObject)
                result = CType(caliberUser("dbConnection"), String)


            End Using
            ' Outside the binary modes, the session is forced to web-service-only and pointed at
            ' the returned address, so the later Login call takes its web-service branch.
            If Not ConnectionType = Enums.ConnectionTypes.Binary AndAlso Not ConnectionType = Enums.ConnectionTypes.BinaryLog Then
                mSettings.ConnectionType = Enums.ConnectionTypes.WebServiceOnly
                mSettings.InjectURL(result)
                RefreshUrl()
            End If


            Dim result_user As CaliberWS.SSOLoginResult = Nothing

            Try
                ' In binary mode, the binary service's result is copied field by field into the
                ' web-service result type, so the code below handles one shape only.
                If ConnectionType = Enums.ConnectionTypes.Binary Or ConnectionType = Enums.ConnectionTypes.BinaryLog Then
                    Dim res As BinarySerializer.SSOLoginResult = bc.SSOLoginDesktop(token)
                    result_user = New CaliberWS.SSOLoginResult
                    result_user.IsAuthenticated = res.IsAuthenticated
                    result_user.Password = res.Password
                    result_user.ErrorMessage = res.ErrorMessage
                    result_user.UserName = res.UserName
                Else
                    result_user = ws.SSOLoginDesktop(token)
                End If
            Catch ex As Exception
                'try direct connection
                If result_user Is Nothing Then
                    ' Falls back to the web service when the first call threw before result_user
                    ' was set; a failure here goes to the outer catch.
                    result_user = ws.SSOLoginDesktop(token)
                End If
            End Try

            ' gUsr is replaced by a fresh user holding only the returned name and decrypted
            ' password; Login then checks it and fills in the rest.
            gUsr = New SharedObjects.Usr(0, 0, result_user.UserName, String.Empty)
            gUsr.Password = gUsr.DECRYPT64(result_user.Password)
            Return Login(eMsg)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error in Single Sign On")
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks gUsr's username and password against the configured route and, on success, fills in
    ''' its user type, reference id and role. gotPsw marks that the web-service check at the end
    ''' must run. It is set directly for WebServiceOnly, or as a fallback when DirectLog or
    ''' BinaryLog cannot reach their primary connection. Only employees with a positive reference id
    ''' are accepted.
    ''' </summary>
    Public Function Login(ByRef eMsg As String) As Boolean
        Dim gotPsw As Boolean = False
        If mSettings.ConnectionType = Enums.ConnectionTypes.WebServiceOnly Then
            gotPsw = True
        End If
        'Direct connection
        If mSettings.ConnectionType = Enums.ConnectionTypes.DirectSQL Or
            mSettings.ConnectionType = Enums.ConnectionTypes.DirectLog Then
            Dim sqlConn As New OleDb.OleDbConnection(ConnectionString)
            Dim oSA As New OleDb.OleDbDataAdapter("", sqlConn)
            ' An unreachable database is fatal for DirectSQL, but for DirectLog it falls through
            ' to the web-service check.
            If Not TestConnection(sqlConn, False) Then
                If mSettings.ConnectionType = Enums.ConnectionTypes.DirectLog Then
                    gotPsw = True
                Else
                    eMsg = "Direct connection failed for the following reason:  Unable to open connection."
                    Return False
                End If
            Else
                ' UserLogin2 takes five parameters: the username is the only input, while user
                ' type, reference id, stored password and role id come back as outputs.
                Dim p(4) As OleDb.OleDbParameter
                Dim psw As String = gUsr.Password
                If gUsr.Username = "" Then
                    eMsg = "Missing Username"
                    Return False
                End If
                If gUsr.Password = "" Then
                    eMsg = "Missing Password"
                    Return False
                End If
                For i = 0 To p.Length - 1
                    p(i) = New OleDb.OleDbParameter()
                Next
                p(0).OleDbType = OleDb.OleDbType.VarChar
                p(0).Size = 100
                p(0).ParameterName = "@Username"
                p(0).Value = gUsr.Username
                p(1).OleDbType = OleDb.OleDbType.Integer
                p(1).ParameterName = "@UserType"
                p(1).Value = 0
                p(1).Direction = ParameterDirection.Output
                p(2).OleDbType = OleDb.OleDbType.Integer
                p(2).ParameterName = "@RefID"
                p(2).Value = 0
                p(2).Direction = ParameterDirection.Output
                p(3).OleDbType = OleDb.OleDbType.VarChar
                p(3).Size = 100
                p(3).ParameterName = "@Password"
                p(3).Value = ""
                p(3).Direction = ParameterDirection.Output
                p(4).OleDbType = OleDb.OleDbType.Integer
                p(4).ParameterName = "@RoleID"
                p(4).Value = 0
                p(4).Direction = ParameterDirection.Output
                If Not ExecuteSP("UserLogin2", p, eMsg) Then Return False
                With gUsr
                    .UserType = iNull(p(1).Value)
                    .RefID = iNull(p(2).Value)
                    ' The stored password is decrypted into gUsr only when the procedure returned
                    ' one; psw still holds the entered value for the comparison below.
                    If sNull(p(3).Value) <> "" Then .Password = .DECRYPT64(sNull(p(3).Value))
                    .RoleID = iNull(p(4).Value)
                End With
                If gUsr.Password <> "" Then
                    ' String.Compare with no options is case-sensitive, so the passwords must
                    ' match exactly.
                    If String.Compare(gUsr.Password, psw) = 0 Then
                        If gUsr.UserType <> AlmeVo.Enums.UserTypes.Employee Then 'only employees can use this module for now
                            eMsg = "Not an employee, user cannot log into this system."
                            Return False
                        End If
                        If gUsr.RefID <= 0 Then
                            eMsg = "Username/password was incorrect"
                            Return False
                        End If
                        Dim ds As New DataSet
                        ' The role's property names are loaded after ClearProperties, so a
                        ' repeated login does not pile up properties from an earlier user.
                        If Not SelectFill("EXEC LoadUserRoleProperties " & iNull(gUsr.RoleID, 1), "RPS", ds, eMsg) Then Return False
                        gUsr.ClearProperties()
                        For Each drP As DataRow In ds.Tables("RPS").Rows

                            gUsr.AddProp(sNull(drP("RolePropertyName")))
                        Next drP
                        Return True

                    Else 'incorrect password
                        eMsg = "Username/password was incorrect"
                        Return False
                    End If
                Else
                    eMsg = "Username/password was incorrect"
                    Return False
                End If
            End If

        End If

        If mSettings.ConnectionType = Enums.ConnectionTypes.Binary Or
            mSettings.ConnectionType = Enums.ConnectionTypes.BinaryLog Then
            If TestBinaryConnection() Then
                Try
                    Dim psw As String = gUsr.Password
                    ' The entered password is saved first because gUsr is replaced: the binary
                    ' service gets the user as JSON, and Map copies the returned record into a new
                    ' SharedObjects.Usr by property name.
                    Dim res As BinarySerializer.Usr = bc.LoginDesktop(gUsr.WSUsrJson, False)
                    gUsr = (Map(Of BinarySerializer.Usr, SharedObjects.Usr)(res))

                    If gUsr.Password <> "" Then
                        If String.Compare(gUsr.Password, psw) = 0 Then
                            If gUsr.UserType <> AlmeVo.Enums.UserTypes.Employee Then 'only employees can use this module for now
                                eMsg = "Not an employee"
                                Return False
                            End If
                            If gUsr.RefID <= 0 Then
                                eMsg = "Missing employee reference"
                                Return False
                            End If
                            Return True
                        Else 'incorrect password
                            eMsg = "Username/password was incorrect"
                            Return False
                        End If
                    Else 'no password was retrieved
                        eMsg = "Username/password was incorrect"
                        Return False
                    End If
                Catch ex As Exception
                    eMsg = ex.Message
                    Return False
                End Try
            Else
                _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
                If mSettings.ConnectionType = Enums.ConnectionTypes.BinaryLog Then
                    gotPsw = True
                Else
                    eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                    Return False
                End If
            End If
        End If

        ' Web-service check: gUsr is serialized, LoginDesktop returns the server's record in the
        ' same byte array, and that record is deserialized back into gUsr before it is compared
        ' with the saved password.
        If gotPsw Then
            Dim psw As String = gUsr.Password
            If gUsr.Username = "" Then
                eMsg = "Missing Username"
                Return False
            End If
            If gUsr.Password = "" Then
                eMsg = "Missing Password"
                Return False
            End If
            ws.Url = mSettings.URL
            Dim Ser As New USRSerialization
            Dim bin() As Byte = Nothing
            If Not Ser.Serialize(gUsr, eMsg, bin) Then Return False
            Try

                If Not ws.LoginDesktop(bin, eMsg, False) Then Return False
            Catch ex As Exception
                eMsg = "There was an error retrieving your data. " & ex.Message
                Return False
            End Try

            If Not Ser.DeSerialize(gUsr, eMsg, bin) Then Return False
            Ser = Nothing
            If gUsr.Password <> "" Then
                If String.Compare(gUsr.Password, psw) = 0 Then
                    If gUsr.UserType <> AlmeVo.Enums.UserTypes.Employee Then 'only employees can use this module for now
                        eMsg = "Not an employee"
                        Return False
                    End If
                    If gUsr.RefID <= 0 Then
                        eMsg = "Missing employee reference"
                        Return False
                    End If
                    Return True
                Else 'incorrect password
                    eMsg = "Username/password was incorrect"
                    Return False
                End If
            Else
                eMsg = "Username/password was incorrect"
                Return False
            End If

        End If
        ' Reached only when the connection type matches none of the branches above; every other
        ' path returns earlier.
        Return False
    End Function
    ''' <summary>
    ''' Shallow copy by reflection: each public property of TSource is written to a writable TTarget
    ''' property of the same name. Unmatched or read-only properties are skipped, SetValue throws if
    ''' the types are not assignable, and reference-typed values end up shared by both objects.
    ''' </summary>
    Public Function Map(Of TSource, TTarget As New)(ByVal source As TSource) As TTarget
        Dim target As New TTarget()
        For Each prop As System.Reflection.PropertyInfo In GetType(TSource).GetProperties()
            Dim targetProp = GetType(TTarget).GetProperty(prop.Name)
            If targetProp IsNot Nothing AndAlso targetProp.CanWrite Then
                targetProp.SetValue(target, prop.GetValue(source))
            End If
        Next
        Return target
    End Function
    ''' <summary>
    ''' Saves every entry in arGLEntries through one route chosen by connection type and raises
    ''' GLEntriesPosted for each entry. Direct mode saves all entries in one transaction and rolls
    ''' back on the first failing Save. The binary and web-service modes send each entry's
    ''' parameters as one table of a DataSet and copy the generated ids back. Timing is logged under
    ''' GL.Posting whether the method returns or throws.
    ''' </summary>
    Public Function PostGLEntries(ByRef arGLEntries As ArrayList, ByRef eMsg As String) As Boolean
        ' The reflection lookup names the ByRef signature so the timing logger identifies this
        ' method; the same lookup is repeated for the fault and elapsed-time logs.
        MethodTimeLogger.Enter(GetType(Data).GetMethod("PostGLEntries", New Type() {GetType(ArrayList).MakeByRefType(), GetType(String).MakeByRefType()}), "GL.Posting", New Object() {arGLEntries, eMsg}, True)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim UseWebService As Boolean = False
            If mSettings.ConnectionType = Enums.ConnectionTypes.WebServiceOnly Then
                UseWebService = True
            End If
            'Direct connection
            If mSettings.ConnectionType = Enums.ConnectionTypes.DirectSQL Or
               mSettings.ConnectionType = Enums.ConnectionTypes.DirectLog Then
                Dim sqlConn As New OleDb.OleDbConnection(ConnectionString)
                Dim sqlC As New OleDb.OleDbCommand("", sqlConn)
                Dim sqlT As OleDb.OleDbTransaction = Nothing
                If TestConnection(sqlConn, False) Then
                    Try
                        With sqlC
                            .CommandType = CommandType.Text
                            .Parameters.Clear()
                            .CommandText = SQL
                        End With
                        If sqlConn.State = ConnectionState.Open Then
                        Else
                            sqlConn.Open()
                        End If
                        ' The transaction is attached to sqlC, while each entry's Save receives
                        ' this Data instance and not the command.
                        sqlT = sqlConn.BeginTransaction()
                        sqlC.Transaction = sqlT
                        For Each gl As GeneralLedgerEntry In arGLEntries
                            eMsg = ""
                            If Not gl.Save(Me, eMsg) Then
                                sqlT.Rollback()
                                sqlT.Dispose()
                                sqlT = Nothing
                                sqlC.Transaction = Nothing
                                Return False
                            End If
                            ' Raised after each successful Save but before Commit, so listeners
                            ' can be notified of entries that a later failure then rolls back.
                            RaiseEvent GLEntriesPosted(gl.AccountID, gl.Amount)
                        Next
                        sqlT.Commit()
                        sqlT.Dispose()
                        sqlT = Nothing
                        sqlC.Transaction = Nothing
                        GCwrap.Collect()
                        Return True
                    Catch ex As Exception
                        eMsg = ex.Message
                        If Not sqlT Is Nothing Then
                            sqlT.Rollback()
                            sqlT.Dispose()
                            sqlT = Nothing
                        End If
                        If Not sqlC Is Nothing Then
                            If Not sqlC.Transaction Is Nothing Then
                                sqlC.Transaction = Nothing
                            End If
                        End If
                        Return False
                    Finally
                        ' Disposes the command and connection on every exit from this try,
                        ' including the early Return False inside the loop.
                        sqlC.Dispose()
                        sqlConn.Dispose()
                    End Try

                Else
                    If mSettings.ConnectionType = Enums.ConnectionTypes.DirectLog Then
                        UseWebService = True
                    Else
                        eMsg = "Direct connection failed for the following reason:  Unable to open connection."
                        Return False
                    End If
                End If
            End If
            'or Binary

            If mSettings.ConnectionType = Enums.ConnectionTypes.Binary Or mSettings.ConnectionType = Enums.ConnectionTypes.BinaryLog Then
                If TestBinaryConnection() Then
                    Try
                        Dim dst As New DataSet
                        Dim cnt As Integer = 0
                        Dim pars() As System.Data.OleDb.OleDbParameter
                        Dim dt As DataTable
                        For Each gl As GeneralLedgerEntry In arGLEntries
                            eMsg = ""
                            ' gl(gUsr.RefID) calls the entry's default indexed member, which
                            ' returns its save parameters for this user. Each parameter set
                            ' becomes a table named GLParams0, GLParams1 and so on, in list order.
                            pars = gl(gUsr.RefID)
                            dt = ConvertParametersToDS(pars).Tables(0).Copy
                            dt.TableName = "GLParams" & cnt.ToString
                            dst.Tables.Add(dt)
                            cnt = cnt + 1
                        Next
                        Dim retb As Boolean = False
                        If dst.Tables.Count > 0 Then
                            ' The whole DataSet goes to the binary service in one call; the token
                            ' the service holds afterwards is copied to gUsr for later calls.
                            retb = bc.PostGLEntries(gUsr.WSUsrJson, dst, eMsg)
                            gUsr.BinaryToken = bc.BinaryToken
                        End If

                        If retb Then
                            Dim dtr As DataTable
                            Dim prsFld() As System.Data.OleDb.OleDbParameter
                            cnt = 0
                            For Each gl As GeneralLedgerEntry In arGLEntries
                                ' Tables match entries by position. For an entry with no id, the
                                ' last parameter read from its table becomes the new GLID: with
                                ' three entries where only the second is new, the last parameter
                                ' of dst.Tables(1) sets its GLID.
                                If gl.GLID <= 0 Then
                                    dtr = dst.Tables(cnt)
                                    prsFld = ConvertDTToParams(dtr)
                                    gl.GLID = iNull(prsFld(prsFld.Length - 1).Value)
                                End If
                                cnt = cnt + 1
                                RaiseEvent GLEntriesPosted(gl.AccountID, gl.Amount)
                            Next
                        Else
                            ' An empty list sends nothing and counts as success; a non-empty list
                            ' whose post failed returns False with eMsg from the service.
                            If arGLEntries.Count = 0 Then retb = True
                        End If
                        Return retb
                    Catch ex As Exception
                        eMsg = ex.Message
                        Return False
                    End Try
                Else
                    _logger.ForContext("Data Access Exception", System.Reflection.MethodBase.GetCurrentMethod().Name, False).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", Me.mSettings.BinaryServer, Me.mSettings.BinaryServerPort)

                    If mSettings.ConnectionType = Enums.ConnectionTypes.BinaryLog Then
                        UseWebService = True
                    Else
                        eMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
                        Return False
                    End If
                End If
            End If
            'Webservice connection
            If UseWebService Then
                Try
                    Dim dst As New DataSet
                    Dim cnt As Integer = 0
                    Dim pars() As System.Data.OleDb.OleDbParameter
                    Dim dt As DataTable
                    For Each gl As GeneralLedgerEntry In arGLEntries
                        eMsg = ""
                        pars = gl(gUsr.RefID)
                        dt = ConvertParametersToDS(pars).Tables(0).Copy
                        dt.TableName = "GLParams" & cnt.ToString
                        dst.Tables.Add(dt)
                        cnt = cnt + 1
                    Next
                    Dim retb As Boolean = False
                    ' Uses the same packaging as the binary route, but the web service receives
                    ' the user in binary form, and no token is copied back.
                    If dst.Tables.Count > 0 Then retb = ws.PostGLEntries(gUsr.WSUsrBin, dst, eMsg)
                    If retb Then
                        Dim dtr As DataTable
                        Dim prsFld() As System.Data.OleDb.OleDbParameter
                        cnt = 0
                        For Each gl As GeneralLedgerEntry In arGLEntries
                            If gl.GLID <= 0 Then
                                dtr = dst.Tables(cnt)
                                prsFld = ConvertDTToParams(dtr)
                                gl.GLID = iNull(prsFld(prsFld.Length - 1).Value)
                            End If

                            cnt = cnt + 1
                            RaiseEvent GLEntriesPosted(gl.AccountID, gl.Amount)
                        Next

                    Else
                        If arGLEntries.Count = 0 Then retb = True
                    End If
                    Return retb
                Catch ex As Exception
                    eMsg = ex.Message
                    Return False
                End Try
            End If
            ' Reached only when the connection type matches none of the routes, since each route
            ' returns on its own.
            Return False
        Catch ex As Exception
            ' Only exceptions that escape the inner handlers arrive here; they are logged as
            ' faults and rethrown, whereas the inner handlers turn theirs into False.
            MethodTimeLogger.Fault(GetType(Data).GetMethod("PostGLEntries", New Type() {GetType(ArrayList).MakeByRefType(), GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            ' Runs on every exit, so the elapsed milliseconds are logged for successful, failed
            ' and throwing calls alike.
            sw.Stop()
            MethodTimeLogger.Log(GetType(Data).GetMethod("PostGLEntries", New Type() {GetType(ArrayList).MakeByRefType(), GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "GL.Posting")
        End Try
    End Function

End Class
End Namespace
