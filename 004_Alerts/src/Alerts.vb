''' <summary>
''' Holds the inputs needed to attach a note to an Alert: the target users and roles, a client ID
''' and whether the note is a vendor note; it only stores and returns these values.
''' </summary>
Public Class NoteHelper
    Private mAlert As Alert = Nothing
    Private mUserIDs As List(Of Integer) = Nothing
    Private mRoleIDs As List(Of Integer) = Nothing
    Private mClientID As Integer = 0
    Private mVendorNote As Boolean = False

    ''' <summary>
    ''' The two lists are kept as the same List objects the caller passed in, not copies, so later
    ''' changes the caller makes to them show through UserIDs and RoleIDs.
    ''' </summary>
    Public Sub New(ByVal oAlert As Alert, ByVal lUserIDs As List(Of Integer), ByVal lRoleIDs As List(Of Integer), ByVal iClientID As Integer, ByVal bisvendornote As Boolean)
        mAlert = oAlert
        mUserIDs = lUserIDs
        mRoleIDs = lRoleIDs
        mClientID = iClientID
        mVendorNote = bisvendornote
    End Sub

    Public Property Alert() As Alert
        Get
            Return mAlert
        End Get
        Set(ByVal value As Alert)
            mAlert = value
        End Set
    End Property

    Public Property UserIDs() As List(Of Integer)
        Get
            ' Lazily swaps a Nothing list for an empty one, so callers can add to or loop over
            ' UserIDs without a null check, even when the constructor was given Nothing.
            If mUserIDs Is Nothing Then mUserIDs = New List(Of Integer)
            Return mUserIDs
        End Get
        Set(ByVal value As List(Of Integer))
            mUserIDs = value
        End Set
    End Property

    Public Property VendorNote() As Boolean
        Get
            Return mVendorNote
        End Get
        Set(ByVal value As Boolean)
            mVendorNote = value
        End Set
    End Property

    Public Property RoleIDs() As List(Of Integer)
        Get
            ' Same lazy creation as UserIDs: RoleIDs never returns Nothing, though setting it to
            ' Nothing is allowed and is undone on the next read.
            If mRoleIDs Is Nothing Then mRoleIDs = New List(Of Integer)
            Return mRoleIDs
        End Get
        Set(ByVal value As List(Of Integer))
            mRoleIDs = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

