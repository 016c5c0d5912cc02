' Turns Alert objects into saved alerts, user subscriptions and outgoing email. A caller passes an
' Alert to ProcessAlert (on a new thread), to ProcessAlertNonThreaded (inline) or to
' ProcessNoteAlert. ProcessThisAlert branches on the alert's event type, matches the alert's
' parameters against the alert types and parameter rows read from the database, saves the alert
' once and creates subscriptions through SetAlertSubscriptions or [CreateAlertSubscription]. Event
' types that need no matching go on to HandleStaticAlerts, and all-employee notices subscribe each
' active employee. When asked, SendMessages records message links and hands email delivery to a
' BackgroundWorker that runs SendEmails or SendSingleEmail and reports the errors it collected,
' while the data connection, the disabled flag and the connection snapshot are instance fields
' read by the started threads too.
Option Explicit On
Imports CaliberData
Imports CommonClasses
Imports System.Net.Mail
Imports System.Reflection
Imports System.Threading
Imports AlmeVo
Imports CommonObjects
Imports EventFactory
Imports LoggingService
Imports Enums = AlmeVo.Enums

''' <summary>
''' One instance reads the DisableAlerts setting once, in its constructor, and keeps that answer for
''' its whole life. Every public entry point checks the flag first. The processing methods read and
''' replace the shared mLocalDT field. Callers that need a fresh setting value, or separate data
''' objects per alert, must create a new engine.
''' </summary>
Public Class AlertEngine
    ''' <summary>
    ''' mConnString, mCNType and wsURl hold a snapshot of mLocalDT's connection string, connection
    ''' type and service URL. ProcessAlert and ProcessAlertNonThreaded take it just before
    ''' processing starts. ProcessThisAlert then swaps in a new CaliberData.Data built from these
    ''' values whenever the string or the URL is non-empty, so the processing code runs on a data
    ''' object carrying the same connection settings.
    ''' </summary>
    Private mConnString As String = ""
    Private mCNType As Enums.ConnectionTypes = Enums.ConnectionTypes.iSQLServer
    Private wsURl As String = ""
    ''' <summary>
    ''' Set to True by CheckAlertSettings only when the DisableAlerts setting reads exactly "1".
    ''' While it is True, ProcessAlert, ProcessAlertNonThreaded and ProcessNoteAlert return True
    ''' without saving or subscribing anything.
    ''' </summary>
    Private mDisabled As Boolean = False
    ''' <summary>
    ''' The data object for all alert, subscription and parameter queries in the processing paths.
    ''' The email helpers use Globals.DT instead. ProcessThisAlert may replace this field with a new
    ''' instance built from the snapshot fields.
    ''' </summary>
    Private mLocalDT As CaliberData.Data
    Private mLogFilePath As String = ""
    ''' <summary>
    ''' Raised with Interlocked.Increment at the start of each SendEmails run. Several
    ''' BackgroundWorker threads can run SendEmails at the same time, so a plain increment could
    ''' lose counts.
    ''' </summary>
    Private mProcessCount As Integer = 0

    Private WithEvents bwSendMail As System.ComponentModel.BackgroundWorker
    Private WithEvents bwSendSingleEmail As System.ComponentModel.BackgroundWorker

    ''' <summary>
    ''' A Serilog logger scoped to this type. SendEmails and SendSingleEmail use it to write one
    ''' structured entry per batch and one per recipient, with named properties such as Recipient
    ''' and ClientID.
    ''' </summary>
    Private _logger As Serilog.ILogger

    ''' <summary>
    ''' Builds a private data object from the given connection values, then reads the disable flag.
    ''' The order matters: CheckAlertSettings queries through mLocalDT, so the data object must
    ''' exist first. A failed settings query shows a message box and leaves the engine enabled.
    ''' </summary>
    Public Sub New(ByVal cnstring As String, ByVal wsurl As String, ByVal cntype As Enums.ConnectionTypes)
        mLocalDT = New CaliberData.Data(cnstring, wsurl, cntype)
        _logger = LogService.GetLogger(Me.GetType())
        CheckAlertSettings()
    End Sub

    Public Property LogFilePath() As String
        Get
            Return mLogFilePath
        End Get
        Set(ByVal Value As String)
            mLogFilePath = Value
        End Set
    End Property

    Private Sub AddLog(ByVal msg As String)
        ' This is the timing pattern repeated throughout the class. Enter records the call and the
        ' Stopwatch measures it. Fault logs an exception before Throw rethrows it unchanged.
        ' Finally logs the elapsed milliseconds whether the body returned or failed.
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the DisableAlerts row from the Settings table into mDisabled. It runs from the
    ''' constructor only, so later changes to the setting are not seen by an existing engine.
    ''' </summary>
    Private Sub CheckAlertSettings()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            AddLog("Alert Settings")

            ' This fallback to the application-wide Globals.DT applies only if no data object was
            ' created. The constructor assigns mLocalDT before it calls this method.
            If mLocalDT Is Nothing Then
                AddLog("Local DT Is Nothing")
                mLocalDT = Globals.DT
            End If

            Dim erMsg As String = ""
            Dim sdisable As String = "0"
            Dim sSQL As String = ""

            ' SelectScalarString writes the value into sdisable, which starts as "0". If the query
            ' returns nothing usable, the engine stays enabled.
            sSQL = "SELECT [SettingValue] FROM [Settings] WHERE [SettingName] = 'DisableAlerts'"

            ' On a query failure the user sees the error text and the method exits early, leaving
            ' mDisabled False. Alerts are then processed as if the setting were off.
            If Not mLocalDT.SelectScalarString(sSQL, sdisable, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            AddLog("300")
            ' The comparison is an exact string match. "1" disables alerts, while " 1", "true" or
            ' any other value leaves them enabled.
            If sdisable = "1" Then
                mDisabled = True
            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Sub

    ''' <summary>
    ''' Entry point for background processing. When enabled, it snapshots the connection values and
    ''' starts a thread. The True returned means the thread was started, not that the alert was
    ''' saved. ProcessThisAlert's own result is lost, and failures show up only in the logs.
    ''' </summary>
    Public Function ProcessAlert(ByVal alt As Alert, _
                                 ByVal bSendMessages As Boolean) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim bRet As Boolean

            ' While disabled, the method reports success without doing any work. Callers cannot
            ' tell a skipped alert from a processed one.
            If mDisabled Then

                bRet = True
            Else
                ' The snapshot must be taken before the thread starts. ProcessThisAlert reads
                ' these fields to build the data object it will use.
                mConnString = mLocalDT.ConnectionString
                mCNType = mLocalDT.ConnectionType
                wsURl = mLocalDT.URL

                ' Hands the alert and the send flag to a new thread and returns straight away.
                bRet = RunThreadedProcess(alt, bSendMessages)
            End If

            Return bRet

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Same snapshot-then-process flow as ProcessAlert, but it calls ProcessThisAlert on the
    ''' caller's thread. Its return value is therefore the real outcome: False on any query, save or
    ''' subscription failure.
    ''' </summary>
    Public Function ProcessAlertNonThreaded(ByVal alt As Alert, _
                                 ByVal bSendMessages As Boolean) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim bRet As Boolean

            If mDisabled Then

                bRet = True
            Else
                mConnString = mLocalDT.ConnectionString
                mCNType = mLocalDT.ConnectionType
                wsURl = mLocalDT.URL

                ' AlertProcess bundles the alert with the send flag, so the inline path and the
                ' threaded path pass ProcessThisAlert the same single argument.
                bRet = ProcessThisAlert(New AlertProcess(alt, bSendMessages))
            End If

            Return bRet

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Starts note processing on a new thread and returns True once it starts. It does not take the
    ''' connection snapshot, so the note thread queries through the current mLocalDT.
    ''' </summary>
    Public Function ProcessNoteAlert(ByVal alt As Alert, ByVal lUserIDs As List(Of Integer), ByVal lRoleIDs As List(Of Integer), ByVal iClientID As Integer, ByVal bisvendornote As Boolean) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim bRet As Boolean
            If mDisabled Then

                bRet = True
            Else
                ' NoteHelper carries the alert, the user and role ID lists, the client ID and the
                ' vendor-note flag as one object. A thread start can pass only one argument.
                Dim noteParams As New NoteHelper(alt, lUserIDs, lRoleIDs, iClientID, bisvendornote)
                bRet = RunThreadedProcessNote(noteParams)
            End If

            Return bRet

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Creates an AlertProcess and runs ProcessThisAlert on a new foreground Thread. The thread's
    ''' return value is discarded. Any exception raised while starting the thread is logged and
    ''' rethrown to ProcessAlert.
    ''' </summary>
    Private Function RunThreadedProcess(ByVal alt As Alert, ByVal bSendMessages As Boolean) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim aProcess As New AlertProcess(alt, bSendMessages)

            ' ProcessThisAlert takes an AlertProcess and returns Boolean. VB's relaxed delegate
            ' conversion lets it stand in for a ParameterizedThreadStart, which receives the
            ' argument as Object and ignores the result.
            Dim trd As New Thread(AddressOf ProcessThisAlert)
            trd.Start(aProcess)
            Return True
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Runs ProcessthisAlertNote on a new Thread with the NoteHelper as its argument and reports
    ''' True as soon as the thread is started.
    ''' </summary>
    Private Function RunThreadedProcessNote(ByVal noteParams As NoteHelper) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' As in RunThreadedProcess, a relaxed delegate conversion adapts ProcessthisAlertNote
            ' to the thread start signature, so the Boolean it returns is not seen by anyone.
            Dim trd As New Thread(AddressOf ProcessthisAlertNote)
            trd.Start(noteParams)
            Return True
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Saves a note alert once, then subscribes each listed user who is assigned to the note's
    ''' client. For a vendor note with client 0, each listed user is subscribed. The assignments
    ''' come from udfGetAssignedClients, queried once per user. A failed client query or
    ''' subscription stops the loop and returns False.
    ''' </summary>
    Private Function ProcessthisAlertNote(ByVal noteParams As NoteHelper) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim sSQL As String = ""
                Dim erMsg As String = ""

                ' A note is processed when it has a positive client ID, or client 0 together with
                ' the vendor flag, and at least one user. For example, client 12 with users {4, 8}
                ' qualifies. Client 0 without the vendor flag, or an empty user list, skips the
                ' whole block and still returns True.
                If (noteParams.ClientID > 0 Or (noteParams.ClientID = 0 And noteParams.VendorNote)) And noteParams.UserIDs.Count > 0 Then
                    ' The alert is saved before the loop so AlertID is set for every subscription
                    ' created below. If the save fails, the method returns False and no user is
                    ' subscribed.
                    If noteParams.Alert.SaveAlert(mLocalDT, erMsg) Then

                        For Each Usr As Integer In noteParams.UserIDs

                            Dim UsrClients As New List(Of Integer)

                            Dim clientsds As New DataSet
                            ' udfGetAssignedClients is a table function taking the user ID. Its
                            ' rows are read from the "Clients" table of the DataSet.
                            sSQL = "SELECT * FROM dbo.[udfGetAssignedClients](" & xNullFunctions.iNull(Usr, 1) & ")"
                            If Not mLocalDT.SelectFillDataset(sSQL, "Clients", clientsds, erMsg) Then
                                Return False
                            End If
                            Dim ClientID As Integer = 0
                            ' The client IDs are collected without duplicates. A null ClientID
                            ' becomes 0 through iNull.
                            For Each dr As DataRow In clientsds.Tables("Clients").Rows
                                ClientID = xNullFunctions.iNull(dr.Item("ClientID"), 0)
                                If Not UsrClients.Contains(ClientID) Then
                                    UsrClients.Add(ClientID)
                                End If
                            Next

                            ' Example: a note for client 12 with users 4 and 8. User 4 is assigned
                            ' {12, 15} and gets a subscription. User 8 is assigned {15} only and
                            ' is skipped. A vendor note with client 0 passes this test for every
                            ' user.
                            If UsrClients.Contains(noteParams.ClientID) Or (noteParams.ClientID = 0 And noteParams.VendorNote) Then
                                ' A display date that is already due is replaced by the empty
                                ' date, so the next test takes the NULL branch. The change is made
                                ' on the shared Alert, so it also holds for the users that follow
                                ' in the loop.
                                If xNullFunctions.dNull(noteParams.Alert.DisplayOn) <= Date.Now Then
                                    noteParams.Alert.DisplayOn = xNullFunctions.dNull(Nothing)
                                End If

                                ' Dates at or before the empty date create the subscription with a
                                ' NULL display date through a plain EXEC. A future date goes
                                ' through the parameterised call below so the date travels as a
                                ' typed value.
                                If xNullFunctions.dNull(noteParams.Alert.DisplayOn) <= xNullFunctions.dNull(Nothing) Then
                                    sSQL = "EXEC [CreateAlertSubscription] " & xNullFunctions.iNull(Usr, 1) & ", " & xNullFunctions.iNull(noteParams.Alert.AlertID, 1) & ", NULL"

                                    If Not mLocalDT.ExecuteSQL(sSQL, erMsg) Then
                                        MsgBox(erMsg, MsgBoxStyle.Exclamation)
                                        Return False
                                    End If
                                Else
                                    ' ArrayList.ToArray(Type) returns an Array that VB converts to
                                    ' OleDbParameter(). OleDb binds parameters by position, so the
                                    ' order UserID, AlertID, DisplayOn is the order the procedure
                                    ' must accept.
                                    Dim oParam() As OleDb.OleDbParameter = New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(Usr), "@UserID"), BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(noteParams.Alert.AlertID), "@AlertID"), BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(noteParams.Alert.DisplayOn), "@DisplayOn")}.ToArray(GetType(OleDb.OleDbParameter))
                                    If Not mLocalDT.ExecuteSP("[CreateAlertSubscription]", oParam, erMsg) Then
                                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                        Return False
                                    End If
                                End If
                            End If
                        Next
                    Else
                        ' If the alert cannot be saved, no subscriptions are attempted and the
                        ' method reports failure.
                        Return False
                    End If

                End If
            Catch ex As Exception

            End Try
            ' Also reached when the guard at the top is false, in which case nothing was saved and
            ' True is still returned.
            Return True
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Core processing for one alert. It picks a strategy by AlertEventType, then runs the
    ''' static-alert step for types that set bIsWholeSale. Next it subscribes active employees for
    ''' user notes, saves the alert if no branch has saved it yet, and optionally sends messages.
    ''' Failures inside return False; exceptions raised before the inner Try are logged and
    ''' rethrown.
    ''' </summary>
    Private Function ProcessThisAlert(ByVal altP As AlertProcess) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim alt As Alert = altP.Alert
            Dim sendMsgs As Boolean = altP.SendMessages

            AddLog("302")

            Dim sSQL As String = ""
            Dim sMsg As String = ""

            Dim bSaved As Boolean = False

            ' *************
            ' make sure we use the correct connection values
            ' 11/23/2010
            ' *************
            If mConnString <> "" Or wsURl <> "" Then
                ' Replacing the shared field here means every later query in this method, and in
                ' the helpers it calls, uses a data object built from the snapshot ProcessAlert
                ' took.
                mLocalDT = New CaliberData.Data(mConnString, wsURl, mCNType)
            End If

            ' Exceptions inside this block, including those SetAlertSubscriptions throws after a
            ' failed EXEC, are logged through AddLog and turned into a False result instead of
            ' escaping.
            Try
                AddLog("303")
                ' The count of matching alerts of a type. AdditionalSubsByAmount fills it by
                ' reference, and it is passed on to HandleStaticAlerts, which queries its own
                ' count anyway.
                Dim cnt As Integer = 0
                ' When True after the Select, HandleStaticAlerts decides whether the alert type
                ' gets system-wide subscriptions. Branches that create their own subscriptions
                ' leave it False or rely on a helper to set it.
                Dim bIsWholeSale As Boolean = False
                ' Marks GeneralNotice and GlobalMessage alerts, which subscribe every active
                ' employee after the static step.
                Dim bIsUserNote As Boolean = False

                Select Case alt.AlertEventType
                    ' Balance-threshold alerts. The alert type whose accountid parameter equals
                    ' the alert's AccountID is found, its client and threshold are read, the
                    ' current balance is fetched, and the alert is saved and subscribed only when
                    ' the amount moves the balance across the threshold.
                    Case Enums.AlertEventTypes.CheckLessThanBalanceThreshold
                        bIsWholeSale = False
                        Dim ds As New DataSet

                        ' [GetAlertData] and [GetParamData] fill two tables in the same DataSet,
                        ' keyed by the event type. Each parameter row links to its alert type
                        ' through AlertTypeID, which the Select filters below rely on.
                        sSQL = "EXEC [GetAlertData] " & xNullFunctions.iNull(alt.AlertEventType, 1)
                        If Not mLocalDT.SelectFill(sSQL, "AlertEventData", ds, sMsg) Then
                            Return False
                        End If
                        sSQL = "EXEC [GetParamData] " & xNullFunctions.iNull(alt.AlertEventType, 1)
                        If Not mLocalDT.SelectFill(sSQL, "AlertParamData", ds, sMsg) Then
                            Return False
                        End If

                        Dim alertTypeRow As DataRow = Nothing
                        Dim iTypeID As Integer = 0
                        Dim iClientID As Integer = 0
                        Dim iAcctID As Integer = 0
                        Dim balThresh As Decimal = 0
                        Dim acctBal As Decimal = 0

                        ' get the account ID
                        iAcctID = alt.GetAlertParameterValue("AccountID")

                        ' CHECK TO SEE IF THIS ALERT TYPE IS SET UP WITH THIS PARAMETER
                        For Each dRow As DataRow In ds.Tables("AlertEventData").Rows
                            ' DataTable.Select with a filter string returns the parameter rows of
                            ' one alert type. The Exit For below leaves only this inner loop, so
                            ' the check after it stops the outer loop once a type has matched.
                            Dim drParams() As DataRow = ds.Tables("AlertParamData").Select("AlertTypeID = " & xNullFunctions.iNull(dRow("ID"), 1))
                            For Each dr As DataRow In drParams
                                ' MAKE SURE WE ARE LOOKING AT THE ALERT PARAMETER FOR THIS ALERT'S SPECIFIED ACCOUNT
                                If xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "accountid" Then
                                    If xNullFunctions.iNull(dr("AlertParameterValue")) = iAcctID Then
                                        alertTypeRow = dRow
                                        iTypeID = alertTypeRow("ID")
                                        Exit For
                                    End If
                                End If
                            Next
                            ' The first alert type whose accountid parameter equals the alert's
                            ' account wins. Later types with the same account are not examined.
                            If alertTypeRow IsNot Nothing Then Exit For
                        Next
                        ' NOW CHECK TO SEE IF WE HAVE AN ALERT OF TYPE X
                        sSQL = "CheckForAlertOfTypeX " & xNullFunctions.iNull(iTypeID, 1)

                        ' CheckForAlertOfTypeX counts alerts of the matched type. A count of 0
                        ' returns True at once, which also skips the static step, the final save
                        ' and sending.
                        If Not mLocalDT.SelectScalarInteger(sSQL, cnt, sMsg) Then
                            Return False
                        End If

                        If cnt = 0 Then
                            Return True
                        End If

                        ' GET LOWER BALANCE THRESHOLD FROM PARAMS
                        ' 5/9/2011
                        Dim drParams2() As DataRow = ds.Tables("AlertParamData").Select("AlertTypeID = " & xNullFunctions.iNull(alertTypeRow("ID"), 1))
                        ' Reads the matched type's clientid and balancethreshold parameters. The
                        ' loop stops early once both are positive. A zero threshold keeps scanning
                        ' and stays 0 if no row supplies one.
                        For Each dr As DataRow In drParams2
                            If xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "clientid" Then
                                ' The second argument of iNull is left empty, so the function's
                                ' own default value applies when the parameter value is null.
                                iClientID = xNullFunctions.iNull(dr("AlertParameterValue"), )
                            ElseIf xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "balancethreshold" Then
                                balThresh = xNullFunctions.decNull(dr("AlertParameterValue"))
                            End If

                            If iClientID > 0 And balThresh > 0 Then Exit For
                        Next
                        ' END BLOCK

                        ' GET BALANCE FOR X ACCOUNT
                        sSQL = "EXEC GetAccountBalance " & xNullFunctions.iNull(iClientID, 1) & "," & xNullFunctions.iNull(iAcctID, 1)
                        ' GetAccountBalance takes the client ID and account ID and returns one
                        ' value that SelectScalarObject writes into acctBal.
                        If Not mLocalDT.SelectScalarObject(sSQL, acctBal, "f", sMsg) Then
                            Return False
                        End If

                        alt.AlertTypeID = xNullFunctions.iNull(alertTypeRow("ID"), )
                        ' Example: threshold 500, balance 400, alert Amount 150. 400 < 500 and 400
                        ' + 150 = 550 > 500, so the alert is raised. With Amount 50, 450 is not
                        ' above 500, so nothing is saved here and bSaved stays False.
                        If (acctBal < balThresh) AndAlso (acctBal + alt.Amount > balThresh) Then
                            ' CREATE A MESSAGE AND SAVE IT AND SEND IT.
                            sSQL = "EXEC GetAlertTextData " & xNullFunctions.iNull(iAcctID, 1)
                            If Not mLocalDT.SelectFill(sSQL, "Dat", ds, sMsg) Then
                                Return False
                            End If

                            Dim clientName As String = ""
                            Dim acctName As String = ""

                            ' GetAlertTextData adds a "Dat" table to the same DataSet. If it
                            ' returns several rows, the last row's client and account names are
                            ' used in the message.
                            For Each dRow As DataRow In ds.Tables("Dat").Rows
                                clientName = xNullFunctions.sNull(dRow("clientname"))
                                acctName = xNullFunctions.sNull(dRow("account"))
                            Next

                            ' SET THE ALERT MESSAGE
                            alt.AlertDate = Date.Now
                            ' balThresh is concatenated with VB's default Decimal-to-string
                            ' conversion, so the text shows the threshold in the current culture's
                            ' number format.
                            alt.AlertText = "The account " & acctName & " for client " & clientName & " has dropped below the specified balance threshold of $" & balThresh
                            alt.SourceType = Enums.AlertSourceTypes.stAccount
                            alt.SourceID = iAcctID

                            ' The save assigns AlertID. Setting bSaved right after stops the final
                            ' save near the end of the method from writing the alert a second
                            ' time.
                            If Not alt.SaveAlert(mLocalDT, sMsg) Then
                                Return False
                            End If
                            bSaved = True

                            ' CREATE THE SUBSCRIPTION SYSTEM WIDE
                            SetAlertSubscriptions(mLocalDT, alt.AlertID, alt.AlertTypeID, alt.ClientID, alt.DisplayOn)
                        End If
                    ' These event types do no matching of their own. Setting bIsWholeSale hands
                    ' them to HandleStaticAlerts after the Select, which uses
                    ' CheckForStaticAlertOfTypeX to decide whether to subscribe.
                    Case Enums.AlertEventTypes.CheckPriorsExistForDoctorOnCompletedIP
                        bIsWholeSale = True
                    Case Enums.AlertEventTypes.CheckPriorsExistForDoctorOnScheduledIP
                        bIsWholeSale = True
                    Case Enums.AlertEventTypes.CheckPriorsCurrentDoctorOnCompletedIP
                        bIsWholeSale = True
                    Case Enums.AlertEventTypes.CheckRisksExistForDoctorOnDateRange
                        bIsWholeSale = True
                    Case Enums.AlertEventTypes.CheckICF_PBCForDoctorOnDateRange
                        bIsWholeSale = True
                    Case Enums.AlertEventTypes.NotificationForNoteInsertsOnX
                        bIsWholeSale = True
                    Case Enums.AlertEventTypes.CheckIPForCancelRefund
                        bIsWholeSale = True
                    ' GeneralNotice and GlobalMessage also go through the static step, and
                    ' bIsUserNote adds a subscription for each active employee afterwards.
                    Case Enums.AlertEventTypes.GeneralNotice
                        bIsWholeSale = True
                        bIsUserNote = True
                    Case Enums.AlertEventTypes.GlobalMessage
                        bIsWholeSale = True
                        bIsUserNote = True
                    ' For member-payment sources, HandleRefundNotificationLinks matches,
                    ' subscribes, clears old links and runs the static step itself, leaving
                    ' bIsWholeSale False so it is not run twice. Other source types go to the
                    ' static step here.
                    Case Enums.AlertEventTypes.Refund_Reversal_PaymentNotCompleted, Enums.AlertEventTypes.Refund_Reversal_VerificationStatusUnknown, Enums.AlertEventTypes.Refund_Reversal_NoPaymentFound, Enums.AlertEventTypes.Refund_Reversal_SingleEmployeeMultiPayment, Enums.AlertEventTypes.Refund_Reversal_DuplicatePayment
                        If alt.SourceType = Enums.AlertSourceTypes.MemberPayment Then
                            ' bSaved and bIsWholeSale are passed by reference, so the helper's
                            ' save and its decision about the static step carry back into this
                            ' method.
                            If Not HandleRefundNotificationLinks(alt, bSaved, bIsWholeSale, sMsg) Then
                                Return False
                            End If
                        Else
                            bIsWholeSale = True
                        End If

                        Exit Select
                    ' AR create or reverse alerts go through the refund helper regardless of
                    ' source type. If the alert has no AR transaction ID, the helper does nothing
                    ' and bIsWholeSale stays False.
                    Case (Enums.AlertEventTypes.ARCreatedReversed)
                        If Not HandleRefundNotificationLinks(alt, bSaved, bIsWholeSale, sMsg) Then
                            Return False
                        End If

                        Exit Select
                    ' For payee- and client-scoped event types, each configured alert type
                    ' qualifies when both its payeeid and clientid parameters match the alert (-1
                    ' matches any value). The qualifying types are collected with their amount
                    ' limits, and AdditionalSubsByAmount subscribes those whose limit the alert's
                    ' amount reaches.
                    Case (Enums.AlertEventTypes.ProviderNotesEntered), _
                         (Enums.AlertEventTypes.PharmacyFeesUnderpaid), _
                         (Enums.AlertEventTypes.PharmacyFeesOvercharged), _
                         (Enums.AlertEventTypes.StartDateChanged), _
                         (Enums.AlertEventTypes.StartDateSet), _
                         (Enums.AlertEventTypes.AdminFeeIssue), _
                         (Enums.AlertEventTypes.PastCreateDate), _
                         (Enums.AlertEventTypes.ClientTurnaroundTime), _
                         (Enums.AlertEventTypes.AdjustmentPtMaxExceeded)
                        bIsWholeSale = False
                        Dim ds As New DataSet

                        sSQL = "EXEC [GetAlertData] " & xNullFunctions.iNull(alt.AlertEventType, 1)
                        If Not mLocalDT.SelectFill(sSQL, "AlertEventData", ds, sMsg) Then
                            Return False
                        End If
                        sSQL = "EXEC [GetParamData] " & xNullFunctions.iNull(alt.AlertEventType, 1)
                        If Not mLocalDT.SelectFill(sSQL, "AlertParamData", ds, sMsg) Then
                            Return False
                        End If

                        Dim alertTypeRow As DataRow = Nothing
                        Dim iPayeeID As Integer = 0
                        Dim iClientID As Integer = 0
                        Dim dAmount As Decimal = 0

                        ' The alert's own PayeeID and ClientID parameters are what every
                        ' configured type is compared against.
                        iPayeeID = alt.GetAlertParameterValue("PayeeID")
                        iClientID = alt.GetAlertParameterValue("ClientID")

                        Dim bPayeeMatch As Boolean = False
                        Dim bClientMatch As Boolean = False
                        Dim apList As New List(Of APHelper)

                        ' Each alert type is judged only on its own parameter rows. A type missing
                        ' either a payeeid or a clientid row never qualifies.
                        For Each typeRow As DataRow In ds.Tables("AlertEventData").Rows
                            bPayeeMatch = False
                            bClientMatch = False
                            dAmount = 0
                            Dim drParams() As DataRow = ds.Tables("AlertParamData").Select("AlertTypeID = " & xNullFunctions.iNull(typeRow("ID"), 1))
                            For Each dr As DataRow In drParams
                                If xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "payeeid" Then
                                    ' -1 acts as a wildcard. A type with payeeid -1 and clientid
                                    ' 17 qualifies for any payee of client 17.
                                    If xNullFunctions.iNull(dr("AlertParameterValue")) = iPayeeID Or xNullFunctions.iNull(dr("AlertParameterValue")) = -1 Then
                                        bPayeeMatch = True
                                        alertTypeRow = typeRow
                                    End If
                                ElseIf xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "clientid" Then
                                    If xNullFunctions.iNull(dr("AlertParameterValue")) = iClientID Or xNullFunctions.iNull(dr("AlertParameterValue")) = -1 Then
                                        bClientMatch = True
                                        alertTypeRow = typeRow
                                    End If
                                ElseIf xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "amount" Then
                                    ' A type with no amount row keeps dAmount 0, so any alert
                                    ' amount of 0 or more reaches its limit later.
                                    dAmount = xNullFunctions.decNull(dr("AlertParameterValue"))
                                    alertTypeRow = typeRow
                                End If
                            Next
                            ' The payee and client flags and dAmount are reset for each type, so
                            ' only that type's own rows decide whether it qualifies.
                            If bPayeeMatch And bClientMatch Then
                                ' Example: parameters payeeid=-1, clientid=17, amount=500 and an
                                ' alert for client 17 give an entry for this type's ID with limit
                                ' 500.
                                alertTypeRow = typeRow
                                Dim typeAmount As Decimal = dAmount
                                Dim aph As New APHelper(alertTypeRow("ID"), typeAmount)
                                apList.Add(aph)
                                bPayeeMatch = False
                                bClientMatch = False
                            End If
                        Next

                        ' With an empty list, the helper sets bIsWholeSale True. With entries,
                        ' each pass through its loop also leaves it True, so a successful call
                        ' always leads to the static step.
                        If Not AdditionalSubsByAmount(apList, alt, cnt, bIsWholeSale, sMsg) Then
                            Return False
                        End If
                    ' Refund and reversal notifications. Each configured type matches on client
                    ' (-1 for any), then on unit account if the type lists any, otherwise on
                    ' group. The alert is saved once and subscribed for each matching type.
                    Case (Enums.AlertEventTypes.IPCancelReversalNoReversalFound), _
                         (Enums.AlertEventTypes.IPCreateRefundNoPaymentFound), _
                         (Enums.AlertEventTypes.PickupReversedRefund), _
                         (Enums.AlertEventTypes.PickupCancelReversedRefund), _
                         (Enums.AlertEventTypes.RiskReversedRefund)
                        bIsWholeSale = False
                        Dim ds As New DataSet

                        sSQL = "EXEC [GetAlertData] " & xNullFunctions.iNull(alt.AlertEventType, 1)
                        If Not mLocalDT.SelectFill(sSQL, "AlertEventData", ds, sMsg) Then
                            Return False
                        End If
                        sSQL = "EXEC [GetParamData] " & xNullFunctions.iNull(alt.AlertEventType, 1)
                        If Not mLocalDT.SelectFill(sSQL, "AlertParamData", ds, sMsg) Then
                            Return False
                        End If

                        Dim fndAProw As DataRow = Nothing
                        Dim iClientID As Integer = 0
                        Dim iGroupID As Integer = 0
                        Dim iAcctID As Integer = 0
                        Dim bCustomCheck As Boolean = False

                        ' The alert's client, group and unit account parameters are compared
                        ' against every configured type's parameter rows.
                        iClientID = alt.GetAlertParameterValue("ClientID")
                        iGroupID = alt.GetAlertParameterValue("GroupID")
                        iAcctID = alt.GetAlertParameterValue("UnitAccountID")

                        Dim acctList As New List(Of ARHelper)

                        ' If either table is empty, no type can match and only the static step
                        ' below applies.
                        If ds.Tables("AlertEventData").Rows.Count > 0 And ds.Tables("AlertParamData").Rows.Count > 0 Then
                            For Each typeRow As DataRow In ds.Tables("AlertEventData").Rows
                                Dim gList As New ArrayList
                                Dim cList As New ArrayList
                                Dim drParams() As DataRow = ds.Tables("AlertParamData").Select("AlertTypeID = " & xNullFunctions.iNull(typeRow("ID"), 1))
                                For Each dr As DataRow In drParams
                                    If xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "clientid" Then
                                        If xNullFunctions.iNull(dr("AlertParameterValue")) = iClientID Or xNullFunctions.iNull(dr("AlertParameterValue")) = -1 Then
                                            bCustomCheck = True
                                        End If
                                    ElseIf xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "groupid" Then
                                        gList.Add(xNullFunctions.iNull(dr("AlertParameterValue")))
                                    ElseIf xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "unitaccountid" Then
                                        cList.Add(xNullFunctions.iNull(dr("AlertParameterValue")))
                                    End If
                                Next
                                If bCustomCheck Then
                                    ' The account list takes precedence over the group list.
                                    ' Example: accounts {5, 9}, groups {3}, alert account 7 in
                                    ' group 3 fails because the account list decides. A type with
                                    ' neither list matches on client alone.
                                    fndAProw = typeRow
                                    Dim bReturn As Boolean = True
                                    ' check for account, then group
                                    If cList.Count > 0 Then
                                        If Not cList.Contains(iAcctID) Then
                                            bReturn = False
                                        End If
                                    ElseIf gList.Count > 0 Then
                                        If Not gList.Contains(iGroupID) Then
                                            bReturn = False
                                        End If
                                    End If
                                    If bReturn Then
                                        ' The alert is saved only on the first match. Later
                                        ' matching types reuse the same AlertID for their
                                        ' subscriptions.
                                        If alt.AlertID = 0 Then
                                            If Not alt.SaveAlert(mLocalDT, sMsg) Then
                                                Return False
                                            End If
                                            bSaved = True
                                        End If
                                        SetAlertSubscriptions(mLocalDT, alt.AlertID, fndAProw("ID"), alt.ClientID, alt.DisplayOn)
                                    End If
                                    ' The client flag is reset only after a matched type has been
                                    ' handled. A type that did not match never set it, so each
                                    ' type starts unflagged.
                                    bCustomCheck = False
                                End If
                            Next
                        End If
                        ' Set after the loop whatever matched, so the static step also runs for
                        ' these event types.
                        bIsWholeSale = True
                    ' Email error alerts are saved, then subscribed for the current user only
                    ' (gUsr.RefID), with the same due-date rule used for notes. There is no
                    ' matching and no static step.
                    Case (Enums.AlertEventTypes.AlertEmailError)
                        bIsWholeSale = False
                        bIsUserNote = False
                        If Not alt.SaveAlert(mLocalDT, sMsg) Then
                            Return False
                        End If
                        bSaved = True
                        If alt.AlertID <> 0 Then
                            ' A display date that is already due becomes the empty date, so the
                            ' subscription is created with a NULL display date and shows at once.
                            If xNullFunctions.dNull(alt.DisplayOn) <= Date.Now Then
                                alt.DisplayOn = xNullFunctions.dNull(Nothing)
                            End If

                            If xNullFunctions.dNull(alt.DisplayOn) <= xNullFunctions.dNull(Nothing) Then
                                ' The plain EXEC path embeds the user and alert IDs as literal
                                ' text and passes NULL for the display date.
                                sSQL = "EXEC [CreateAlertSubscription] " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1) & ", " & xNullFunctions.iNull(alt.AlertID, 1) & ", NULL"

                                If Not mLocalDT.ExecuteSQL(sSQL, sMsg) Then
                                    MsgBox(sMsg, MsgBoxStyle.Exclamation)
                                    Return False
                                End If
                            Else
                                Dim oParam() As OleDb.OleDbParameter = New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID), "@UserID"), BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(alt.AlertID), "@AlertID"), BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(alt.DisplayOn), "@DisplayOn")}.ToArray(GetType(OleDb.OleDbParameter))
                                If Not mLocalDT.ExecuteSP("[CreateAlertSubscription]", oParam, sMsg) Then
                                    MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Return False
                                End If
                            End If
                        Else
                            ' A save that reports success but leaves AlertID at 0 is treated as a
                            ' failure, with this message.
                            sMsg = "AlertID was not set."
                            Return False
                        End If
                    ' Cases that only set bIsWholeSale and leave the Select. Exit Select behaves
                    ' the same as reaching the next Case.
                    Case (Enums.AlertEventTypes.CreditCardExpiredOrExpiring)
                        bIsWholeSale = True
                        Exit Select
                    Case (Enums.AlertEventTypes.NoteChangeSupervisor)
                        bIsWholeSale = True
                        Exit Select
                    Case (Enums.AlertEventTypes.NoAuthorization_CoveredFirstOffense), _
                         (Enums.AlertEventTypes.NoAuthorization_CoveredSecondOffense), _
                         (Enums.AlertEventTypes.NoAuthorization_CoveredFinalOffense), _
                         (Enums.AlertEventTypes.UntestedDeniedClaim_FirstOffense), _
                         (Enums.AlertEventTypes.UntestedDeniedClaim_SecondOffense), _
                         (Enums.AlertEventTypes.UntestedDeniedClaim_FinalOffense)
                        bIsWholeSale = True
                        Exit Select
                    Case (Enums.AlertEventTypes.Underpayment), (Enums.AlertEventTypes.NotPreAuthed), (Enums.AlertEventTypes.Overcharge), (Enums.AlertEventTypes.Not_Featured), (Enums.AlertEventTypes.OrderingPhysicianChanged), (Enums.AlertEventTypes.Failure_To_Refile)
                        bIsWholeSale = True
                        Exit Select
                    Case (Enums.AlertEventTypes.MapNotSent)
                        bIsWholeSale = True
                        Exit Select
                    ' Client-scoped note insert alerts. Types whose clientid parameter equals the
                    ' alert's client, or is -1, get subscriptions, with the alert saved on the
                    ' first match. If the data load fails, no type is matched but the static step
                    ' still runs.
                    Case (Enums.AlertEventTypes.NotificationForNoteInsertsWithOverridesForClientID)
                        Dim fndAProw As DataRow = Nothing
                        Dim iClientID As Integer = 0
                        Dim ds As New DataSet

                        ' GetDynamicAlertData fills the same two tables the other branches load
                        ' inline and returns False on any load failure.
                        If GetDynamicAlertData(ds, alt) Then
                            iClientID = alt.GetAlertParameterValue("ClientID")
                            Dim bCustomCheck As Boolean = False

                            If ds.Tables("AlertEventData").Rows.Count > 0 And ds.Tables("AlertParamData").Rows.Count > 0 Then
                                For Each typeRow As DataRow In ds.Tables("AlertEventData").Rows
                                    Dim drParams() As DataRow = ds.Tables("AlertParamData").Select("AlertTypeID = " & xNullFunctions.iNull(typeRow("ID"), 1))
                                    For Each dr As DataRow In drParams
                                        If xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "clientid" Then
                                            ' Only the clientid parameter is checked here. Group
                                            ' and account rows of these types are ignored.
                                            If xNullFunctions.iNull(dr("AlertParameterValue")) = iClientID Or xNullFunctions.iNull(dr("AlertParameterValue")) = -1 Then
                                                bCustomCheck = True
                                            End If
                                        End If
                                    Next
                                    If bCustomCheck Then
                                        fndAProw = typeRow
                                        If alt.AlertID = 0 Then
                                            If Not alt.SaveAlert(mLocalDT, sMsg) Then
                                                Return False
                                            End If
                                            bSaved = True
                                        End If
                                        SetAlertSubscriptions(mLocalDT, alt.AlertID, fndAProw("ID"), alt.ClientID, alt.DisplayOn)
                                    End If
                                    ' Reset after every type, so a match on one type does not
                                    ' carry over to the next.
                                    bCustomCheck = False
                                Next
                            End If
                        End If
                        bIsWholeSale = True
                        Exit Select
                    ' Address validation alerts go straight to the static step.
                    Case (Enums.AlertEventTypes.AddressNotValidated)
                        bIsWholeSale = True
                        Exit Select
                End Select

                ' MAKE SURE THAT THIS ALERT HAS NOT BEEN BREACHED FOR THIS ODC.
                ' IF IT HAS NOT BEEN BREACHED, THEN WE WILL SAVE THE ALERT.
                ' -------------------------------------------------------------

                AddLog("305")

                ' HandleStaticAlerts sets this to True when CheckForStaticAlertOfTypeX finds no
                ' alert of the type. In that case the employee subscriptions below are skipped as
                ' well.
                Dim bStaticHandled As Boolean = False

                ' For the static step, cnt is passed by value and is overwritten by the helper's
                ' own count query, so its value here does not affect the outcome.
                If bIsWholeSale Then
                    If Not HandleStaticAlerts(alt, alt.AlertEventType, bStaticHandled, cnt, bSaved, sMsg) Then
                        Return False
                    End If
                End If

                AddLog("307")

                ' User-note subscriptions run only when the static step did not skip, and only for
                ' GeneralNotice and GlobalMessage alerts.
                If Not bStaticHandled Then
                    ' process the retail portion
                    If bIsUserNote Then
                        Dim eList As New List(Of Common_Objects.Employee)
                        Dim ds2 As New DataSet

                        ' get the employee list
                        sSQL = "EXEC [LoadAllEmployees]"
                        ' [LoadAllEmployees] fills the "Users" table, and each row is wrapped in
                        ' an Employee object.
                        If Not mLocalDT.SelectFill(sSQL, "Users", ds2, sMsg) Then
                            MsgBox(sMsg, MsgBoxStyle.Exclamation)
                            Return False
                        End If
                        For Each drow As DataRow In ds2.Tables("Users").Rows
                            eList.Add(New Common_Objects.Employee(drow, Nothing))
                        Next

                        If eList.Count > 0 Then
                            AddLog("310")
                            For Each EE As Common_Objects.Employee In eList
                                ' Only employees whose Active value is negative are subscribed.
                                ' VB's True converts to -1 as an integer.
                                If EE.Active < 0 Then
                                    ' Same rule as elsewhere: a DisplayOn at or before the empty
                                    ' date gives a NULL display date, and a later date is passed
                                    ' as a typed parameter.
                                    If xNullFunctions.dNull(alt.DisplayOn) <= xNullFunctions.dNull(Nothing) Then
                                        sSQL = "EXEC [CreateAlertSubscription] " & xNullFunctions.iNull(EE.EmployeeID, 1) & ", " & xNullFunctions.iNull(alt.AlertID, 1) & ", NULL"

                                        If Not mLocalDT.ExecuteSQL(sSQL, sMsg) Then
                                            MsgBox(sMsg, MsgBoxStyle.Exclamation)
                                            Return False
                                        End If
                                    Else
                                        Dim oParam() As OleDb.OleDbParameter = New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(EE.EmployeeID), "@UserID"), BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(alt.AlertID), "@AlertID"), BuildParam.BuildParam(OleDb.OleDbType.Date, alt.DisplayOn, "@DisplayOn")}.ToArray(GetType(OleDb.OleDbParameter))
                                        If Not mLocalDT.ExecuteSP("[CreateAlertSubscription]", oParam, sMsg) Then
                                            MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                            Return False
                                        End If
                                    End If
                                    Continue For
                                End If
                            Next
                        End If
                    End If  ' END BLOCK

                    AddLog("320")
                End If

                ' Alerts that no branch saved, such as those handled only by employee
                ' subscriptions, are written here. Without this step they would exist only in
                ' memory.
                If Not bSaved Then
                    If Not alt.SaveAlert(mLocalDT, sMsg) Then
                        AddLog("407")
                        Return False
                    End If
                End If

                ' Sending runs after the save so CreateAlertMessageLinks sees a positive AlertID.
                If sendMsgs Then
                    SendMessages(alt)
                End If

            Catch ex As Exception
                ' The exception text is logged through AddLog and processing reports False. The
                ' outer Catch and rethrow are reached only by exceptions raised outside this inner
                ' block.
                sMsg = ex.Message
                AddLog("330")
                AddLog(sMsg)
                Return False
            End Try

            ' Reached when the Select and all later steps completed without a failure.
            Return True
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' A DisplayOn at or before the empty date creates the subscriptions with a NULL display date.
    ''' Anything later is passed as a parameter. Failures show a message box and then raise an
    ''' exception to the caller.
    ''' </summary>
    Private Sub SetAlertSubscriptions(ByRef dDT As CaliberData.Data, ByVal iAlertID As Integer, ByVal iAlertType As Enums.AlertEventTypes, ByVal iClientID As Integer, _
                                      ByVal dDisplayOn As DateTime)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sSQL As String = ""
            Dim erMsg As String = ""

            ' The comparison is done on dNull of both values, so a null or default DisplayOn is
            ' treated as no date.
            If xNullFunctions.dNull(dDisplayOn) <= xNullFunctions.dNull(Nothing) Then
                ' iAlertType is declared as an event type enum, but callers pass alert type row
                ' IDs. The value is used only as the integer alert type argument.
                sSQL = "EXEC [CreateSubscriptions] " & xNullFunctions.iNull(iAlertType, 1) & ", " & xNullFunctions.iNull(iAlertID, 1) & ", " & xNullFunctions.iNull(iClientID, 1) & ", NULL"

                If Not dDT.ExecuteSQL(sSQL, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    ' Raising an exception after the message box stops the caller's flow.
                    ' ProcessThisAlert's inner Catch turns it into a False result.
                    Throw New Exception(erMsg)
                End If
            Else
                Dim oParam() As OleDb.OleDbParameter = New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(iAlertType), "@AlertTypeID"), BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(iAlertID), "@AlertID"), BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(iClientID), "@ClientID"), BuildParam.BuildParam(OleDb.OleDbType.Date, xNullFunctions.dNull(dDisplayOn), "@DisplayOn")}.ToArray(GetType(OleDb.OleDbParameter))
                If Not dDT.ExecuteSP("[CreateSubscriptions]", oParam, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Throw New Exception(erMsg)
                End If
            End If
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Sub

    ''' <summary>
    ''' For each qualifying alert type from the payee match, checks that alerts of the type exist
    ''' and that the alert's Amount reaches the type's limit, then subscribes. altCount and bStatic
    ''' are written back to the caller's cnt and bIsWholeSale.
    ''' </summary>
    Private Function AdditionalSubsByAmount(ByVal aList As List(Of APHelper), _
                                            ByRef alt As Alert, ByRef altCount As Integer, _
                                            ByRef bStatic As Boolean, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim sSQL As String = ""

            Try
                ' An empty list means no alert type matched, so the caller falls back to the
                ' static step.
                If aList.Count <= 0 Then

                    bStatic = True
                Else
                    For Each aph As APHelper In aList
                        ' MAKE SURE WE HAVE AN ALERT OF THIS TYPE.
                        altCount = 0

                        ' [CheckForAlertOfTypeX] counts alerts of the given type. The count
                        ' decides whether this entry gets subscriptions.
                        sSQL = "[CheckForAlertOfTypeX] " & xNullFunctions.iNull(aph.AlertID, 1)

                        If Not mLocalDT.SelectScalarInteger(sSQL, altCount, erMsg) Then
                            Return False
                        End If

                        ' A count of 0 leaves bStatic True and skips the entry. A positive count
                        ' sets it False until the entry is handled, after which it is set True
                        ' again.
                        bStatic = (altCount <= 0)

                        If Not bStatic Then
                            ' SET ADDITIONAL ALERT SUBSCRIPTIONS
                            ' **************************************
                            If Not alt Is Nothing Then
                                ' Example: an alert Amount of 250 against a limit of 200
                                ' subscribes. Against 300 it does not. A limit of 0, from a type
                                ' with no amount row, accepts any non-negative amount.
                                If alt.Amount >= aph.Amount Then

                                    ' The alert is saved on the first subscribing entry. Later
                                    ' entries reuse its AlertID.
                                    If alt.AlertID = 0 Then
                                        If Not alt.SaveAlert(mLocalDT, erMsg) Then
                                            Return False
                                        End If
                                    End If

                                    SetAlertSubscriptions(mLocalDT, alt.AlertID, aph.AlertID, alt.ClientID, alt.DisplayOn)
                                End If
                            End If
                            ' Whatever happened to this entry, bStatic ends True, so the caller
                            ' always runs the static step after a successful call.
                            bStatic = True
                        End If
                    Next
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    Private Function AdditionalSubsList(ByVal aList As List(Of ARHelper), _
                                        ByRef alt As Alert, ByRef altCount As Integer, _
                                        ByRef bStatic As Boolean, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim sSQL As String = ""

            Try
                If aList.Count <= 0 Then

                    bStatic = True
                Else
                    Dim alertClientID As Integer = xNullFunctions.iNull(alt.GetAlertParameterValue("ClientID"))
                    Dim alertGroupID As Integer = xNullFunctions.iNull(alt.GetAlertParameterValue("GroupID"))
                    Dim alertUnitAcountID As Integer = xNullFunctions.iNull(alt.GetAlertParameterValue("UnitAccountID"))
                    For Each arh As ARHelper In aList
                        ' MAKE SURE WE HAVE AN ALERT OF THIS TYPE.
                        altCount = 0

                        sSQL = "[CheckForAlertOfTypeX] " & xNullFunctions.iNull(arh.AlertID, 1)

                        If Not mLocalDT.SelectScalarInteger(sSQL, altCount, erMsg) Then
                            Return False
                        End If

                        bStatic = (altCount <= 0)

                        If Not bStatic Then
                            ' SET ADDITIONAL ALERT SUBSCRIPTIONS
                            ' **************************************
                            If Not alt Is Nothing Then
                                Dim bIsValid As Boolean = False
                                If arh.UnitAccountIDs.Count > 0 Then
                                    If arh.UnitAccountIDs.Contains(alertUnitAcountID) Then
                                        bIsValid = True
                                    End If
                                ElseIf arh.GroupIDs.Count > 0 Then
                                    If arh.GroupIDs.Contains(alertGroupID) Then
                                        bIsValid = True
                                    End If
                                ElseIf arh.ClientIDs.Count > 0 Then
                                    If arh.ClientIDs.Contains(alertClientID) Then
                                        bIsValid = True
                                    End If
                                End If

                                If bIsValid Then
                                    If alt.AlertID = 0 Then
                                        If Not alt.SaveAlert(mLocalDT, erMsg) Then
                                            Return False
                                        End If
                                    End If

                                    SetAlertSubscriptions(mLocalDT, alt.AlertID, arh.AlertID, alt.ClientID, alt.DisplayOn)
                                End If
                            End If
                            bStatic = True
                        End If
                    Next
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Fills "AlertEventData" and "AlertParamData" for the alert's event type in the caller's
    ''' DataSet. It returns False, with no message, if either query fails or throws.
    ''' </summary>
    Private Function GetDynamicAlertData(ByRef ds As DataSet, ByVal alt As Alert) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim sMsg As String = ""
                Dim sSQL As String = ""

                sSQL = "EXEC [GetAlertData] " & xNullFunctions.iNull(alt.AlertEventType, 1)
                If Not mLocalDT.SelectFill(sSQL, "AlertEventData", ds, sMsg) Then
                    Return False
                End If
                sSQL = "EXEC [GetParamData] " & xNullFunctions.iNull(alt.AlertEventType, 1)
                If Not mLocalDT.SelectFill(sSQL, "AlertParamData", ds, sMsg) Then
                    Return False
                End If
            Catch ex As Exception
                Return False
            End Try

            Return True

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Builds the three parameters for [CreateAlertMessageLink]. OleDb binds parameters by
    ''' position, so UserType, UserID, AlertID must stay in the procedure's parameter order.
    ''' </summary>
    Private Function GetAlertMessageLinkParams(ByVal eUserType As Enums.ObjectTypes, ByVal iUserID As Integer, ByVal iAlertID As Integer) As OleDb.OleDbParameter()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Return New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, eUserType, "@UserType"), _
                                       BuildParam.BuildParam(OleDb.OleDbType.Integer, iUserID, "@UserID"), _
                                       BuildParam.BuildParam(OleDb.OleDbType.Integer, iAlertID, "@AlertID")}.ToArray(GetType(OleDb.OleDbParameter))

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Creates one message link per user in the alert's UserIDs, through Globals.DT. It stops at
    ''' the first failed call and returns False with that call's message. An unsaved alert or an
    ''' empty user list creates nothing and returns True.
    ''' </summary>
    Private Function CreateAlertMessageLinks(ByVal oAlert As Alert, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sSQL As String = ""

            Try

                ' An AlertID of 0 means the alert was never saved, so there is nothing to link to.
                If oAlert.AlertID > 0 Then
                    If Not oAlert.UserIDs Is Nothing AndAlso oAlert.UserIDs.Count > 0 Then
                        For Each iUsr As Integer In oAlert.UserIDs
                            Dim oParam() As OleDb.OleDbParameter = GetAlertMessageLinkParams(oAlert.UserType, iUsr, oAlert.AlertID)
                            ' The link is created through Globals.DT, not mLocalDT, so it uses the
                            ' application-wide connection even when processing used the snapshot.
                            If Not Globals.DT.ExecuteSP("[CreateAlertMessageLink]", oParam, erMsg) Then
                                Return False
                            End If
                        Next
                    End If
                End If

                Return True
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Builds the gateway type and alert type parameters for [GetAlertGatewaySubs], positionally in
    ''' that order.
    ''' </summary>
    Private Function GetSubsParams(ByVal eRefType As Enums.AlertGatewayTypes, ByVal eAlertTypeID As Enums.AlertEventTypes) As OleDb.OleDbParameter()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Return New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, eRefType, "@RefType"), _
                                       BuildParam.BuildParam(OleDb.OleDbType.Integer, eAlertTypeID, "@AlertTypeID")}.ToArray(GetType(OleDb.OleDbParameter))

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Loads the gateway subscriptions for the alert's type and the given gateway, dropping
    ''' repeated SubIDs. It keeps only the rows whose user type matches the alert's UserType and
    ''' whose user is in the alert's UserIDs. The caller's list is cleared and filled in place.
    ''' </summary>
    Private Function LoadGatewaySubs(ByVal eRefType As Enums.AlertGatewayTypes, _
                                     ByVal oAlert As Alert, _
                                     ByRef lGatewaySubs As List(Of GatewaySub), _
                                     ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sSQL As String = ""

            Try
                ' The list is cleared rather than replaced, so any other holder of the same list
                ' object sees the new contents.
                lGatewaySubs.Clear()

                Dim ds As DataSet = New DataSet
                Dim oParam As OleDb.OleDbParameter() = GetSubsParams(eRefType, oAlert.AlertTypeID)

                ' The rows land in table "s". A failed query leaves the list empty and returns
                ' False with the message.
                If Not Globals.DT.ExecuteSPFill("[GetAlertGatewaySubs]", oParam, "s", ds, erMsg) Then
                    Return False
                End If

                For Each oDR As DataRow In ds.Tables("s").Rows
                    Dim gs As New GatewaySub(oDR)
                    ' Find checks only the subscriptions already added. A later row with a SubID
                    ' that was rejected earlier can still be added if it passes the filters.
                    If lGatewaySubs.Find(Function(ByVal c As GatewaySub) c.SubID = gs.SubID) Is Nothing Then
                        'only add those that are in the proper user/role list for the call

                        If oAlert.UserType = gs.UserType Then
                            ' Example: alert UserType matches, UserIDs {3, 7}. A row for user 7 is
                            ' added, a row for user 9 is not. With no UserIDs, no row is added and
                            ' no email worker is started.
                            If Not oAlert.UserIDs Is Nothing AndAlso oAlert.UserIDs.Count > 0 Then
                                For Each usrid As Integer In oAlert.UserIDs
                                    If gs.UserID = usrid Then
                                        lGatewaySubs.Add(gs)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If

                Next

                Return True
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Records message links, then starts a BackgroundWorker for delivery. With no EmailURL,
    ''' delivery goes to the gateway email subscribers. Otherwise it goes to the addresses listed in
    ''' EmailURL. Setup failures show a message box and stop before any worker starts.
    ''' </summary>
    Private Sub SendMessages(ByVal oAlert As Alert)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim erMsg As String = ""
                Dim subs As List(Of GatewaySub) = New List(Of GatewaySub)
                Dim errs As List(Of AlertMessageError) = New List(Of AlertMessageError)
                ' The helper carries the alert plus the subscriber and error lists that the worker
                ' fills and the completion handler reads. subs is filled only after this line, by
                ' LoadGatewaySubs.
                Dim helper As AlertMessageHelper = New AlertMessageHelper(oAlert, subs, errs)

                ' Links are created first. If that fails, no email is sent.
                If Not Me.CreateAlertMessageLinks(oAlert, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' An empty EmailURL selects the subscription path. A non-empty one is treated as
                ' explicit recipients and bypasses subscription lookup.
                If oAlert.EmailURL = "" Then
                    If Not Me.LoadGatewaySubs(Enums.AlertGatewayTypes.Email, oAlert, subs, erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' With no matching subscribers, no worker is started and nothing is sent.
                    If subs.Count > 0 Then
                        ' Each send gets its own worker with its own handlers, so a worker still
                        ' running from an earlier call keeps reaching its handlers.
                        Dim mailWorker As New System.ComponentModel.BackgroundWorker
                        AddHandler mailWorker.DoWork, AddressOf bwSendMail_DoWork
                        AddHandler mailWorker.RunWorkerCompleted, AddressOf bwSendMail_RunWorkerCompleted
                        mailWorker.RunWorkerAsync(helper)
                    End If
                Else
                    ' The explicit-recipient path always starts a worker. SendSingleEmail reads
                    ' the addresses from EmailURL itself.
                    Dim singleWorker As New System.ComponentModel.BackgroundWorker
                    AddHandler singleWorker.DoWork, AddressOf bwSendSingleEmail_DoWork
                    AddHandler singleWorker.RunWorkerCompleted, AddressOf bwSendSingleEmail_RunWorkerCompleted
                    singleWorker.RunWorkerAsync(helper)
                End If
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker's thread-pool thread. It sends to the helper's subscribers and returns
    ''' the helper as the result so the completion handler can read the errors gathered during
    ''' sending.
    ''' </summary>
    Private Sub bwSendMail_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwSendMail.DoWork
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim helper As AlertMessageHelper = TryCast(e.Argument, AlertMessageHelper)
            If Not helper Is Nothing Then
                SendEmails(helper)
                e.Result = helper
            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Sub

    ''' <summary>
    ''' Raised when DoWork ends. If the returned helper holds any errors, they are passed on for
    ''' display.
    ''' </summary>
    Private Sub bwSendMail_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwSendMail.RunWorkerCompleted
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Not e.Result Is Nothing Then
                Dim helper As AlertMessageHelper = TryCast(e.Result, AlertMessageHelper)
                If Not helper Is Nothing Then
                    If helper.ErrorMessages.Count > 0 Then
                        GenerateMessageErrorReport(helper)
                    End If
                End If
            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Sub

    ''' <summary>
    ''' The explicit-recipient counterpart of bwSendMail_DoWork. It sends one message to the
    ''' EmailURL addresses and returns the helper.
    ''' </summary>
    Private Sub bwSendSingleEmail_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwSendSingleEmail.DoWork
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim helper As AlertMessageHelper = TryCast(e.Argument, AlertMessageHelper)
            If helper IsNot Nothing Then
                SendSingleEmail(helper)
                e.Result = helper
            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Sub

    ''' <summary>
    ''' Reports the single-email errors in the same way as the subscriber path.
    ''' </summary>
    Private Sub bwSendSingleEmail_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwSendSingleEmail.RunWorkerCompleted
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim helper As AlertMessageHelper = TryCast(e.Result, AlertMessageHelper)
            If helper IsNot Nothing Then
                If helper.ErrorMessages.Count > 0 Then
                    GenerateMessageErrorReport(helper)
                End If
            End If

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Sub

    ''' <summary>
    ''' Raises the application's email error report event with a one-item list holding the helper. A
    ''' failure while raising it is shown in a message box instead of reaching the worker.
    ''' </summary>
    Private Sub GenerateMessageErrorReport(ByVal helper As AlertMessageHelper)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                If Not helper Is Nothing AndAlso Not helper.ErrorMessages Is Nothing AndAlso helper.ErrorMessages.Count > 0 Then
                    EventFactory.Factory.RaiseDisplayAlertEmailErrorReport(New ArrayList From {helper})
                End If
            Catch ex As Exception
                MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Sub

    ''' <summary>
    ''' Sends one message per email or phone-email subscriber, through either the library service or
    ''' SMTP depending on IsEmailBeta. Setup problems are collected in helper.ErrorMessages. Any
    ''' exception escaping the inner blocks is added to helper.ErrorMessages.
    ''' </summary>
    Private Sub SendEmails(ByVal helper As AlertMessageHelper)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                Dim procID As Integer = Interlocked.Increment(mProcessCount) - 1

                ' get the email list here since the helpers index can change in the middle of the
                ' sendMail due to thrown error
                Dim emls As List(Of GatewaySub) = helper.GatewaySubs.FindAll(Function(ByVal c As GatewaySub) c.RefType = Enums.AlertGatewayTypes.Email Or c.RefType = Enums.AlertGatewayTypes.PhoneEmail)

                If emls.Count > 0 Then
                    _logger.ForContext("MethodName", "SendEmails") _
                        .Information("AlertEngine.SendEmails | ClientID={ClientID} | Subject={Subject} | Recipients={Count} | ServiceUrl={Url}", _
                                     helper.Alert.ClientID, helper.Alert.MessageSubject, emls.Count, Globals.DT.URL)

                    ' The connection parameters come from Globals.DT and the current user, so both
                    ' the email library and the settings lookups use the application-wide
                    ' connection.
                    Dim cp As New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)

                    ' IsEmailBeta chooses the delivery route. When True, sender addresses come
                    ' from the library's stored setting and messages go through its SendGrid
                    ' provider. When False, the local SMTP settings build the SmtpClient and
                    ' addresses.
                    Dim isBeta As Boolean = EmailLibrary.Email.IsEmailBeta(cp)
                    Dim emailErrors As Boolean = False
                    Dim fromAdd As MailAddress = Nothing
                    Dim replyTo As MailAddress = Nothing
                    Dim em As EmailFactory.Email = Nothing

                    Dim sender As SmtpClient = New SmtpClient

                    Try
                        Dim setting As EmailFactory.Email.Setting = Nothing
                        Dim ssl As Boolean = False
                        If isBeta Then
                            Dim bSwitchActive As Boolean = False
                            Dim sTempEmail As String = String.Empty
                            Dim esetting As EmailLibrary.Classes.EmailSetting = EmailLibrary.Email.GetEmailSetting(cp, EmailLibrary.Email.EmailSettingTypes.Alert, False, _
                                                                                             SharedObjects.Globals.gUsr.RefID, bSwitchActive, sTempEmail)
                            fromAdd = esetting.From
                            replyTo = esetting.ReplyTo
                        Else
                            ' get the email settings and handle possibe error here.
                            em = LocalEmailSetting()
                            ' LocalEmailSetting returns a settings object whose list includes,
                            ' when any exist, the global setting types. Only the Alert-type
                            ' setting is used for sending.
                            If em IsNot Nothing Then
                                Dim bHasGlobal As Boolean = False
                                If em.Settings.Count > 0 Then
                                    For Each es As EmailFactory.Email.Setting In em.Settings
                                        If es.Type = EmailFactory.Email.Setting.EmailSettingTypes.Alert Then
                                            setting = es
                                            bHasGlobal = True
                                            Exit For
                                        End If
                                    Next
                                End If

                                ' Without an Alert-type setting there is no sender address, so
                                ' sending is blocked and the reason is recorded for the report.
                                If Not bHasGlobal Then
                                    Dim ame As AlertMessageError = New AlertMessageError("Could not load Alert Email settings. Please try again.")
                                    ame.ErrorType = Enums.AlertMessageErrorTypes.EmailSettings
                                    helper.ErrorMessages.Add(ame)
                                    emailErrors = True
                                End If
                            End If

                            ' set up the Sender
                            Try
                                sender.Host = em.SMTPServer

                                ' ServicePoint.MaxIdleTime is in milliseconds, so the pooled SMTP
                                ' connection is closed after 2 ms idle instead of being kept for
                                ' reuse.
                                sender.ServicePoint.MaxIdleTime = 2
                            Catch ex As Exception
                                Dim mame As AlertMessageError = New AlertMessageError("The Out-going Email Server address is invalid. Please try again.")
                                mame.OutgoingServer = em.SMTPServer
                                mame.ErrorType = Enums.AlertMessageErrorTypes.InvalidHost
                                helper.ErrorMessages.Add(mame)
                                emailErrors = True
                            End Try

                            ' set up SSL
                            Try
                                ssl = em.TLS
                                ' SSL is enabled when either the SSL flag or the TLS flag is set.
                                sender.EnableSsl = em.SSLSetting Or ssl

                                ' only change the port value if one has been specified.
                                If em.PortNumber <> "" AndAlso em.PortNumber <> "25" Then
                                    ' SmtpClient defaults to port 25, so only other values are
                                    ' applied. Example: "587" sets port 587, while "" or "25"
                                    ' keeps the default.
                                    sender.Port = xNullFunctions.iNull(em.PortNumber)
                                End If

                                ' Authenticated servers get explicit credentials, and default
                                ' Windows credentials are turned off so they are not sent instead.
                                If em.RequiresAuth Then
                                    Dim creds As System.Net.NetworkCredential = New System.Net.NetworkCredential

                                    sender.UseDefaultCredentials = False
                                    sender.Credentials = New System.Net.NetworkCredential(em.UserName, em.Password)
                                End If
                            Catch ex As Exception
                                Dim mame As AlertMessageError = New AlertMessageError(ex.ToString)
                                mame.OutgoingServer = em.SMTPServer
                                mame.ErrorType = Enums.AlertMessageErrorTypes.General
                                helper.ErrorMessages.Add(mame)
                                emailErrors = True
                            End Try

                            ' set up the 'From' address
                            Try
                                ' When no display name is configured, the address itself is used
                                ' as the display name.
                                fromAdd = New MailAddress(setting.FromAddress, IIf(setting.FromDisplayName <> "", setting.FromDisplayName, setting.FromAddress))
                            Catch ex As Exception
                                Dim mame As AlertMessageError = New AlertMessageError("The 'From' address is not a valid email address. Please try again.")
                                mame.FromAddress = setting.FromAddress & ";" & IIf(setting.FromDisplayName <> "", setting.FromDisplayName, setting.FromAddress)
                                mame.OutgoingServer = em.SMTPServer
                                mame.ErrorType = Enums.AlertMessageErrorTypes.InvalidFromAddress
                                helper.ErrorMessages.Add(mame)
                                emailErrors = True
                            End Try

                            ' set up the 'Reply-To' address
                            If setting.ReplyToAddress <> "" Then
                                Try
                                    replyTo = New MailAddress(setting.ReplyToAddress)
                                Catch ex As Exception
                                    Dim mame As AlertMessageError = New AlertMessageError("The 'Reply-To' address is not a valid email address. Please try again.")
                                    mame.ReplyToAddress = setting.ReplyToAddress
                                    mame.FromAddress = setting.FromAddress & ";" & IIf(setting.FromDisplayName <> "", setting.FromDisplayName, setting.FromAddress)
                                    mame.OutgoingServer = em.SMTPServer
                                    mame.ErrorType = Enums.AlertMessageErrorTypes.InvalidReplyToAddress
                                    helper.ErrorMessages.Add(mame)
                                    emailErrors = True
                                End Try
                            End If

                        End If

                        ' Any setup error recorded above blocks sending to every recipient, so a
                        ' bad host or address produces one report instead of one failure per
                        ' message.
                        If Not emailErrors Then
                            Dim oELib As New EmailLibrary.Email(cp, EmailLibrary.Email.EmailProviders.SendGrid)
                            ' One MailMessage per subscriber, each disposed by its Using block. A
                            ' failure for one recipient is recorded and the loop moves on to the
                            ' next.
                            For Each es As GatewaySub In emls
                                Dim msgstr As String = ""
                                Dim bSuccess As Boolean = True

                                Using msg As MailMessage = New MailMessage
                                    If Not fromAdd Is Nothing Then msg.From = fromAdd
                                    ' Sender is set to the From address, which may still be
                                    ' Nothing if no From address was obtained.
                                    msg.Sender = msg.From
                                    If Not replyTo Is Nothing Then msg.ReplyToList.Add(replyTo)

                                    Dim alMessage As New AlertMessage
                                    alMessage.RefType = AlmeVo.Enums.AlertMessageTypes.Email
                                    alMessage.SendTo = es.EmailAddress
                                    alMessage.Body = helper.Alert.AlertText
                                    alMessage.Header = helper.Alert.MessageSubject
                                    alMessage.SendFrom = msg.From.Address & ";" & msg.From.DisplayName

                                    msg.Subject = helper.Alert.MessageSubject

                                    ' set up the message's formatting and body text
                                    If Not String.IsNullOrEmpty(helper.Alert.AlertHTML) Then
                                        ' The HTML body is preferred when present, while the
                                        ' stored AlertMessage body stays the plain AlertText.
                                        msg.IsBodyHtml = True
                                        msg.Body = helper.Alert.AlertHTML
                                    Else
                                        msg.IsBodyHtml = False
                                        msg.Body = helper.Alert.AlertText
                                    End If

                                    ' The message record is saved before sending. If that save
                                    ' fails, the error is recorded and this recipient is not sent
                                    ' to.
                                    If Not alMessage.Save(msgstr) Then
                                        Dim mame As AlertMessageError = New AlertMessageError(msgstr)
                                        mame.ReplyToAddress = replyTo?.Address
                                        mame.FromAddress = fromAdd.Address & ";" & IIf(fromAdd.DisplayName <> "", fromAdd.DisplayName, fromAdd.Address)
                                        mame.OutgoingServer = If(isBeta, "SendGrid", em.SMTPServer)
                                        mame.ErrorType = Enums.AlertMessageErrorTypes.Message
                                        helper.ErrorMessages.Add(mame)
                                    Else
                                        _logger.ForContext("MethodName", "SendEmails") _
                                               .Information("AlertEngine.SendEmails sending | Recipient={Recipient} | From={From} | Subject={Subject} | ClientID={ClientID}", es.EmailAddress, fromAdd?.Address, msg.Subject, helper.Alert.ClientID)

                                        Try
                                            ' An invalid subscriber address throws here and is
                                            ' caught below as a failed send, without stopping the
                                            ' loop.
                                            msg.To.Add(New MailAddress(es.EmailAddress))

                                            ' The route chosen by IsEmailBeta: the library's Send
                                            ' reports failure through Successful, while
                                            ' SmtpClient.Send signals failure by throwing.
                                            If isBeta Then
                                                Dim response As EmailLibrary.Classes.EmailAlertHelper = oELib.Send(msg, Nothing, Nothing, Nothing)
                                                If Not response.Successful Then bSuccess = False
                                            Else
                                                sender.Send(msg)
                                            End If
                                        Catch ex As Exception
                                            bSuccess = False
                                        End Try
                                    End If

                                    If bSuccess Then
                                        alMessage.Successful = True
                                        If Not alMessage.Save(msgstr) Then
                                            Dim mame As AlertMessageError = New AlertMessageError(msgstr)
                                            mame.ReplyToAddress = replyTo?.Address
                                            mame.FromAddress = fromAdd.Address & ";" & IIf(fromAdd.DisplayName <> "", fromAdd.DisplayName, fromAdd.Address)
                                            mame.OutgoingServer = If(isBeta, "SendGrid", em.SMTPServer)
                                            mame.ErrorType = Enums.AlertMessageErrorTypes.Message
                                            helper.ErrorMessages.Add(mame)
                                        End If
                                    End If
                                End Using
                            Next
                        End If
                    Finally
                        ' The SmtpClient is disposed on every path, including the beta route that
                        ' never used it.
                        sender.Dispose()
                    End Try
                End If
            Catch ex As Exception
                Dim mame As AlertMessageError = New AlertMessageError(ex.ToString)
                mame.ErrorType = Enums.AlertMessageErrorTypes.General
                helper.ErrorMessages.Add(mame)
            End Try

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try

    End Sub

    ''' <summary>
    ''' Sends one message to the semicolon-separated addresses in the alert's EmailURL. Settings are
    ''' set up and errors are recorded as in SendEmails, but a single AlertMessage record covers all
    ''' recipients, with the raw EmailURL as its SendTo.
    ''' </summary>
    Private Sub SendSingleEmail(ByVal helper As AlertMessageHelper)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try

                Dim cp As New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)

                Dim isBeta As Boolean = EmailLibrary.Email.IsEmailBeta(cp)
                Dim emailErrors As Boolean = False
                Dim fromAdd As MailAddress = Nothing
                Dim replyTo As MailAddress = Nothing
                Dim em As EmailFactory.Email = Nothing

                ' ******************************* 
                ' make sure that there is only one email address - EID vs. Single Email Recipient
                ' ******************************* 

                Dim sender As SmtpClient = New SmtpClient
                Try
                    Dim setting As EmailFactory.Email.Setting = Nothing
                    Dim ssl As Boolean = False
                    If isBeta Then
                        Dim bSwitchActive As Boolean = False
                        Dim sTempEmail As String = String.Empty
                        Dim esetting As EmailLibrary.Classes.EmailSetting = EmailLibrary.Email.GetEmailSetting(cp, EmailLibrary.Email.EmailSettingTypes.Alert, False, _
                                                                                         SharedObjects.Globals.gUsr.RefID, bSwitchActive, sTempEmail)
                        fromAdd = esetting.From
                        replyTo = esetting.ReplyTo
                    Else
                        ' get the email settings and handle possibe error here.
                        em = LocalEmailSetting()
                        If Not em Is Nothing Then
                            Dim bsetting As Boolean = False
                            If em.Settings.Count > 0 Then
                                For Each es As EmailFactory.Email.Setting In em.Settings
                                    If es.Type = EmailFactory.Email.Setting.EmailSettingTypes.Alert Then
                                        setting = es
                                        bsetting = True
                                        Exit For
                                    End If
                                Next
                            End If

                            If Not bsetting Then
                                Dim ame As AlertMessageError = New AlertMessageError("Could not load Alert Email settings. Please try again.")
                                ame.ErrorType = Enums.AlertMessageErrorTypes.EmailSettings
                                helper.ErrorMessages.Add(ame)
                                emailErrors = True
                            End If
                        End If

                        Try
                            ' An empty SMTP server name leaves the SmtpClient host unset instead
                            ' of raising an error at this step.
                            If em.SMTPServer <> String.Empty Then
                                sender.Host = em.SMTPServer
                                sender.ServicePoint.MaxIdleTime = 2
                            End If
                        Catch ex As Exception
                            Dim mame As AlertMessageError = New AlertMessageError("The Out-going Email Server address is invalid. Please try again.")
                            mame.OutgoingServer = em.SMTPServer
                            mame.ErrorType = Enums.AlertMessageErrorTypes.InvalidHost
                            helper.ErrorMessages.Add(mame)
                            emailErrors = True

                        End Try

                        ' set up SSL
                        Try
                            ssl = em.TLS
                            sender.EnableSsl = em.SSLSetting Or ssl

                            ' only change the port value if one has been specified.
                            If em.PortNumber <> "" AndAlso em.PortNumber <> "25" Then
                                sender.Port = xNullFunctions.iNull(em.PortNumber)
                            End If

                            If em.RequiresAuth Then
                                Dim creds As System.Net.NetworkCredential = New System.Net.NetworkCredential

                                sender.UseDefaultCredentials = False
                                sender.Credentials = New System.Net.NetworkCredential(em.UserName, em.Password)
                            End If
                        Catch ex As Exception
                            Dim mame As AlertMessageError = New AlertMessageError(ex.ToString)
                            mame.OutgoingServer = em.SMTPServer
                            mame.ErrorType = Enums.AlertMessageErrorTypes.General
                            helper.ErrorMessages.Add(mame)
                            emailErrors = True
                        End Try

                        ' set up the 'From' address
                        Try
                            fromAdd = New MailAddress(setting.FromAddress, IIf(setting.FromDisplayName <> "", setting.FromDisplayName, setting.FromAddress))
                        Catch ex As Exception
                            Dim mame As AlertMessageError = New AlertMessageError("The 'From' address is not a valid email address. Please try again.")
                            mame.FromAddress = setting.FromAddress & ";" & IIf(setting.FromDisplayName <> "", setting.FromDisplayName, setting.FromAddress)
                            mame.OutgoingServer = em.SMTPServer
                            mame.ErrorType = Enums.AlertMessageErrorTypes.InvalidFromAddress
                            helper.ErrorMessages.Add(mame)
                            emailErrors = True
                        End Try

                        If setting.ReplyToAddress <> "" Then
                            ' set up the 'Reply-To' address
                            Try
                                replyTo = New MailAddress(setting.ReplyToAddress)
                            Catch ex As Exception
                                Dim mame As AlertMessageError = New AlertMessageError("The 'Reply-To' address is not a valid email address. Please try again.")
                                mame.ReplyToAddress = setting.ReplyToAddress
                                mame.FromAddress = setting.FromAddress & ";" & IIf(setting.FromDisplayName <> "", setting.FromDisplayName, setting.FromAddress)
                                mame.OutgoingServer = em.SMTPServer
                                mame.ErrorType = Enums.AlertMessageErrorTypes.InvalidReplyToAddress
                                helper.ErrorMessages.Add(mame)
                                emailErrors = True
                            End Try
                        End If

                    End If

                    If Not emailErrors Then
                        Dim msgstr As String = ""
                        Dim bSuccess As Boolean = True

                        Using msg As MailMessage = New MailMessage
                            If Not fromAdd Is Nothing Then msg.From = fromAdd
                            msg.Sender = msg.From
                            If Not replyTo Is Nothing Then msg.ReplyToList.Add(replyTo)

                            Dim alMessage As New AlertMessage
                            alMessage.RefType = AlmeVo.Enums.AlertMessageTypes.Email
                            ' The whole EmailURL string is stored as the recipient of the single
                            ' message record.
                            alMessage.SendTo = helper.Alert.EmailURL

                            ' Unlike SendEmails, the stored body prefers the HTML text when there
                            ' is any.
                            If String.IsNullOrEmpty(helper.Alert.AlertHTML) Then
                                alMessage.Body = helper.Alert.AlertText
                            Else
                                alMessage.Body = helper.Alert.AlertHTML
                            End If

                            alMessage.Header = helper.Alert.MessageSubject
                            alMessage.SendFrom = msg.From.Address & ";" & msg.From.DisplayName

                            msg.Subject = helper.Alert.MessageSubject

                            ' set up the message's formatting and body text
                            If String.IsNullOrEmpty(helper.Alert.AlertHTML) Then
                                msg.Body = helper.Alert.AlertText
                                msg.IsBodyHtml = False
                            Else
                                msg.Body = helper.Alert.AlertHTML
                                msg.IsBodyHtml = True
                            End If

                            ' A failed save of the message record means nothing is sent.
                            If Not alMessage.Save(msgstr) Then
                                Dim mame As AlertMessageError = New AlertMessageError(msgstr)
                                mame.ReplyToAddress = replyTo?.Address
                                mame.FromAddress = fromAdd.Address & ";" & IIf(fromAdd.DisplayName <> "", fromAdd.DisplayName, fromAdd.Address)
                                mame.OutgoingServer = If(isBeta, "SendGrid", em.SMTPServer)
                                mame.ErrorType = Enums.AlertMessageErrorTypes.Message
                                helper.ErrorMessages.Add(mame)
                            Else
                                _logger.ForContext("MethodName", "SendSingleEmail") _
                                       .Information("AlertEngine.SendSingleEmail sending | Recipient={Recipient} | From={From} | Subject={Subject} | ClientID={ClientID} | ServiceUrl={Url}", _
                                                    helper.Alert.EmailURL, fromAdd?.Address, msg.Subject, helper.Alert.ClientID, Globals.DT.URL)

                                Try
                                    Dim arr() As String = helper.Alert.EmailURL.Split(";"c)
                                    For Each s As String In arr
                                        If Not String.IsNullOrEmpty(s) Then
                                            msg.To.Add(s)
                                        End If
                                    Next

                                    Dim oELib As New EmailLibrary.Email(cp, EmailLibrary.Email.EmailProviders.SendGrid)
                                    If isBeta Then
                                        Dim response As EmailLibrary.Classes.EmailAlertHelper = oELib.Send(msg, Nothing, Nothing, Nothing)
                                        If Not response.Successful Then bSuccess = False
                                    Else
                                        ' All recipients go in one message, so a failure affects
                                        ' every address at once.
                                        sender.Send(msg)
                                    End If
                                Catch ex As Exception
                                    bSuccess = False
                                End Try
                            End If

                            If bSuccess Then
                                alMessage.Successful = True
                                If Not alMessage.Save(msgstr) Then
                                    Dim mame As AlertMessageError = New AlertMessageError(msgstr)
                                    mame.ReplyToAddress = replyTo?.Address
                                    mame.FromAddress = fromAdd.Address & ";" & IIf(fromAdd.DisplayName <> "", fromAdd.DisplayName, fromAdd.Address)
                                    mame.OutgoingServer = If(isBeta, "SendGrid", em.SMTPServer)
                                    mame.ErrorType = Enums.AlertMessageErrorTypes.Message
                                    helper.ErrorMessages.Add(mame)
                                End If
                            End If
                        End Using
                    End If

                Finally
                    sender.Dispose()
                End Try

            Catch ex As Exception
                Dim mame As AlertMessageError = New AlertMessageError(ex.ToString)
                mame.ErrorType = Enums.AlertMessageErrorTypes.General
                helper.ErrorMessages.Add(mame)
            End Try

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try

    End Sub

    Private Function GetEmailList(ByVal lSubs As List(Of GatewaySub)) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim rstr As String = ""

            For Each gs As GatewaySub In lSubs.FindAll(Function(ByVal c As GatewaySub) xNullFunctions.sNull(c.EmailAddress) <> "")
                If gs.RefType = Enums.AlertGatewayTypes.Email Or gs.RefType = Enums.AlertGatewayTypes.PhoneEmail Then
                    If rstr = "" Then
                        rstr = gs.EmailAddress
                    Else
                        rstr &= ";" & gs.EmailAddress
                    End If
                End If
            Next

            Return rstr
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    Private Function GetPhoneList(ByVal lSubs As List(Of GatewaySub)) As String
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim rstr As String = ""

            For Each gs As GatewaySub In lSubs.FindAll(Function(ByVal c As GatewaySub) xNullFunctions.sNull(c.PhoneNumber) <> "")
                If gs.RefType = Enums.AlertGatewayTypes.Phone Or gs.RefType = Enums.AlertGatewayTypes.PhoneEmail Then
                    If rstr = "" Then
                        rstr = gs.PhoneNumber
                    Else
                        rstr &= ";" & gs.PhoneNumber
                    End If
                End If
            Next

            Return rstr

        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Loads the local email settings for the SMTP host, then fills gaps from the global settings.
    ''' An empty local list gets copies of every global setting. A shorter list gets copies of each
    ''' global setting type it lacks.
    ''' </summary>
    Private Function LocalEmailSetting() As EmailFactory.Email
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim globalsmtphost As String = ""
            ' The host lookup's result is not checked. If it fails, globalsmtphost stays empty.
            Globals.DT.SelectScalarString("EXEC GetEmailSMTPHost", globalsmtphost, "")

            Dim Email As EmailFactory.Email
            Email = New EmailFactory.Email(False)
            Email.Load(globalsmtphost)

            ' MAKE SURE THAT THERE ARE GLOBAL SETTINGS
            If Email.Settings.Count = 0 Then
                For Each es As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                    Email.Settings.Add(es.Copy)
                Next
            Else
                ' MAKE SURE WE HAVE ALL OF THE CORRECT LOCAL SETTINGS TYPES
                ' IN ADDITION TO THE GLOBAL SETTING
                If Email.Settings.Count < GlobalEmailSetting.Settings.Count Then
                    ' Example: global types A, B, C and local A only gives copies of B and C. Each
                    ' mention of GlobalEmailSetting calls the function again, which reloads the
                    ' settings from the database.
                    For Each globalE As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                        Dim bFound As Boolean = True
                        For Each localE As EmailFactory.Email.Setting In Email.Settings
                            ' bFound starts True and turns False when a local setting already has
                            ' this type, so True here means the type is missing locally.
                            If localE.Type = globalE.Type Then bFound = False
                        Next

                        If bFound Then Email.Settings.Add(globalE.Copy)
                    Next
                End If
            End If

            Return Email
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Builds the global email settings from the newest GlobalEmailSettings row, using the stored
    ''' settings blob loaded through a memory stream.
    ''' </summary>
    Private Function GlobalEmailSetting() As EmailFactory.Email
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim globalsmtphost As String = ""
            Globals.DT.SelectScalarString("EXEC GetEmailSMTPHost", globalsmtphost, "")

            Dim sSQL As String = ""
            Dim Email As New EmailFactory.Email(False)
            Dim erstr As String = ""

            ' LOAD IN THE GLOBAL SETTING - MAKE SURE THAT THE ID IS SET CORRECTLY
            Dim iSetting As Integer = 0
            ' Max(ID) selects the newest row. With no rows, iSetting stays 0 and no blob is
            ' downloaded.
            sSQL = "SELECT Max(ID) FROM GlobalEmailSettings"

            Globals.DT.SelectScalarInteger(sSQL, iSetting, erstr)

            Dim blob As Byte() = Nothing
            ' DownloadObject fills blob with the SettingBlob column of the row whose ID matches.
            If iSetting > 0 Then
                Globals.DT.DownloadObject(blob, "GlobalEmailSettings", "ID", "SettingBlob", iSetting, erstr)
            End If

            Dim stream As IO.MemoryStream = Nothing
            ' The stream is rewound so LoadGlobal reads from the first byte.
            If blob IsNot Nothing Then
                stream = New IO.MemoryStream(blob)
                stream.Position = 0
            End If

            ' LoadGlobal receives Nothing as the stream when no blob was downloaded.
            Email.LoadGlobal(globalsmtphost, stream)

            stream = Nothing

            Return Email
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' For alerts tied to an AR transaction, maps the request type to a refund notification event
    ''' type, then matches and subscribes like the refund case of ProcessThisAlert. It then deletes
    ''' the transaction's old notification links and runs the static step for the mapped type.
    ''' Without a transaction ID it changes nothing and returns True.
    ''' </summary>
    Private Function HandleRefundNotificationLinks(ByVal alt As Alert, ByRef bSaved As Boolean, ByRef bStatic As Boolean, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                'logic 1) get applicable user(s) for the X alert (i.e. IP Create Refund no payment found)
                '2) delete existing links for the given data
                '3) run the standard link creation for the new alert
                If alt.ARTransactionID > 0 Then
                    ' Request types outside the five listed keep RefundReversalNotification as
                    ' their event type.
                    Dim evntType As Enums.AlertEventTypes = Enums.AlertEventTypes.RefundReversalNotification
                    Select Case (alt.RequestType)
                        Case AlmeVo.Enums.AccountingRequestTypes.IPCreate
                            evntType = Enums.AlertEventTypes.IPCreateRefundNoPaymentFound
                            Exit Select
                        Case AlmeVo.Enums.AccountingRequestTypes.IPCancel
                            evntType = Enums.AlertEventTypes.IPCancelReversalNoReversalFound
                            Exit Select
                        Case AlmeVo.Enums.AccountingRequestTypes.PickUp
                            evntType = Enums.AlertEventTypes.PickupReversedRefund
                            Exit Select
                        Case AlmeVo.Enums.AccountingRequestTypes.PickUpCancel
                            evntType = Enums.AlertEventTypes.PickupCancelReversedRefund
                            Exit Select
                        Case AlmeVo.Enums.AccountingRequestTypes.RISK
                            evntType = Enums.AlertEventTypes.RiskReversedRefund
                            Exit Select
                    End Select

                    Dim ds As New DataSet
                    Dim sSQL As String = ""

                    ' The configuration is loaded for the mapped event type, not the alert's own
                    ' AlertEventType.
                    sSQL = "EXEC [GetAlertData] " & xNullFunctions.iNull(evntType, 1)
                    If Not mLocalDT.SelectFill(sSQL, "AlertEventData", ds, erMsg) Then
                        Return False
                    End If
                    sSQL = "EXEC [GetParamData] " & xNullFunctions.iNull(evntType, 1)
                    If Not mLocalDT.SelectFill(sSQL, "AlertParamData", ds, erMsg) Then
                        Return False
                    End If

                    Dim alertTypeRow As DataRow = Nothing
                    Dim iClientID As Integer = 0
                    Dim iGroupID As Integer = 0
                    Dim iAcctID As Integer = 0
                    Dim bIsUserNote As Boolean = False
                    ' get the account ID
                    iClientID = alt.GetAlertParameterValue("ClientID")
                    iGroupID = alt.GetAlertParameterValue("GroupID")
                    iAcctID = alt.GetAlertParameterValue("UnitAccountID")

                    Dim acctList As New List(Of ARHelper)

                    ' Both tables must have rows for any type to be matched.
                    If ds.Tables("AlertEventData").Rows.Count > 0 And ds.Tables("AlertParamData").Rows.Count > 0 Then
                        For Each typeRow As DataRow In ds.Tables("AlertEventData").Rows
                            Dim gList As New ArrayList
                            Dim cList As New ArrayList

                            Dim drParams() As DataRow = ds.Tables("AlertParamData").Select("AlertTypeID = " & xNullFunctions.iNull(typeRow("ID"), 1))
                            For Each dr As DataRow In drParams

                                ' check for existing null values.
                                If xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "clientid" Then
                                    If xNullFunctions.iNull(dr("AlertParameterValue")) = iClientID Or xNullFunctions.iNull(dr("AlertParameterValue")) = -1 Then
                                        bIsUserNote = True
                                    End If
                                ElseIf xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "groupid" Then
                                    gList.Add(xNullFunctions.iNull(dr("AlertParameterValue")))
                                ElseIf xNullFunctions.sNull(dr("AlertParameterName")).Trim.ToLower = "unitaccountid" Then
                                    cList.Add(xNullFunctions.iNull(dr("AlertParameterValue")))
                                End If
                            Next
                            ' Same precedence as the refund case: the account list, then the group
                            ' list, then client alone. The local bIsUserNote only marks a client
                            ' match here.
                            If bIsUserNote Then
                                alertTypeRow = typeRow
                                Dim bReturn As Boolean = True
                                ' check for account, then group
                                If cList.Count > 0 Then
                                    If Not cList.Contains(iAcctID) Then
                                        bReturn = False
                                    End If
                                ElseIf gList.Count > 0 Then
                                    If Not gList.Contains(iGroupID) Then
                                        bReturn = False
                                    End If
                                End If
                                If bReturn Then
                                    If alt.AlertID = 0 Then
                                        If Not alt.SaveAlert(mLocalDT, erMsg) Then
                                            Return False
                                        End If
                                        bSaved = True
                                    End If
                                    SetAlertSubscriptions(mLocalDT, alt.AlertID, alertTypeRow("ID"), alt.ClientID, alt.DisplayOn)
                                End If
                                bIsUserNote = False
                            End If
                        Next
                    End If
                    ' DELETE THE UNNEEDED NOTIFICATION ALERTS
                    Dim oParam() As OleDb.OleDbParameter = New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, alt.ARTransactionID, "@ARTransactionID"), BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(alt.RequestType), "@Type")}.ToArray(GetType(OleDb.OleDbParameter))
                    ' Runs after the new subscriptions are created, with the transaction ID and
                    ' request type as positional parameters.
                    If Not mLocalDT.ExecuteSP("[DeleteRefundReversalNotificationLinks]", oParam, erMsg) Then
                        Return False
                    End If

                    ' The literal False is passed ByRef, so VB hands over a temporary copy and any
                    ' skip decision made inside is not seen here.
                    If Not HandleStaticAlerts(alt, evntType, False, 0, bSaved, erMsg) Then
                        Return False
                    End If

                    ' Clearing the caller's flag stops ProcessThisAlert from running the static
                    ' step a second time.
                    bStatic = False
                End If

            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

            Return True
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function

    ''' <summary>
    ''' Looks up how many static alerts of the event type exist. A count of 0 for a non-zero type
    ''' sets bSkip and does nothing else. Otherwise it finds the alert type ID for the event, saves
    ''' the alert if needed and subscribes. altCount is passed by value and overwritten by the
    ''' query.
    ''' </summary>
    Private Function HandleStaticAlerts(ByVal alt As Alert, ByVal eAlertEventType As Enums.AlertEventTypes, ByRef bSkip As Boolean, ByVal altCount As Integer, _
                                        ByRef bSaved As Boolean, ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Shared.Alert Engine")
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim sSQL As String = ""

            Try

                AddLog("306")

                AddLog("EventType: " & eAlertEventType)
                ' The event type is sent as literal text in the EXEC string.
                sSQL = "[CheckForStaticAlertOfTypeX] " & xNullFunctions.iNull(eAlertEventType)

                If mLocalDT Is Nothing Then
                    AddLog("mLocalDT is Nothing")
                Else
                    AddLog(mLocalDT.ConnectionString)
                    AddLog(mLocalDT.ConnectionType)
                    AddLog(mLocalDT.URL)
                    AddLog(sSQL)
                End If

                ' If the count query fails, the error is logged and the method reports False.
                If Not mLocalDT.SelectScalarInteger(sSQL, altCount, erMsg) Then
                    AddLog(erMsg)
                    Return False
                End If

                AddLog("Alt Count: " & altCount)

                ' MAKE SURE THAT WE ONLY HAVE ONE OF THESE POTENTIAL STATIC ALERTS PROCESSED
                ' OF ANY GIVEN TYPE PER DAY.
                ' 4/28/2011
                If altCount = 0 And eAlertEventType <> 0 Then
                    ' Example: event type 14 with count 0 sets bSkip, so no subscriptions are
                    ' made. With count 2 the code continues. Event type 0 is never skipped on the
                    ' count.
                    bSkip = True
                End If

                If Not bSkip Then
                    AddLog("400")

                    Dim iTypeID As Integer = 0

                    ' [GetAlertIDByType] takes the event type and a flag built from True through
                    ' bNull, and returns the alert type ID stored on the alert below.
                    sSQL = String.Format("EXEC [GetAlertIDByType] {0},{1}", xNullFunctions.iNull(eAlertEventType, 1), xNullFunctions.bNull(True, 1))

                    If Not mLocalDT.SelectScalarInteger(sSQL, iTypeID, erMsg) Then
                        Return False
                    End If

                    AddLog("401")

                    ' set the alert type ID
                    ' -----------------------
                    alt.AlertTypeID = iTypeID
                    AddLog("AlertTypeID: " & iTypeID)

                    ' save the alert data
                    ' --------------------
                    If alt.AlertID = 0 Then
                        ' The save happens only if no earlier branch saved the alert. bSaved tells
                        ' ProcessThisAlert not to save it again.
                        AddLog("402")
                        If Not alt.SaveAlert(mLocalDT, erMsg) Then
                            AddLog("403")
                            Return False
                        End If
                        bSaved = True
                        AddLog("404")
                    End If

                    AddLog("405")
                    ' Subscriptions use the alert type ID just looked up, so they follow the
                    ' event's configured type.
                    SetAlertSubscriptions(mLocalDT, alt.AlertID, alt.AlertTypeID, alt.ClientID, alt.DisplayOn)
                    AddLog("406")

                End If
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try

            Return True
        Catch ex As Exception

            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Shared.Alert Engine")
        End Try
    End Function
End Class
