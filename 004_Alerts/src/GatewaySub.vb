' Holds one alert gateway subscription row: which alert event type is routed through which gateway
' for which user or object, with an email address, a phone number and a deletion flag. An instance
' is filled either through the properties or all at once from a DataRow. Save then sends every
' field as an input parameter to the SaveAlertGatewaySub stored procedure. When the object has no
' SubID yet, Save takes the new ID from the procedure's output parameter, so later saves of the
' same instance address that row.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects.Globals

Public Class GatewaySub

#Region "Properties"

    Public Property SubID As Integer
        Get
            Return mSubID
        End Get
        Set(ByVal value As Integer)
            mSubID = value
        End Set
    End Property

    Public Property AlertTypeID As AlertEventTypes
        Get
            Return mAlertTypeID
        End Get
        Set(ByVal value As AlertEventTypes)
            mAlertTypeID = value
        End Set
    End Property

    Public Property RefType As AlertGatewayTypes
        Get
            Return mRefType
        End Get
        Set(ByVal value As AlertGatewayTypes)
            mRefType = value
        End Set
    End Property

    Public Property UserType As ObjectTypes
        Get
            Return mUserType
        End Get
        Set(ByVal value As ObjectTypes)
            mUserType = value
        End Set
    End Property

    Public Property UserID As Integer
        Get
            Return mUserID
        End Get
        Set(ByVal value As Integer)
            mUserID = value
        End Set
    End Property

    Public Property EmailAddress As String
        Get
            Return mEmailAddress
        End Get
        Set(ByVal value As String)
            mEmailAddress = value
        End Set
    End Property

    Public Property PhoneNumber As String
        Get
            Return mPhoneNumber
        End Get
        Set(ByVal value As String)
            mPhoneNumber = value
        End Set
    End Property

    Public Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()

    End Sub

    Public Sub New(dr As DataRow)
        ' Columns are read by name, so the row must carry all eight columns below; a missing
        ' column makes the DataRow indexer throw. Each value passes through the same null helper
        ' with 0 as the fallback argument.
        mSubID = xNullFunctions.iNull(dr("SubID"), 0, True)
        ' With Option Strict Off, the helper's result is converted implicitly into the enum fields
        ' here and on the next two lines.
        mAlertTypeID = xNullFunctions.iNull(dr("AlertTypeID"), 0, True)
        mRefType = xNullFunctions.iNull(dr("RefType"), 0, True)
        mUserType = xNullFunctions.iNull(dr("UserType"), 0, True)
        mUserID = xNullFunctions.iNull(dr("UserID"), 0, True)
        mEmailAddress = xNullFunctions.sNull(dr("EmailAddress"), 0, True)
        mPhoneNumber = xNullFunctions.sNull(dr("PhoneNumber"), 0, True)
        mIsDeleted = xNullFunctions.bNull(dr("IsDeleted"), 0, True)
    End Sub

#End Region

#Region "Locals"

    Dim mSubID As Integer = 0
    ''' <summary>
    ''' This field has no initializer, so a parameterless instance starts at the enum's zero value.
    ''' </summary>
    Dim mAlertTypeID As AlertEventTypes
    ''' <summary>
    ''' A parameterless instance uses the Smtp gateway and a User owner until the properties are
    ''' set.
    ''' </summary>
    Dim mRefType As AlertGatewayTypes = AlertGatewayTypes.Smtp
    Dim mUserType As ObjectTypes = ObjectTypes.User
    Dim mUserID As Integer = 0
    Dim mEmailAddress As String = ""
    Dim mPhoneNumber As String = ""
    Dim mIsDeleted As Boolean = False

#End Region

#Region "Public Methods"
    Private Function GetParams() As OleDbParameter()
        Dim params As New ArrayList
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mSubID, "@SubID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mAlertTypeID, "@AlertTypeID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mUserType, "@UserType", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mEmailAddress, "@EmailAddress", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mPhoneNumber, "@PhoneNumber", ParameterDirection.Input, 0))
        ' The acting user comes from gUsr.RefID at save time, not from any field of this object.
        params.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@ActiveUserID", ParameterDirection.Input, 0))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
        ' This output-only slot is sent as 0, and the stored procedure fills it with the ID of the
        ' row it writes.
        params.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Return params.ToArray(GetType(OleDbParameter))
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim p() As OleDbParameter = GetParams()
            ' When ExecuteSP reports failure, erMsg is left as ExecuteSP set it and SubID is not
            ' touched.
            If Not Globals.DT.ExecuteSP("[SaveAlertGatewaySub]", p, erMsg) Then Return False
            ' Only an unsaved object takes the output ID. For example, SubID 0 with @NewID
            ' returning 57 gives SubID 57, and the next Save sends @SubID 57. An object that
            ' already holds a positive SubID keeps it, whatever @NewID returns.
            If mSubID <= 0 Then mSubID = xNullFunctions.iNull(p(p.Length - 1).Value, 0, True)
        Catch ex As Exception
            ' Unlike a failed ExecuteSP, an exception hands back the full ToString text, stack
            ' trace included.
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function

#End Region

End Class