End Class
''' <summary>
''' Describes one alert definition (type, text, display name and a list of AlertConfigParameter
''' items). It can format those parameters into a one-line summary, look one up by name, and save
''' the alert plus each parameter through Globals.DT.ExecuteSP.
''' </summary>
Public Class AlertEvent
    Private mAlertTypeID As AlmeVo.Enums.AlertEventTypes
    Private mAlertTypeText As String = ""
    Private mAlertID As Integer = 0
    Private mARAlertParameters As ArrayList
    Private mDisplayName As String = ""

    Public Property AlertID() As Integer
        Get
            Return mAlertID
        End Get
        Set(ByVal value As Integer)
            mAlertID = value
        End Set
    End Property
    Public Property AlertTypeID() As AlmeVo.Enums.AlertEventTypes
        Get
            Return mAlertTypeID
        End Get
        Set(ByVal value As AlmeVo.Enums.AlertEventTypes)
            mAlertTypeID = value
        End Set
    End Property
    Public Property AlertTypeText() As String
        Get
            Return mAlertTypeText
        End Get
        Set(ByVal value As String)
            mAlertTypeText = value
        End Set
    End Property
    ''' <summary>
    ''' Untyped ArrayList; every method below casts its items to AlertConfigParameter, so anything
    ''' else put in the list makes those loops throw.
    ''' </summary>
    Public Property AlertParameters() As ArrayList
        Get
            ' Creating the list on first read lets GetAlertParameterString, GetAlertParameterValue
            ' and Save loop over it safely when no parameters were ever set.
            If mARAlertParameters Is Nothing Then mARAlertParameters = New ArrayList
            Return mARAlertParameters
        End Get
        Set(ByVal value As ArrayList)
            mARAlertParameters = value
        End Set
    End Property
    Public Property DisplayName() As String
        Get
            Return mDisplayName
        End Get
        Set(ByVal value As String)
            mDisplayName = value
        End Set
    End Property

    ''' <summary>
    ''' Builds a " | "-separated summary of the parameters, using a rule picked by the alert type.
    ''' For example, with amount 150, clients A and B and payee X, the first branch returns "Amount
    ''' : $150.00 | Clients : 2 | Payee : X" (currency text follows the current culture).
    ''' </summary>
    Public Function GetAlertParameterString() As String
        Dim buf As String = ""

        ' Any exception raised while formatting, such as a parameter value that can't be compared
        ' with a number, is swallowed and the method returns an empty string rather than a partial
        ' summary.
        Try
            ' VB Select Case runs only the first matching Case, so an enum value listed in the
            ' first Case is handled there even if its number also falls in the range of the
            ' second.
            Select Case mAlertTypeID
                Case AlmeVo.Enums.AlertEventTypes.SendRemittance, AlmeVo.Enums.AlertEventTypes.SendRemittanceException, AlmeVo.Enums.AlertEventTypes.ImportNoFilesReceived, AlmeVo.Enums.AlertEventTypes.StatementCountMismatch, AlmeVo.Enums.AlertEventTypes.CheckHolds, AlmeVo.Enums.AlertEventTypes.FilesMissing, AlmeVo.Enums.AlertEventTypes.PaymentsExceedLimit, AlmeVo.Enums.AlertEventTypes.Report
                    Dim clientID As Integer = 0
                    Dim payeeCount As Integer = 0
                    Dim clientBuf As String = ""
                    Dim payeeBuf As String = ""

                    ' Only the first amount greater than zero is shown; amounts of zero or less
                    ' are skipped, and if none is positive the summary has no Amount part and buf
                    ' stays empty.
                    For Each prm As AlertConfigParameter In AlertParameters
                        If prm.ParamName.Trim.ToLower = "amount" Then
                            If prm.ParamValue > 0.0 Then
                                buf = "Amount : " & FormatCurrency(prm.ParamValue)
                                Exit For
                            End If
                        End If
                    Next

                    ' clientID counts the client parameters; only the first client's value is
                    ' kept, and it is overwritten below by a plain count once a second client is
                    ' found.
                    For Each prm As AlertConfigParameter In AlertParameters
                        If prm.ParamName.Trim.ToLower = "client" Then
                            clientID += 1
                            If clientID <= 1 Then
                                clientBuf = ("Client : " & prm.ParamValue)
                            End If
                        End If
                    Next
                    ' Two or more clients collapse to a count, e.g. three client parameters give
                    ' "Clients : 3" whatever their values.
                    If clientID > 1 Then
                        clientBuf = "Clients : " & clientID.ToString
                    End If

                    ' Payees are counted first, so a single payee shows its value and several show
                    ' only their number; zero payees add nothing.
                    For Each prm As AlertConfigParameter In AlertParameters
                        If prm.ParamName.Trim.ToLower = "payee" Then payeeCount += 1
                    Next
                    If payeeCount = 1 Then
                        For Each prm As AlertConfigParameter In AlertParameters
                            If prm.ParamName.Trim.ToLower = "payee" Then
                                payeeBuf = ("Payee : " & prm.ParamValue)
                                Exit For
                            End If
                        Next
                    ElseIf payeeCount > 0 Then
                        payeeBuf = "Payees : " & payeeCount.ToString
                    End If

                    ' Parts are joined in a fixed order (amount, client, payee), and a separator
                    ' is added only when something is already in buf, so the result never starts
                    ' with " | ".
                    If clientBuf <> "" Then
                        If buf <> "" Then buf &= " | "
                        buf &= clientBuf
                    End If
                    If payeeBuf <> "" Then
                        If buf <> "" Then buf &= " | "
                        buf &= payeeBuf
                    End If

                ' The numeric range covers enum values 18 through 22; these add Group and
                ' UnitAccount parts to the amount and client parts.
                Case 18 To 22
                    Dim foundUnitAccount As Boolean = False
                    Dim clientID As Integer = 0
                    Dim unitID As Integer = 0
                    Dim clientBuf As String = ""
                    Dim groupBuf As String = ""
                    Dim accountBuf As String = ""

                    For Each prm As AlertConfigParameter In AlertParameters
                        If prm.ParamName.Trim.ToLower = "amount" Then
                            If prm.ParamValue > 0.0 Then
                                buf = ("Amount : " & FormatCurrency(prm.ParamValue))
                                Exit For
                            End If
                        End If
                    Next

                    ' Same rule as the first branch, written as count-then-find: exactly one
                    ' client shows its value, more than one shows the count.
                    For Each prm As AlertConfigParameter In AlertParameters
                        If prm.ParamName.Trim.ToLower = "client" Then clientID += 1
                    Next
                    If clientID = 1 Then
                        For Each prm As AlertConfigParameter In AlertParameters
                            If prm.ParamName.Trim.ToLower = "client" Then
                                clientBuf = ("Client : " & prm.ParamValue)
                                Exit For
                            End If
                        Next
                    ElseIf clientID > 0 Then
                        clientBuf = "Clients : " & clientID.ToString
                    End If

                    ' unitID counts the group parameters, and the same one-value-or-count rule
                    ' applies, e.g. two groups give "Groups : 2".
                    For Each prm As AlertConfigParameter In AlertParameters
                        If prm.ParamName.Trim.ToLower = "group" Then unitID += 1
                    Next
                    If unitID = 1 Then
                        For Each prm As AlertConfigParameter In AlertParameters
                            If prm.ParamName.Trim.ToLower = "group" Then
                                groupBuf = ("Group : " & prm.ParamValue)
                                Exit For
                            End If
                        Next
                    ElseIf unitID > 0 Then
                        groupBuf = "Groups : " & unitID.ToString
                    End If

                    ' Only the first unitaccount whose value isn't an empty string is used;
                    ' foundUnitAccount records whether one was found, so empty values add nothing.
                    For Each prm As AlertConfigParameter In AlertParameters
                        If prm.ParamName.Trim.ToLower = "unitaccount" Then
                            If prm.ParamValue <> "" Then
                                foundUnitAccount = True
                                accountBuf = ("UnitAccount : " & prm.ParamValue)
                                Exit For
                            End If
                        End If
                    Next

                    ' Joined in the order amount, client, group, unit account, with the same
                    ' separator rule as the first branch.
                    If clientBuf <> "" Then
                        If buf <> "" Then buf &= " | "
                        buf &= clientBuf
                    End If
                    If groupBuf <> "" Then
                        If buf <> "" Then buf &= " | "
                        buf &= groupBuf
                    End If
                    If foundUnitAccount Then
                        If buf <> "" Then buf &= " | "
                        buf &= accountBuf
                    End If

                Case Else
                    ' Other alert types list every parameter whose Display flag is set, in list
                    ' order, as "Name : Value"; the name is shown untrimmed and in its own casing.
                    For Each oAlertParameter As AlertConfigParameter In AlertParameters
                        If oAlertParameter.Display Then
                            If buf <> "" Then buf &= " | "
                            buf &= (oAlertParameter.ParamName & " : ") & oAlertParameter.ParamValue
                        End If
                    Next
            End Select
        Catch
            ' Reset so a failure part-way through never returns a half-built string.
            buf = ""
        End Try

        Return buf
    End Function
    ''' <summary>
    ''' Finds a parameter by name, ignoring case and outer spaces, and returns the value of the
    ''' first match; for example "Amount" matches a parameter named " amount ".
    ''' </summary>
    Public Function GetAlertParameterValue(ByVal paramName As Object) As Object
        For Each oAP As AlertConfigParameter In AlertParameters
            ' paramName is an Object, so Trim and ToLower are resolved late at run time; a
            ' non-string argument only works if it has those members.
            If oAP.ParamName.ToLower.Trim = paramName.trim.tolower Then
                Return oAP.ParamValue
            End If
        Next
        ' An empty string, not Nothing, marks a missing name, so callers can't tell a missing
        ' parameter from one whose value is "".
        Return ""
    End Function

    ''' <summary>
    ''' Saves the alert row first and then each parameter; the parameters need the ID that the first
    ''' call returns. Returns False with erMsg set as soon as any step fails, so parameters after
    ''' the failing one are not saved.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim prms() As System.Data.oledb.oleDbParameter = Nothing
            ' LoadParams fills prms ByRef; if it fails, erMsg already holds the exception text.
            If Not LoadParams(erMsg, prms) Then Return False
            If Not Globals.DT.ExecuteSP("SaveAlertType", prms, erMsg) Then Return False
            ' Reads the output value from the last array element, which is only correct while
            ' LoadParams adds @NewID last. The ID is taken every time, even when the alert already
            ' had one.
            mAlertID = AlmeVo.xNullFunctions.iNull(prms(prms.Length - 1).Value, 0, True)
            ' Reading AlertParameters here ensures mARAlertParameters is not Nothing before the
            ' loop below uses the field directly.
            If AlertParameters.Count > 0 Then
                For Each oAP As AlertConfigParameter In mARAlertParameters
                    If Not SaveAlertParam(oAP, erMsg) Then Return False
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds the parameter array for SaveAlertType in a fixed order; Save depends on that order to
    ''' find the output value.
    ''' </summary>
    Private Function LoadParams(ByRef erMsg As String, ByRef prms() As System.Data.oleDb.oleDbParameter) As Boolean
        Try
            Dim al As New ArrayList
            Dim prm As System.Data.oleDb.oleDbParameter

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@AlertID"
            prm.OleDbType = System.Data.oleDb.oleDbType.Integer
            prm.Value = mAlertID
            al.Add(prm)

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@AlertTypeID"
            prm.OleDbType = System.Data.oleDb.oleDbType.Integer
            prm.Value = mAlertTypeID
            al.Add(prm)

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@AlertTypeText"
            prm.OleDbType = System.Data.oleDb.oleDbType.LongVarChar
            prm.Value = mAlertTypeText
            al.Add(prm)

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@UserID"
            prm.OleDbType = System.Data.oleDb.oleDbType.Integer
            ' The saving user is taken from the shared global user object, not from this instance,
            ' so it must be set before Save is called.
            prm.Value = SharedObjects.Globals.gUsr.RefID
            al.Add(prm)

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@DisplayName"
            prm.OleDbType = System.Data.oleDb.oleDbType.LongVarChar
            prm.Value = mDisplayName
            al.Add(prm)

            ' Must remain the last parameter added: Save reads prms(prms.Length - 1) to get the
            ' new alert ID.
            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@NewID"
            prm.OleDbType = System.Data.oledb.oleDbType.Integer
            prm.Direction = System.Data.ParameterDirection.Output
            al.Add(prm)

            ' ToArray with an element type returns a typed Array, which CType then turns into an
            ' OleDbParameter array for the caller.
            prms = CType(al.ToArray(GetType(System.Data.oleDb.oleDbParameter)), System.Data.oleDb.oleDbParameter())
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Saves one parameter row through SaveAlertParameter; it must run after the alert itself is
    ''' saved so mAlertID is set.
    ''' </summary>
    Private Function SaveAlertParam(ByVal ap As AlertConfigParameter, ByRef erMsg As String) As Boolean
        Try
            Dim prms() As System.Data.OleDb.OleDbParameter = Nothing
            If Not LoadParamParams(ap, erMsg, prms) Then Return False
            If Not Globals.DT.ExecuteSP("SaveAlertParameter", prms, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds the parameter-row arguments, linking the row to this alert through mAlertID and
    ''' stamping the current user; unlike LoadParams it has no output parameter.
    ''' </summary>
    Private Function LoadParamParams(ByVal ap As AlertConfigParameter, ByRef erMsg As String, ByRef prms() As System.Data.oleDb.oleDbParameter) As Boolean
        Try
            Dim al As New ArrayList
            Dim prm As System.Data.oleDb.oleDbParameter

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@AlertTypeID"
            prm.OleDbType = System.Data.oleDb.oleDbType.Integer
            prm.Value = mAlertID
            al.Add(prm)

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@AlertParameterType"
            prm.OleDbType = System.Data.oleDb.oleDbType.Integer
            prm.Value = ap.AlertParamType
            al.Add(prm)

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@AlertParameterName"
            prm.OleDbType = System.Data.oleDb.oleDbType.LongVarChar
            prm.Value = ap.ParamName
            al.Add(prm)

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@AlertParameterValue"
            prm.OleDbType = System.Data.oleDb.oleDbType.LongVarChar
            prm.Value = ap.ParamValue
            al.Add(prm)

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@Display"
            prm.OleDbType = System.Data.oleDb.oleDbType.Boolean
            prm.Value = ap.Display
            al.Add(prm)

            prm = New System.Data.oleDb.oleDbParameter()
            prm.ParameterName = "@UserID"
            prm.OleDbType = System.Data.oleDb.oleDbType.Integer
            prm.Value = SharedObjects.Globals.gUsr.RefID
            al.Add(prm)

            prms = CType(al.ToArray(GetType(System.Data.oleDb.oleDbParameter)), System.Data.oleDb.oleDbParameter())
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
''' <summary>
''' Holds one outgoing alert message (addresses, header, body, status flags). It can be filled from
''' a DataRow and saved through SaveAlertMessage, which returns a new ID for unsaved messages.
''' </summary>
Public Class AlertMessage
    Private mMessageID As Integer = 0
    Private mRefType As AlmeVo.Enums.AlertMessageTypes = 0
    Private mSendTo As String = ""
    Private mSendFrom As String = ""
    Private mHeader As String = ""
    Private mBody As String = ""
    Private mSuccessful As Boolean = False
    Private mIsDeleted As Boolean = False
    ''' <summary>
    ''' Default send-after date for messages built in code; it is read-only and only a DataRow can
    ''' set another value.
    ''' </summary>
    Private mSendAfter As Date = New Date(2000, 1, 1)

    Public Property MessageID() As Integer
        Get
            Return mMessageID
        End Get
        Set(ByVal value As Integer)
            mMessageID = value
        End Set
    End Property
    Public Property RefType() As AlmeVo.Enums.AlertMessageTypes
        Get
            Return mRefType
        End Get
        Set(ByVal value As AlmeVo.Enums.AlertMessageTypes)
            mRefType = value
        End Set
    End Property
    Public Property SendTo() As String
        Get
            Return mSendTo
        End Get
        Set(ByVal Value As String)
            mSendTo = Value
        End Set
    End Property
    Public Property SendFrom() As String
        Get
            Return mSendFrom
        End Get
        Set(ByVal Value As String)
            mSendFrom = Value
        End Set
    End Property
    Public Property Header() As String
        Get
            Return mHeader
        End Get
        Set(ByVal Value As String)
            mHeader = Value
        End Set
    End Property
    Public Property Body() As String
        Get
            Return mBody
        End Get
        Set(ByVal Value As String)
            mBody = Value
        End Set
    End Property
    Public Property Successful() As Boolean
        Get
            Return mSuccessful
        End Get
        Set(ByVal Value As Boolean)
            mSuccessful = Value
        End Set
    End Property
    Public Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property
    ''' <summary>
    ''' Not sent by GetParams, so a Save never writes this date back.
    ''' </summary>
    Public ReadOnly Property SendAfter() As Date
        Get
            Return mSendAfter
        End Get
    End Property

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Expects a row with all nine named columns; each value goes through the null helper so a
    ''' database null doesn't reach the typed fields.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mMessageID = AlmeVo.xNullFunctions.iNull(dr("MessageID"), 0, True)
        mRefType = AlmeVo.xNullFunctions.iNull(dr("RefType"), 0, True)
        mSendTo = AlmeVo.xNullFunctions.sNull(dr("SendTo"), 0, True)
        mSendFrom = AlmeVo.xNullFunctions.sNull(dr("SendFrom"), 0, True)
        mHeader = AlmeVo.xNullFunctions.sNull(dr("Header"), 0, True)
        mBody = AlmeVo.xNullFunctions.sNull(dr("Body"), 0, True)
        mSuccessful = AlmeVo.xNullFunctions.bNull(dr("Successful"), 0, True)
        mIsDeleted = AlmeVo.xNullFunctions.bNull(dr("IsDeleted"), 0, True)
        mSendAfter = AlmeVo.xNullFunctions.dNull(dr("SendAfter"), 0, True)
    End Sub

    ''' <summary>
    ''' Builds the SaveAlertMessage arguments; SendAfter is not among them, and the user comes from
    ''' the global user object.
    ''' </summary>
    Private Function GetParams() As System.Data.oleDb.oleDbParameter()
        Dim al As New ArrayList
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mMessageID, "@MessageID", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mSendTo, "@SendTo", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mSendFrom, "@SendFrom", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mHeader, "@Header", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mBody, "@Body", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSuccessful, "@Successful", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, IsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
        ' Output slot for the new ID; it must stay last because Save reads the final array
        ' element.
        al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Return CType(al.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
    End Function
    ''' <summary>
    ''' Saves the message and, for a new message, adopts the ID returned. On failure erMsg gets
    ''' ex.ToString (type, message and stack trace), not just ex.Message as the AlertEvent methods
    ''' use.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim prms() As System.Data.oleDb.oleDbParameter = GetParams()
            If Not Globals.DT.ExecuteSP("[SaveAlertMessage]", prms, erMsg) Then Return False
            ' A message that already has a positive ID keeps it; only a new one (ID zero or less)
            ' takes the output value.
            If mMessageID <= 0 Then
                mMessageID = AlmeVo.xNullFunctions.iNull(prms(prms.Length - 1).Value, 0, True)
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
End Class
''' <summary>
''' Plain holder for details of a failed message send: addresses, server, error text, error type and
''' batch number.
''' </summary>
Public Class AlertMessageError
    Private mToAddress As String = ""
    Private mFromAddress As String = ""
    Private mErrorMessage As String = ""
    Private mReplyToAddress As String = ""
    Private mOutgoingServer As String = ""
    Private mErrorType As AlmeVo.Enums.AlertMessageErrorTypes = 0
    Private mBatchNumber As Integer = 0

    Public Property ToAddress() As String
        Get
            Return mToAddress
        End Get
        Set(ByVal Value As String)
            mToAddress = Value
        End Set
    End Property
    Public Property FromAddress() As String
        Get
            Return mFromAddress
        End Get
        Set(ByVal Value As String)
            mFromAddress = Value
        End Set
    End Property
    Public Property ErrorMessage() As String
        Get
            Return mErrorMessage
        End Get
        Set(ByVal Value As String)
            mErrorMessage = Value
        End Set
    End Property
    Public Property ReplyToAddress() As String
        Get
            Return mReplyToAddress
        End Get
        Set(ByVal Value As String)
            mReplyToAddress = Value
        End Set
    End Property
    Public Property OutgoingServer() As String
        Get
            Return mOutgoingServer
        End Get
        Set(ByVal Value As String)
            mOutgoingServer = Value
        End Set
    End Property
    Public Property ErrorType() As AlmeVo.Enums.AlertMessageErrorTypes
        Get
            Return mErrorType
        End Get
        Set(ByVal Value As AlmeVo.Enums.AlertMessageErrorTypes)
            mErrorType = Value
        End Set
    End Property
    Public Property BatchNumber() As Integer
        Get
            Return mBatchNumber
        End Get
        Set(ByVal Value As Integer)
            mBatchNumber = Value
        End Set
    End Property

    Public Sub New()

    End Sub
    Public Sub New(ByVal sErrorMessage As String)
        mErrorMessage = sErrorMessage
    End Sub
End Class
''' <summary>
''' Groups an Alert with its gateway subscriptions and the send errors collected for it; it only
''' stores references.
''' </summary>
Public Class AlertMessageHelper
    Private mAlert As Alert = Nothing
    Private mGatewaySubs As List(Of GatewaySub) = Nothing
    Private mErrorMessages As List(Of AlertMessageError) = Nothing

    Public Property Alert() As Alert
        Get
            Return mAlert
        End Get
        Set(ByVal value As Alert)
            mAlert = value
        End Set
    End Property
    Public Property GatewaySubs() As List(Of GatewaySub)
        Get
            ' Unlike NoteHelper, these lists are not created on demand, so after the parameterless
            ' constructor GatewaySubs and ErrorMessages return Nothing until they are set.
            Return mGatewaySubs
        End Get
        Set(ByVal value As List(Of GatewaySub))
            mGatewaySubs = value
        End Set
    End Property
    Public Property ErrorMessages() As List(Of AlertMessageError)
        Get
            Return mErrorMessages
        End Get
        Set(ByVal value As List(Of AlertMessageError))
            mErrorMessages = value
        End Set
    End Property

    Public Sub New()

    End Sub
    ''' <summary>
    ''' The lists are stored as given, so the caller and this helper share the same list objects.
    ''' </summary>
    Public Sub New(ByVal oAlert As Alert, ByVal lGatewaySubs As List(Of GatewaySub), ByVal lErrorMessages As List(Of AlertMessageError))
        mAlert = oAlert
        mGatewaySubs = lGatewaySubs
        mErrorMessages = lErrorMessages
    End Sub
End Class
