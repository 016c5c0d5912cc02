' Holds one user's task-view preferences (auto refresh, 24-hour display, auto scroll, working-day
' start and end time, a time-message flag and a deleted flag) and writes them through the
' SaveTaskSettings stored procedure. An instance is built either from a bare user ID, which keeps
' the field defaults, or from a DataRow whose columns are converted by the xNullFunctions helpers.
' Save calls GetParamsForSave to turn the fields into an OleDb parameter array and runs the
' procedure. On a first save it copies the new key from the final output parameter into
' mSettingID.
Imports System.Data.OleDb
Imports SharedObjects
Imports AlmeVo


Public Class TaskSettings

    Private mSettingID As Integer = 0
    Private mUserID As Integer = 0
    Private mAutoRefresh As Boolean = True
    Private mDisplayMilitary As Boolean = False
    Private mAutoScroll As Boolean = True
    ''' <summary>
    ''' Start and end hours default to -1 rather than 0, so settings created from a user ID alone
    ''' send -1 for both hours until a caller sets them, while the minutes send 0.
    ''' </summary>
    Private mDayStartHour As Integer = -1
    Private mDayStartMinute As Integer = 0
    Private mDayEndHour As Integer = -1
    Private mDayEndMinute As Integer = 0
    Private mIsDeleted As Boolean = False
    Private mHideTimeMessage As Boolean = False


    Public Property SettingID() As Integer
        Get
            Return mSettingID
        End Get
        Set(ByVal Value As Integer)
            mSettingID = Value
        End Set
    End Property

    Public Property UserID() As Integer
        Get
            Return mUserID
        End Get
        Set(ByVal Value As Integer)
            mUserID = Value
        End Set
    End Property

    Public Property AutoRefresh() As Boolean
        Get
            Return mAutoRefresh
        End Get
        Set(value As Boolean)
            mAutoRefresh = value
        End Set
    End Property

    Public Property DisplayMilitary() As Boolean
        Get
            Return mDisplayMilitary
        End Get
        Set(value As Boolean)
            mDisplayMilitary = value
        End Set
    End Property

    Public Property AutoScroll() As Boolean
        Get
            Return mAutoScroll
        End Get
        Set(value As Boolean)
            mAutoScroll = value
        End Set
    End Property

    Public Property DayStartHour() As Integer
        Get
            Return mDayStartHour
        End Get
        Set(value As Integer)
            mDayStartHour = value
        End Set
    End Property

    Public Property DayStartMinute() As Integer
        Get
            Return mDayStartMinute
        End Get
        Set(value As Integer)
            mDayStartMinute = value
        End Set
    End Property

    Public Property DayEndHour() As Integer
        Get
            Return mDayEndHour
        End Get
        Set(value As Integer)
            mDayEndHour = value
        End Set
    End Property

    Public Property DayEndMinute() As Integer
        Get
            Return mDayEndMinute
        End Get
        Set(value As Integer)
            mDayEndMinute = value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    Public Property HideTimeMessage() As Boolean
        Get
            Return mHideTimeMessage
        End Get
        Set(value As Boolean)
            mHideTimeMessage = value
        End Set
    End Property

    ''' <summary>
    ''' Every field except the user ID keeps its declared default, including mSettingID at 0, which
    ''' Save treats as a record not yet stored.
    ''' </summary>
    Public Sub New(ByVal iUserID As Integer)
        mUserID = iUserID

    End Sub

    ''' <summary>
    ''' Column names do not all match the property names: the MilitaryTime column fills
    ''' DisplayMilitary.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mSettingID = xNullFunctions.iNull(dr("SettingID"))
        mUserID = xNullFunctions.iNull(dr("UserID"))
        mAutoRefresh = xNullFunctions.bNull(dr("AutoRefresh"))
        mDisplayMilitary = xNullFunctions.bNull(dr("MilitaryTime"))
        mAutoScroll = xNullFunctions.bNull(dr("AutoScroll"))
        mDayStartHour = xNullFunctions.iNull(dr("DayStartHour"))
        mDayStartMinute = xNullFunctions.iNull(dr("DayStartMinute"))
        mDayEndHour = xNullFunctions.iNull(dr("DayEndHour"))
        mDayEndMinute = xNullFunctions.iNull(dr("DayEndMinute"))
        mHideTimeMessage = xNullFunctions.bNull(dr("HideTimeMessage"))
    End Sub

    Private Function GetParamsForSave() As OleDbParameter()
        Dim arParms As New ArrayList
        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, mSettingID, "@SettingID", ParameterDirection.Input))

        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Boolean, mDisplayMilitary, "@DisplayMilitary", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Boolean, mAutoRefresh, "@AutoRefresh", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Boolean, mAutoScroll, "@AutoScroll", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, mDayStartHour, "@DayStartHour", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, mDayStartMinute, "@DayStartMinute", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, mDayEndHour, "@DayEndHour", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, mDayEndMinute, "@DayEndMinute", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Boolean, mHideTimeMessage, "@HideTimeMessage", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        ' ToArray with an element type produces an array of OleDbParameter rather than Object,
        ' which matches this function's return type.
        Return arParms.ToArray(GetType(System.Data.OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Returns True on success and False otherwise. On a False result, erMsg holds either what
    ''' ExecuteSP wrote into it or the message of an exception caught here, so callers check the
    ''' Boolean before reading erMsg.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim dat As New CaliberData.Data
            Dim arParms() As OleDbParameter
            arParms = GetParamsForSave()
            ' The same array is read below after the call, which is how the @NewID value is picked
            ' up.
            If Not dat.ExecuteSP("[SaveTaskSettings]", arParms, erMsg) Then
                Return False
            End If
            ' Only a new record with ID 0 adopts the returned key, so later saves pass the stored
            ' ID in @SettingID instead of 0.
            If mSettingID = 0 Then
                mSettingID = xNullFunctions.iNull(arParms(arParms.Length - 1).Value)
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

End Class
