' Holds one alert's data and writes it to the database, plus a small name/value holder for alert
' configuration settings. An Alert is filled from a DataRow by either row constructor, or built
' empty and filled through its properties. SaveAlert then inserts it through the SaveAlertNew
' stored procedure and stores the new key in AlertID. AuthorID and SetReminderDate both query by
' that key, so they need an alert that has been loaded or saved first. SaveAlert and
' SetReminderDate both read the current user from the global gUsr, and SetReminderDate also runs
' through the global DT rather than a passed connection.
Imports CaliberData
Imports AlmeVo
Imports SharedObjects.Globals

Public Class Alert

    ' ReSharper disable InconsistentNaming
    Private mAlertID As Integer
    Private mAlertEventType As Enums.AlertEventTypes
    Private mAlertText As String = ""
    Private mAlertTypeID As Integer = 0
    ''' <summary>
    ''' Initialised when the object is created, so an alert built with New() and saved unchanged
    ''' carries its construction time.
    ''' </summary>
    Private mAlertDate As DateTime = Date.Now
    Private mSourceID As Integer = 0
    Private mTaskID As Integer = 0
    Private mDR As DataRow
    ''' <summary>
    ''' Nothing on a Decimal gives 0. Only the Amount property reads or writes this field.
    ''' </summary>
    Private mAmount As Decimal = Nothing
    Private mSourceReportID As Integer = 0
    Private mSourceType As Enums.AlertSourceTypes
    Private mRespondID As Integer = 0
    Private mClientID As Integer = 0
    Private mNoteRefType As Enums.ObjectTypes
    Private bIsDisplayed As Boolean = False
    ''' <summary>
    ''' Nothing on a DateTime gives DateTime.MinValue, which stays here when the row has no
    ''' DisplayOn column.
    ''' </summary>
    Private mDisplayOn As DateTime = Nothing
    ' ReSharper restore InconsistentNaming

    Private mARAlertParameters As ArrayList

    Private mARTransactionID As Integer = 0
    ''' <summary>
    ''' Defaults to NewRequest. Only the RequestType property reads or writes it.
    ''' </summary>
    Private mRequestType As Enums.AccountingRequestTypes = Enums.AccountingRequestTypes.NewRequest
    Private mMessageSubject As String = ""
    Private mEmailURL As String = ""
    Private mErrorMessages As List(Of AlertMessageError) = Nothing
    Private mUserType As Enums.ObjectTypes = Enums.ObjectTypes.AlertUser
    Private mUserIDs As ArrayList = Nothing
    Private mAlertHTML As String = ""

    ''' <summary>
    ''' Reads eight columns by name without checking them, then five more only when the row's table
    ''' has them. The empty Catch means a failing read stops the fill at that point, with no error.
    ''' Fields not yet read keep their defaults, and mDR is not set, because that assignment comes
    ''' last.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        Try
            mAlertID = xNullFunctions.iNull(dr.Item("AlertID"), 0, True)
            ' The integer from the row is stored straight into the enum field, so any number is
            ' accepted, including ones with no named member.
            mAlertEventType = xNullFunctions.iNull(dr.Item("AlertType"), 0, True)
            mAlertText = xNullFunctions.sNull(dr.Item("AlertText"), 0, True)
            mAlertDate = xNullFunctions.dNull(dr.Item("AlertDate"), 0, True)
            mSourceID = xNullFunctions.iNull(dr.Item("SourceId"), 0, True)
            mTaskID = xNullFunctions.iNull(dr.Item("TaskID"), 0, True)
            mSourceReportID = xNullFunctions.iNull(dr.Item("SourceReportID"), 0, True)
            mSourceType = xNullFunctions.iNull(dr.Item("SourceType"), 0, True)
            ' Columns read after this point are optional. A query that leaves them out still
            ' yields a usable Alert with their defaults.
            If dr.Table.Columns.Contains("IsDisplayed") Then
                bIsDisplayed = xNullFunctions.bNull(dr("IsDisplayed"), 0, True)
            End If
            If dr.Table.Columns.Contains("ClientID") Then
                mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
            End If
            If dr.Table.Columns.Contains("RefType") Then
                mNoteRefType = xNullFunctions.iNull(dr("RefType"), 0, True)
            End If
            If dr.Table.Columns.Contains("DisplayOn") Then
                mDisplayOn = xNullFunctions.dNull(dr("DisplayOn"), 0, True)
            End If
            If dr.Table.Columns.Contains("AlertHTML") Then
                mAlertHTML = xNullFunctions.sNull(dr("AlertHTML"), 0, True)
            End If

            mDR = dr
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Every column is optional here, so this constructor works with any partial row. AlertText
    ''' never comes from the row; it is built from sHeader and sText below.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal sHeader As String, ByVal sText As String)
        Try
            If dr.Table.Columns.Contains("AlertID") Then
                mAlertID = xNullFunctions.iNull(dr("AlertID"), 0, True)
            End If
            If dr.Table.Columns.Contains("AlertType") Then
                mAlertEventType = xNullFunctions.iNull(dr("AlertType"), 0, True)
            End If
            If dr.Table.Columns.Contains("AlertDate") Then
                mAlertDate = xNullFunctions.dNull(dr("AlertDate"), 0, True)
            End If
            If dr.Table.Columns.Contains("SourceId") Then
                mSourceID = xNullFunctions.iNull(dr("SourceId"), 0, True)
            End If
            If dr.Table.Columns.Contains("TaskID") Then
                mTaskID = xNullFunctions.iNull(dr("TaskID"), 0, True)
            End If
            If dr.Table.Columns.Contains("SourceReportID") Then
                mSourceReportID = xNullFunctions.iNull(dr("SourceReportID"), 0, True)
            End If
            If dr.Table.Columns.Contains("SourceType") Then
                mSourceType = xNullFunctions.iNull(dr("SourceType"), 0, True)
            End If
            If dr.Table.Columns.Contains("IsDisplayed") Then
                bIsDisplayed = xNullFunctions.bNull(dr("IsDisplayed"), 0, True)
            End If
            If dr.Table.Columns.Contains("ClientID") Then
                mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
            End If
            If dr.Table.Columns.Contains("RefType") Then
                mNoteRefType = xNullFunctions.iNull(dr("RefType"), 0, True)
            End If
            If dr.Table.Columns.Contains("DisplayOn") Then
                mDisplayOn = xNullFunctions.dNull(dr("DisplayOn"), 0, True)
            End If
            If dr.Table.Columns.Contains("AlertHTML") Then
                mAlertHTML = xNullFunctions.sNull(dr("AlertHTML"), 0, True)
            End If
            ' Both parts non-empty gives "Due||Pay now" for "Due" and "Pay now". Only one
            ' non-empty gives that part alone. Both empty leaves AlertText as "". VB compares
            ' Nothing equal to "", so a Nothing argument counts as empty.
            If sHeader <> "" And sText <> "" Then
                mAlertText = sHeader & "||" & sText
            Else
                If sHeader <> "" And sText = "" Then
                    mAlertText = sHeader
                ElseIf sHeader = "" And sText <> "" Then
                    mAlertText = sText
                End If
            End If

            mDR = dr
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Leaves every field at its declared default. AlertID stays 0 until SaveAlert or the AlertID
    ''' setter assigns it.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Property AlertID As Integer
        Get
            Return mAlertID
        End Get
        Set(value As Integer)
            mAlertID = value
        End Set
    End Property

    Public Property AlertTypeID As Integer
        Get
            Return mAlertTypeID
        End Get
        Set(value As Integer)
            mAlertTypeID = value
        End Set
    End Property

    ''' <summary>
    ''' The getter creates an empty list on first use, so it never returns Nothing.
    ''' GetAlertParameterValue, GetAlertClients and GetAlertPayees read the field directly, though,
    ''' and see Nothing until this getter or the setter has run.
    ''' </summary>
    Public Property AlertParameters As ArrayList
        Get
            If mARAlertParameters Is Nothing Then
                mARAlertParameters = New ArrayList
            End If
            Return mARAlertParameters
        End Get
        Set(value As ArrayList)
            mARAlertParameters = value
        End Set
    End Property

    Public Property Amount As Decimal
        Get
            Return mAmount
        End Get
        Set(value As Decimal)
            mAmount = value
        End Set
    End Property


    Public Property AlertEventType As Enums.AlertEventTypes
        Get
            Return mAlertEventType
        End Get
        Set(value As Enums.AlertEventTypes)
            mAlertEventType = value
        End Set
    End Property

    Public Property AlertText As String
        Get
            Return mAlertText
        End Get
        Set(value As String)
            mAlertText = value
        End Set
    End Property

    Public Property AlertDate As DateTime
        Get
            Return mAlertDate
        End Get
        Set(value As DateTime)
            mAlertDate = value
        End Set
    End Property

    Public Property RespondID As Integer
        Get
            Return mRespondID
        End Get
        Set(value As Integer)
            mRespondID = value
        End Set
    End Property

    Public Property SourceID As Integer
        Get
            Return mSourceID
        End Get
        Set(value As Integer)
            mSourceID = value
        End Set
    End Property

    Public Property SourceReportID As Integer
        Get
            Return mSourceReportID
        End Get
        Set(value As Integer)
            mSourceReportID = value
        End Set
    End Property

    Public Property SourceType As Enums.AlertSourceTypes
        Get
            Return mSourceType
        End Get
        Set(value As Enums.AlertSourceTypes)
            mSourceType = value
        End Set
    End Property

    Public Property TaskID As Integer
        Get
            Return mTaskID
        End Get
        Set(value As Integer)
            mTaskID = value
        End Set
    End Property

    Public Property IsDisplayed As Boolean
        Get
            Return bIsDisplayed
        End Get
        Set(value As Boolean)
            bIsDisplayed = value
        End Set
    End Property

    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property NoteRefType As Enums.ObjectTypes
        Get
            Return mNoteRefType
        End Get
        Set(value As Enums.ObjectTypes)
            mNoteRefType = value
        End Set
    End Property
    Public Property DisplayOn As DateTime
        Get
            Return mDisplayOn
        End Get
        Set(value As DateTime)
            mDisplayOn = value
        End Set
    End Property

    Public Property ARTransactionID As Integer
        Get
            Return mARTransactionID
        End Get
        Set(value As Integer)
            mARTransactionID = value
        End Set
    End Property

    Public Property RequestType As Enums.AccountingRequestTypes
        Get
            Return mRequestType
        End Get
        Set(value As Enums.AccountingRequestTypes)
            mRequestType = value
        End Set
    End Property

    Public Property AlertHTML As String
        Get
            Return mAlertHTML
        End Get
        Set(value As String)
            mAlertHTML = value
        End Set
    End Property

    ''' <summary>
    ''' As the Default property, alert(dataObject) calls it. It looks up CreatedBy for the current
    ''' AlertID on every call and returns 0 when the query fails. AlertID is put into the SQL text
    ''' rather than passed as a parameter.
    ''' </summary>
    Default Public ReadOnly Property AuthorID(ByVal localDT As Data) As Integer
        Get
            Dim sErr As String = ""
            Dim iRet As Integer = 0
            If Not localDT.SelectScalarInteger("SELECT [CreatedBy] FROM [Alerts] WHERE [AlertID] = " & xNullFunctions.iNull(mAlertID, 1, True), iRet, sErr) Then
                Return 0
            End If
            Return iRet
        End Get
    End Property

    Public Property MessageSubject As String
        Get
            ' An explicitly set subject wins. Otherwise the subject comes from the current event
            ' type through GetNameBasedOnType, so it changes when AlertEventType changes.
            If mMessageSubject <> "" Then
                Return mMessageSubject
            Else
                Return GetNameBasedOnType(mAlertEventType)
            End If
        End Get
        Set(value As String)
            mMessageSubject = value
        End Set
    End Property

    Public Property EmailURL As String
        Get
            Return mEmailURL
        End Get
        Set(value As String)
            mEmailURL = value
        End Set
    End Property

    Public Property ErrorMessages As List(Of AlertMessageError)
        Get
            Return mErrorMessages
        End Get
        Set(value As List(Of AlertMessageError))
            mErrorMessages = value
        End Set
    End Property

    Public Property UserType As Enums.ObjectTypes
        Get
            Return mUserType
        End Get
        Set(value As Enums.ObjectTypes)
            mUserType = value
        End Set
    End Property

    Public Property UserIDs As ArrayList
        Get
            If mUserIDs Is Nothing Then
                mUserIDs = New ArrayList
            End If
            Return mUserIDs
        End Get
        Set(value As ArrayList)
            ' The new list made here is replaced straight away by value. Setting Nothing therefore
            ' stores Nothing, and the next get swaps in an empty list.
            If mUserIDs Is Nothing Then
                mUserIDs = New ArrayList
            End If
            mUserIDs = value
        End Set
    End Property

    ''' <summary>
    ''' Matches names without regard to case or surrounding spaces, so " ClientID " finds
    ''' "clientid". The first match wins. It returns Nothing when there is no list, no match, or an
    ''' exception, for example a Nothing paramName or a list item that is not an
    ''' AlertExecuteParameter.
    ''' </summary>
    Public Function GetAlertParameterValue(ByVal paramName As String) As Object
        Try
            If mARAlertParameters Is Nothing Then
                Return Nothing
            End If

            For Each ae As AlertExecuteParameter In mARAlertParameters

                If ae.ParamName.Trim.ToLower = paramName.Trim.ToLower Then
                    Return ae.ParamValue
                End If

            Next
        Catch ex As Exception
            Return Nothing
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Collects every parameter named "clientid" in any case, keeping duplicates in list order.
    ''' Unlike GetAlertParameterValue it does not trim, so "clientid " is skipped. The result is
    ''' Nothing when there is no parameter list, and empty when nothing matches.
    ''' </summary>
    Public Function GetAlertClients() As List(Of Integer)
        Try
            If mARAlertParameters Is Nothing Then
                Return Nothing
            End If
            Dim clients As New List(Of Integer)

            For Each ae As AlertExecuteParameter In mARAlertParameters
                If ae.ParamName.ToLower = "clientid" Then
                    ' ParamValue is converted to Integer implicitly. A value that will not convert
                    ' throws, and the Catch then returns Nothing for the whole call, not a partial
                    ' list.
                    clients.Add(ae.ParamValue)
                End If
            Next
            Return clients
        Catch ex As Exception
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Same rules as GetAlertClients, applied to parameters named "payeeid"; the result list is
    ''' reused under the name clients.
    ''' </summary>
    Public Function GetAlertPayees() As List(Of Integer)
        Try
            If mARAlertParameters Is Nothing Then
                Return Nothing
            End If
            Dim clients As New List(Of Integer)

            For Each ae As AlertExecuteParameter In mARAlertParameters
                If ae.ParamName.ToLower = "payeeid" Then
                    clients.Add(ae.ParamValue)
                End If
            Next
            Return clients
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds twelve OleDb parameters and runs SaveAlertNew through dDT. On success AlertID holds
    ''' the key from the output parameter. On failure it returns False with erMsg set by ExecuteSP
    ''' or from the caught exception, and AlertID is left as it was.
    ''' </summary>
    Public Function SaveAlert(ByRef dDT As Data, ByRef erMsg As String) As Boolean

        Try
            Dim pl As New ArrayList
            Dim pa As OleDb.OleDbParameter
            ' OleDb binds parameters by position, not by name, so the order of these Add calls
            ' must match the stored procedure's parameter list.
            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Integer
            pa.ParameterName = "@AlertType"
            pa.Value = mAlertEventType
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.LongVarChar
            pa.ParameterName = "@AlertText"
            pa.Value = mAlertText
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Date
            pa.ParameterName = "@AlertDate"
            pa.Value = mAlertDate
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Integer
            pa.ParameterName = "@UserID"
            ' With no current user, -1 is sent as the user id, so saving works without a signed-in
            ' user.
            If gUsr Is Nothing Then
                pa.Value = -1
            Else
                pa.Value = gUsr.RefID
            End If
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Integer
            pa.ParameterName = "@TaskID"
            pa.Value = mTaskID
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Integer
            pa.ParameterName = "@SourceID"
            pa.Value = mSourceID
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Integer
            pa.ParameterName = "@SourceReportID"
            pa.Value = mSourceReportID
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Integer
            pa.ParameterName = "@SourceType"
            pa.Value = mSourceType
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Integer
            pa.ParameterName = "@ClientID"
            pa.Value = mClientID
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Integer
            pa.ParameterName = "@NoteRefType"
            pa.Value = mNoteRefType
            pl.Add(pa)

            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.LongVarChar
            pa.ParameterName = "@AlertHTML"
            pa.Value = xNullFunctions.sNull(mAlertHTML, 0, True)
            pl.Add(pa)

            ' The output parameter must stay last, because the key is read back from p(p.Length -
            ' 1). Adding a parameter after it would read the wrong value.
            pa = New OleDb.OleDbParameter
            pa.OleDbType = OleDb.OleDbType.Integer
            pa.ParameterName = "@NewAlertID"
            pa.Direction = ParameterDirection.Output
            pl.Add(pa)

            Dim p() As OleDb.OleDbParameter = pl.ToArray(GetType(OleDb.OleDbParameter))
            If Not dDT.ExecuteSP("[SaveAlertNew]", p, erMsg) Then Return False
            ' The output value goes through xNullFunctions.iNull before it becomes AlertID.
            mAlertID = xNullFunctions.iNull(p(p.Length - 1).Value, 0, True)

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reschedules the alert for the current user only. It clears Handled and IsDisplayed and sets
    ''' DisplayOn on that user's AlertLinks row. The DisplayOn and IsDisplayed fields on this object
    ''' are not changed.
    ''' </summary>
    Public Function SetReminderDate(ByVal rdate As DateTime, ByRef erMsg As String) As Boolean
        Try
            ' The check includes equality: if it is 10:00 now, 10:00 is rejected and 10:01 is
            ' accepted.
            If rdate <= Date.Now Then
                erMsg = "The reminder must be set for a future date and time."
                Return False
            End If
            ' gUsr.RefID is read here without a Nothing check, so with no current user the
            ' exception lands in the Catch and its message is returned in erMsg.
            Dim sSQL As String = "UPDATE [AlertLinks] SET [Handled] = 0, [IsDisplayed] = 0, [DisplayOn] = " & xNullFunctions.dNull(rdate, 1, True) & " " & _
            "WHERE [AlertID] = " & xNullFunctions.iNull(mAlertID, 1, True) & " " & _
            "AND [UserID] = " & xNullFunctions.iNull(gUsr.RefID, 1, True)
            ' The update runs through the global DT, not a Data object from the caller. False is
            ' passed back with erMsg from ExecuteSQL.
            If Not DT.ExecuteSQL(sSQL, erMsg, Nothing) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

