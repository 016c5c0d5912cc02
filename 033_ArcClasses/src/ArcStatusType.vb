' Holds one status definition: its ID, its kind (standard, approved or rejected), its text and a
' deleted flag. It loads from a data row or starts empty, and Save writes it through the
' SaveArcStatusType stored procedure. Save builds its parameters from the current fields, then
' takes the ID the procedure returns, so a new status gets its ID only after a successful save.
Imports Common_Objects.Globals
Imports AlmeVo
Imports BuildParam = AlmeVo.BuildParam
Imports System.Data.OleDb

Public Class ArcStatusType

    Public Enum ArcStatusTypes
        Standard = 0
        Approved = 1
        Rejected = 2
        ' The status form (062) names the same types these ways.
        StandardStatus = Standard
        ApprovalStatus = Approved
        RejectionStatus = Rejected
    End Enum

    Private mStatusID As Integer = 0
    Private mStatusType As ArcStatusTypes
    Private mStatusText As String = ""
    Private mIsDeleted As Boolean = False

    ''' <summary>
    ''' IsDeleted is not read from the row and stays False.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mStatusID = xNullFunctions.iNull(dr("StatusID"))
        ' The stored integer is taken as the enum without a range check, so a value such as 5 is
        ' kept as is.
        mStatusType = xNullFunctions.iNull(dr("StatusType"))
        mStatusText = xNullFunctions.sNull(dr("StatusText"))
    End Sub

    Public Sub New()

    End Sub

    Public Property StatusID() As Integer
        Get
            Return mStatusID
        End Get
        Set(value As Integer)
            mStatusID = value
        End Set
    End Property

    Public Property StatusType() As ArcStatusTypes
        Get
            Return mStatusType
        End Get
        Set(value As ArcStatusTypes)
            mStatusType = value
        End Set
    End Property

    Public Property StatusText() As String
        Get
            Return mStatusText
        End Get
        Set(value As String)
            mStatusText = value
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

    ''' <summary>
    ''' Returns False with erMsg set when the procedure fails or anything throws; the fields stay as
    ''' they were in that case.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim params() As OleDbParameter = LoadDBParams()
            If Not DT.ExecuteSP("[SaveArcStatusType]", params, erMsg) Then Return False
            ' The new ID is read from the last parameter, which relies on @NewID staying last in
            ' LoadDBParams.
            mStatusID = xNullFunctions.iNull(params(params.Length - 1).Value)
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' OleDb binds stored-procedure parameters by position, so this order must match the
    ''' procedure's own parameter order.
    ''' </summary>
    Private Function LoadDBParams() As OleDbParameter()
        Dim plArray As New ArrayList
        plArray.Add(BuildParam.BuildParam(OleDbType.Integer, mStatusID, "@StatusID", ParameterDirection.Input))
        plArray.Add(BuildParam.BuildParam(OleDbType.Integer, mStatusType, "@StatusType", ParameterDirection.Input))
        plArray.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mStatusText, "@StatusText", ParameterDirection.Input))
        plArray.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input))
        ' The saving user is the globally logged-in user, not a field of this object.
        plArray.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
        plArray.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return plArray.ToArray(GetType(System.Data.OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' String conversion shows only the status text, which is empty for an unsaved new instance.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mStatusText
    End Function

End Class
