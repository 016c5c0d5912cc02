' Represents one report as it is assigned to a client, and saves that assignment through the
' SaveClient_Report stored procedure. BuildParams packs the fields into OLE DB parameters, and
' Save runs the procedure with them. Save then copies the procedure's @NewID output back into the
' shared record ID. CreateDGVRArray gives a row of values, and CompareTo sorts reports by
' DisplayOrder, falling back to Name when both orders are zero.
Imports AlmeVo.BuildParam
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals

Public Class ReportObj
    Implements IComparable

    Private mName As String = ""
    Private mDesc As String = ""
    Private mReportID As Integer = 0
    ''' <summary>
    ''' Both constructors assign this field, so the True default is replaced on every construction.
    ''' </summary>
    Private mDisabled As Boolean = True
    ''' <summary>
    ''' Record ID shared by the ClientReportSettingID and ID properties, so setting either one
    ''' changes both; Save overwrites it with the procedure's output.
    ''' </summary>
    Private mID As Integer = 0
    Private mClientID As Integer = 0
    Private mDisplayOrder As Integer = 0
    Private mIsDeleted As Boolean = False
    Private mTag As Object = Nothing

    Public Sub New(iReportID As Integer, sName As String, sDesc As String, bDisabled As Boolean, iClientID As Integer)
        mName = sName
        mDesc = sDesc
        mReportID = iReportID
        mDisabled = bDisabled
        mClientID = iClientID
    End Sub

    ''' <summary>
    ''' Leaves ClientID and DisplayOrder at 0 and marks the report as enabled.
    ''' </summary>
    Public Sub New(iReportID As Integer, sName As String, sDesc As String)
        mName = sName
        mDesc = sDesc
        mReportID = iReportID
        mDisabled = False
    End Sub

    Public Property Tag() As Object
        Get
            Return mTag
        End Get
        Set(ByVal value As Object)
            mTag = value
        End Set
    End Property

    Public Property ClientReportSettingID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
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

    Public Property DisplayOrder() As Integer
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal value As Integer)
            mDisplayOrder = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return mDesc
        End Get
        Set(ByVal value As String)
            mDesc = value
        End Set
    End Property

    Public Property ReportID() As Integer
        Get
            Return mReportID
        End Get
        Set(ByVal value As Integer)
            mReportID = value
        End Set
    End Property

    Public Property Disabled() As Boolean
        Get
            Return mDisabled
        End Get
        Set(ByVal value As Boolean)
            mDisabled = value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property


    ''' <summary>
    ''' Holds the enabled state (the inverse of Disabled), then Name, then Description, in that
    ''' order.
    ''' </summary>
    Public Function CreateDGVRArray() As Object()
        Dim aryList As New ArrayList
        aryList.Add(Not mDisabled)
        aryList.Add(mName)
        aryList.Add(mDesc)
        Return aryList.ToArray(GetType(Object))
    End Function

    Private Function BuildParams() As OleDb.OleDbParameter()
        Dim sPars As New ArrayList
        sPars.Add(BuildParam(OleDb.OleDbType.Integer, mID, "@ID", ParameterDirection.Input, 0))
        sPars.Add(BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
        sPars.Add(BuildParam(OleDb.OleDbType.Integer, mReportID, "@ReportID", ParameterDirection.Input, 0))
        sPars.Add(BuildParam(OleDb.OleDbType.Boolean, mDisabled, "@Disabled", ParameterDirection.Input, 0))
        sPars.Add(BuildParam(OleDb.OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input, 0))
        sPars.Add(BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
        sPars.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        sPars.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
        Return sPars.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim sPars() As OleDb.OleDbParameter = BuildParams()
            ' If ExecuteSP returns False, Save exits at once and leaves mID unchanged.
            If Not DT.ExecuteSP("[SaveClient_Report]", sPars, erMsg) Then Return False
            ' Reads @NewID, the last parameter, through iNull and stores it as this object's ID,
            ' so a later Save sends the returned ID.
            mID = iNull(sPars(sPars.Length - 1).Value, 0, True)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Works for ReportObj only; any other non-null type fails in CType with InvalidCastException.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer _
    Implements IComparable.CompareTo
        If Not obj Is Nothing Then
            Dim otherRPO As ReportObj = CType(obj, ReportObj)

            ' Names decide the order only when both orders are zero. Otherwise a zero order is
            ' compared as a number, so order 0 sorts before order 3 and gives -1.
            If otherRPO.DisplayOrder = 0 And DisplayOrder = 0 Then
                Return String.Compare(Name, otherRPO.Name)
            Else
                If DisplayOrder > otherRPO.DisplayOrder Then
                    Return 1
                ElseIf DisplayOrder < otherRPO.DisplayOrder Then
                    Return -1
                Else
                    Return 0
                End If
            End If
        Else
            ' A null comparand always ranks below this instance.
            Return 1
        End If
    End Function
End Class
