' Runs write statements (plain inserts, inserts that return a new identity, general SQL with
' optional parameters, and updates) over one of three routes chosen by mSettings.ConnectionType: a
' direct OleDb connection, the binary client bc, or the web service client ws. Every method tries
' the routes in the same order: direct, then binary, then web service. The web service runs either
' as the only route or as the backup when a ServiceBackup mode's first route cannot connect. Each
' method returns a Boolean and puts failure text in the ByRef erMsg. The direct and web routes
' raise GotConnectionType so listeners learn which route served the call.
Imports System.Data.OleDb
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports CaliberData.CaliberWS
Imports AlmeVo
Imports LoggingService
Imports SharedObjects

Namespace CaliberData
Partial Public Class Data : Implements IDisposable

#Region "Private Fields"
	'connection time vars
#End Region


#Region "Private Methods"

#End Region


	''' <summary>
	''' Runs a non-query statement and returns True once the chosen route has run it. Unlike the
	''' other methods here, it wraps the direct route in its own Try, so in DirectServiceBackup mode
	''' an exception during the direct execution also falls back to the web service instead of
	''' failing.
	''' </summary>
	Public Function Insert(sql As String, ByRef erMsg As String) As Boolean
		' Times the call under the group "Data.Command" with the SQL and incoming erMsg recorded;
		' disposal at the end of the Using closes the timing.
		Using _appTrace As MethodTimer = MethodTimer.Create(MethodInfo.GetCurrentMethod(), group:="Data.Command", parameters:={sql, erMsg})
			Try
				' Starts True only in WebServiceOnly mode; the direct and binary branches below
				' set it in their backup modes when their own route is unavailable.
				Dim TryWebService As Boolean = (mSettings.ConnectionType = Enums.ConnectionTypes.WebServiceOnly)
				If ((mSettings.ConnectionType = Enums.ConnectionTypes.DirectOnly) Or (mSettings.ConnectionType = Enums.ConnectionTypes.DirectServiceBackup)) Then
					Try
						Dim cn As New OleDbConnection(ConnectionString)
						Dim cmd As New OleDbCommand("", cn)
						' The guard variables hold their own references, so clearing cn and cmd
						' further down does not stop the connection and command from being
						' disposed when the block exits.
						Using cnGuard As OleDbConnection = cn, cmdGuard As OleDbCommand = cmd

						' A False result here means no usable connection. That leads to the backup
						' decision below rather than to an exception.
						If TestConnection(cn, True) Then
							'set the timeout to 800 seconds 

							cmd.CommandTimeout = 800
							cmd.CommandType = System.Data.CommandType.Text
							cmd.Parameters.Clear()
							cmd.CommandText = sql
							cmd.ExecuteNonQuery()
							If cn.State = ConnectionState.Open Then cn.Close()
							cn = Nothing
							cmd = Nothing
							' Listener exceptions are swallowed so that a failing event handler
							' cannot report a statement that already ran as a failure.
							Try
								RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
							Catch ex As Exception
							End Try
							Return True

						Else

							If mSettings.ConnectionType = Enums.ConnectionTypes.DirectServiceBackup Then
								TryWebService = True
							Else
								erMsg = "Direct connection failed for the following reason:  Unable to open connection."
								Return False
							End If
						End If
						End Using
					Catch ex As Exception
						' Any exception from the direct attempt, including one from
						' ExecuteNonQuery, is logged with the SQL text before deciding on the
						' backup.
						_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(ex, sql)
						If mSettings.ConnectionType = Enums.ConnectionTypes.DirectServiceBackup Then
							TryWebService = True
						Else
							erMsg = "Direct connection failed for the following reason:  Unable to open connection."
							Return False
						End If
					End Try

				End If

				' Only reached as a first route in the two Binary modes; Direct modes never enter
				' it, so a failed direct attempt goes straight to the web service check.
				If ((mSettings.ConnectionType = Enums.ConnectionTypes.BinaryOnly) Or (mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServiceBackup)) Then

					'test the connection
					If Me.TestBinaryConnection Then
						' After the call, the token held by bc is copied back to gUsr so later
						' binary calls from this user carry it.
						Dim rtnValue As Boolean = bc.ExecuteSQL(gUsr.WSUsrJson(), sql, erMsg)
						gUsr.BinaryToken = Me.bc.BinaryToken
						Return rtnValue
					Else
						_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
						If (mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServiceBackup) Then
							TryWebService = True
						Else
							erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
							Return False
						End If
					End If
				End If

				If TryWebService Then
					Try
						Try
							RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
						Catch ex As Exception
						End Try
						' The web route authenticates with gUsr.WSUsrBin while the binary route
						' sends gUsr.WSUsrJson().
						Return ws.ExecuteSQL(gUsr.WSUsrBin, sql, erMsg)
					Catch ex As Exception
						_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(ex, sql)
						erMsg = ex.Message
						Return False
					End Try
				End If
			Catch ex As Exception
				' Fault records the exception on the timer and the rethrow keeps the original
				' stack; only exceptions that escape the inner handlers reach this point.
				_appTrace.Fault(ex)
				Throw
			End Try
			' Reached only when the connection type matches none of the handled modes.
			Return False
		End Using
	End Function

	Public Function InsertUnique(sql As String, ByRef erMsg As String, ByRef id As Integer) As Boolean
		Using _appTrace As MethodTimer = MethodTimer.Create(MethodInfo.GetCurrentMethod(), group:="Data.Command", parameters:={sql, erMsg, id})
			Try
				Try

					Dim TryWebService As Boolean = (mSettings.ConnectionType = Enums.ConnectionTypes.WebServiceOnly)
					If ((mSettings.ConnectionType = Enums.ConnectionTypes.DirectOnly) Or (mSettings.ConnectionType = Enums.ConnectionTypes.DirectServiceBackup)) Then
						Dim cn As New OleDbConnection(ConnectionString)
						Dim cmd As New OleDbCommand("", cn)
						Using cnGuard As OleDbConnection = cn, cmdGuard As OleDbCommand = cmd
						If TestConnection(cn, True) Then
							'set the timeout to 800 seconds 

							'handle automatic key check here
							Dim pattern As String = "insert\Winto\W(?<TableName>.+?)[\(\W]"
							Dim tablename As String = ""
							' For "INSERT INTO Orders (A) VALUES (1)" the lazy group stops at the
							' first space or "(" after the name, giving "Orders". "insert into
							' Orders(A)" gives the same result.
							tablename = System.Text.RegularExpressions.Regex.Match(sql, pattern, RegexOptions.IgnoreCase).Groups("TableName").Value
							' No match leaves Value empty, so an SQL text without an "insert into"
							' clause fails before anything runs.
							If tablename = "" Then
								erMsg = "parsing error"
								Return False

							End If

							'Construct your command as usual...
							cmd.CommandTimeout = 800
							cmd.CommandType = CommandType.Text
							cmd.Parameters.Clear()
							cmd.CommandText = sql


							'Execute your command. 
							If cmd.ExecuteNonQuery > 0 Then
								' Must run on the same connection right after the insert; the
								' value comes from the last identity generated on that connection.
								cmd.CommandText = "SELECT @@IDENTITY FROM " & tablename
								' A null scalar is passed through xNullFunctions.iNull with the
								' default 0 before conversion to Integer.
								id = CInt(AlmeVo.xNullFunctions.iNull(cmd.ExecuteScalar, 0, True))
								If cn.State = ConnectionState.Open Then cn.Close()
								cn = Nothing
								cmd = Nothing
								Try
									RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
								Catch ex As Exception
								End Try
							Else
								' Zero affected rows counts as a failure, yet the direct route is
								' still reported to listeners.
								erMsg = "Data failed to insert"
								If cn.State = ConnectionState.Open Then cn.Close()
								cn = Nothing
								cmd = Nothing
								Try
									RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
								Catch ex As Exception
								End Try

								Return False
							End If

						Else

							If mSettings.ConnectionType = Enums.ConnectionTypes.DirectServiceBackup Then
								TryWebService = True
							Else
								erMsg = "Direct connection failed for the following reason:  Unable to open connection."
								Return False
							End If
						End If
						End Using
					End If

					If ((mSettings.ConnectionType = Enums.ConnectionTypes.BinaryOnly) Or (mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServiceBackup)) Then
						'test the connection
						If Me.TestBinaryConnection Then
							' Unlike the direct route, bc.Insert fills id itself and no table name
							' is parsed.
							Dim rtnValue As Boolean = bc.Insert(gUsr.WSUsrJson(), sql, erMsg, id)
							gUsr.BinaryToken = Me.bc.BinaryToken
							Return rtnValue
						Else
							_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
							If mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServiceBackup Then
								TryWebService = True
							Else
								erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
								Return False
							End If
						End If
					End If

					If TryWebService Then
						Try
							RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
						Catch ex As Exception
						End Try
						Return ws.Insert(gUsr.WSUsrBin, sql, erMsg, id)
					End If
				Catch dbex As OleDb.OleDbException
					' Direct-route exceptions land in these handlers with no web service fallback,
					' and each handler prefixes erMsg with its kind, for example "Data Exception:
					' ".
					_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(dbex, sql)
					erMsg = "Data Exception: " & dbex.Message
					Return False
				Catch webex As System.Net.WebException
					_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(webex, sql)
					erMsg = "Web Exception: " & webex.Message
					Return False
				Catch ex As Exception
					_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(ex, sql)
					erMsg = "General Exception: " & ex.Message
					Return False
				End Try
				' The direct success path leaves the Using without returning and ends here.
				Return True

			Catch ex As Exception
				_appTrace.Fault(ex)
				Throw
			End Try
		End Using
	End Function

	''' <summary>
	''' Like Insert, but optional OleDbParameter values are attached on the direct route only. The
	''' binary and web routes receive just the SQL text.
	''' </summary>
	Public Function ExecuteSQL(ByVal SQL As String, ByRef erMsg As String, Optional ByVal parameters As List(Of OleDbParameter) = Nothing) As Boolean
		Using _appTrace As MethodTimer = MethodTimer.Create(MethodInfo.GetCurrentMethod(), group:="Data.Command", parameters:={SQL, erMsg, parameters})
			Try
				Try
					Dim TryWebService As Boolean = (mSettings.ConnectionType = Enums.ConnectionTypes.WebServiceOnly)

					If ((mSettings.ConnectionType = Enums.ConnectionTypes.DirectOnly) Or (mSettings.ConnectionType = Enums.ConnectionTypes.DirectServiceBackup)) Then
						Dim cn As New OleDbConnection(ConnectionString)
						Dim cmd As New OleDbCommand("", cn)
						Using cnGuard As OleDbConnection = cn, cmdGuard As OleDbCommand = cmd
						If TestConnection(cn, True) Then
							'set the timeout to 800 seconds 
							cmd.CommandTimeout = 800
							cmd.CommandType = System.Data.CommandType.Text
							cmd.Parameters.Clear()
							' A text that marks its values with '?' gets them bound in order.
							If parameters IsNot Nothing Then cmd.Parameters.AddRange(parameters.ToArray())
							' Parameters are added before the text is assigned; OleDb binds them
							' by position, so the list order must match the '?' markers.
							cmd.CommandText = SQL
							cmd.ExecuteNonQuery()
							If cn.State = ConnectionState.Open Then cn.Close()
							cn = Nothing
							cmd = Nothing
							Try
								RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
							Catch ex As Exception
							End Try
							Return True
						Else

							If mSettings.ConnectionType = Enums.ConnectionTypes.DirectServiceBackup Then
								TryWebService = True
							Else
								erMsg = "Direct connection failed for the following reason:  Unable to open connection."
								Return False
							End If
						End If
						End Using
					End If

					If ((mSettings.ConnectionType = Enums.ConnectionTypes.BinaryOnly) Or (mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServiceBackup)) Then
						'test the connection
						If Me.TestBinaryConnection Then
							' The parameters list is not forwarded here or to ws, so a statement
							' with '?' markers depends on the direct route.
							Dim rtnValue As Boolean = bc.ExecuteSQL(gUsr.WSUsrJson(), SQL, erMsg)
							gUsr.BinaryToken = Me.bc.BinaryToken
							Return rtnValue
						Else
							_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
							If mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServiceBackup Then
								TryWebService = True
							Else
								erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
								Return False
							End If
						End If
					End If

					If TryWebService Then
						Try
							RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
						Catch ex As Exception
						End Try
						' Passes gUsr.WSUsrBin() to the web service, the same credential Insert
						' and Update use.
						Return ws.ExecuteSQL(gUsr.WSUsrBin(), SQL, erMsg)
					End If
				Catch dbex As OleDb.OleDbException
					_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(dbex, SQL)
					erMsg = "Data Exception: " & dbex.Message
					Return False
				Catch webex As System.Net.WebException
					_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(webex, SQL)
					erMsg = "Web Exception: " & webex.Message
					Return False
				Catch ex As Exception
					_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(ex, SQL)
					erMsg = "General Exception: " & ex.Message
					Return False
				End Try
				Return True
			Catch ex As Exception
				_appTrace.Fault(ex)
				Throw
			End Try
		End Using
	End Function

	''' <summary>
	''' Runs an update statement. Apart from the event raised on the binary route, its flow matches
	''' ExecuteSQL without parameters, and it ends in False when no route runs.
	''' </summary>
	Public Function Update(sql As String, ByRef erMsg As String) As Boolean
		Using _appTrace As MethodTimer = MethodTimer.Create(MethodInfo.GetCurrentMethod(), group:="Data.Command", parameters:={sql, erMsg})
			Try
				Try
					Dim TryWebService As Boolean = (mSettings.ConnectionType = Enums.ConnectionTypes.WebServiceOnly)
					If ((mSettings.ConnectionType = Enums.ConnectionTypes.DirectOnly) Or (mSettings.ConnectionType = Enums.ConnectionTypes.DirectServiceBackup)) Then
						Dim cn As New OleDbConnection(ConnectionString)
						Dim cmd As New OleDbCommand("", cn)
						Using cnGuard As OleDbConnection = cn, cmdGuard As OleDbCommand = cmd

						If TestConnection(cn, True) Then
							'set the timeout to 800 seconds 

							cmd.CommandTimeout = 800
							cmd.CommandType = System.Data.CommandType.Text
							cmd.Parameters.Clear()
							cmd.CommandText = sql
							cmd.ExecuteNonQuery()
							If cn.State = ConnectionState.Open Then cn.Close()
							cn = Nothing
							cmd = Nothing
							Try
								RaiseEvent GotConnectionType(CurrentConnectionTypes.Direct)
							Catch ex As Exception
							End Try

							Return True
						Else

							If mSettings.ConnectionType = Enums.ConnectionTypes.DirectServiceBackup Then
								TryWebService = True
							Else
								erMsg = "Direct connection failed for the following reason:  Unable to open connection."
								Return False
							End If
						End If
						End Using
					End If

					If ((mSettings.ConnectionType = Enums.ConnectionTypes.BinaryOnly) Or (mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServiceBackup)) Then
						'test the connection
						If Me.TestBinaryConnection Then
							Try
								' On this route listeners receive
								' CurrentConnectionTypes.WebService before bc runs the statement.
								RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
							Catch ex As Exception
							End Try
							Dim rtnValue As Boolean = bc.ExecuteSQL(gUsr.WSUsrJson(), sql, erMsg)
							gUsr.BinaryToken = Me.bc.BinaryToken
							Return rtnValue
						Else
							_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error("Binary service connection unavailable ({BinaryServer}:{BinaryServerPort})", mSettings.BinaryServer, mSettings.BinaryServerPort)
							If (mSettings.ConnectionType = Enums.ConnectionTypes.BinaryServiceBackup) Then
								TryWebService = True
							Else
								erMsg = "Remote connection failed for the following reason:  Binary service connection unavailable."
								Return False
							End If
						End If
					End If

					If TryWebService Then
						Try
							RaiseEvent GotConnectionType(CurrentConnectionTypes.WebService)
						Catch ex As Exception
						End Try
						Return ws.ExecuteSQL(gUsr.WSUsrBin, sql, erMsg)
					End If
				Catch dbex As OleDb.OleDbException
					_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(dbex, sql)
					erMsg = "Data Exception: " & dbex.Message
					Return False
				Catch webex As System.Net.WebException
					_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(webex, sql)
					erMsg = "Web Exception: " & webex.Message
					Return False
				Catch ex As Exception
					_logger.ForContext("Data Access Exception", MethodInfo.GetCurrentMethod().Name).Error(ex, sql)
					erMsg = "General Exception: " & ex.Message
					Return False
				End Try
				' Reached only when the connection type matches none of the handled modes, since
				' every route above returns on its own.
				Return False
			Catch ex As Exception
				_appTrace.Fault(ex)
				Throw
			End Try
		End Using
	End Function

End Class
End Namespace