End Class

''' <summary>
''' Holds one configurable alert setting as a name, a value of any type, a parameter type and a
''' display flag. The list searched by Alert's parameter lookups holds AlertExecuteParameter items,
''' not this class.
''' </summary>
Public Class AlertConfigParameter
    Private mAlertParamName As String = ""
    Private mAlertParamVal As Object = Nothing
    ''' <summary>
    ''' The type defaults to UserSetting, but the only constructor overwrites it, so the default
    ''' only shows if the class gains another constructor.
    ''' </summary>
    Private mAlertParamTypeID As Enums.AlertParameterTypes = Enums.AlertParameterTypes.UserSetting
    Private mDisplay As Boolean = False

    ''' <summary>
    ''' Sets all four values as given; nothing is checked, so an empty name or a Nothing value is
    ''' stored as is.
    ''' </summary>
    Public Sub New(ByVal sName As String, ByVal oVal As Object, mParamType As Enums.AlertParameterTypes, Display As Boolean)
        mAlertParamName = sName
        mAlertParamVal = oVal
        mAlertParamTypeID = mParamType
        mDisplay = Display
    End Sub

    Public Property ParamName As String
        Get
            Return mAlertParamName
        End Get
        Set(value As String)
            mAlertParamName = value
        End Set
    End Property

    Public Property ParamValue As Object
        Get
            Return mAlertParamVal
        End Get
        Set(value As Object)
            mAlertParamVal = value
        End Set
    End Property

    Public Property AlertParamType As Enums.AlertParameterTypes
        Get
            Return mAlertParamTypeID
        End Get
        Set(value As Enums.AlertParameterTypes)
            mAlertParamTypeID = value
        End Set
    End Property

    Public Property Display As Boolean
        Get
            Return mDisplay
        End Get
        Set(value As Boolean)
            mDisplay = value
        End Set
    End Property

End Class
