' Represents a task status with a name, a description, and flags for completing, deleted and
' system, and saves it through the SaveTaskStatus stored procedure. An instance can be built from
' a DataRow, from an ID and name pair, or empty. ToString yields the status name, so the object
' shows as its name wherever it is turned into text. Save builds its parameters with GetParams,
' which also sends the ID of the current global user, and when the status is new it adopts the key
' from the trailing @NewID output.
Imports System.Data.OleDb
Imports SharedObjects
Imports AlmeVo


Public Class TaskStatus
    Private mTaskStatusID As Integer = 0
    Private mStatusName As String = ""
    Private mStatusDesc As String = ""
    Private mIsCompleting As Boolean = False
    Private mIsDeleted As Boolean = False
    Private mIsSystem As Boolean = False

    Public Overrides Function ToString() As String
        Return mStatusName
    End Function

    Public Property ID() As Integer
        Get
            Return mTaskStatusID
        End Get
        Set(ByVal Value As Integer)
            mTaskStatusID = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mStatusName
        End Get
        Set(ByVal Value As String)
            mStatusName = Value
        End Set
    End Property

    Public Property Desc() As String
        Get
            Return mStatusDesc
        End Get
        Set(ByVal Value As String)
            mStatusDesc = Value
        End Set
    End Property

    Public Property IsCompleting() As Boolean
        Get
            Return mIsCompleting
        End Get
        Set(ByVal Value As Boolean)
            mIsCompleting = Value
        End Set
    End Property

    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal Value As Boolean)
            mIsDeleted = Value
        End Set
    End Property

    Public Property IsSystem() As Boolean
        Get
            Return mIsSystem
        End Get
        Set(ByVal Value As Boolean)
            mIsSystem = Value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only the ID and name are set here; the description stays empty and every flag stays False,
    ''' so saving such an instance writes those defaults.
    ''' </summary>
    Public Sub New(ByVal iStatusID As Integer, ByVal sName As String)
        mTaskStatusID = iStatusID
        mStatusName = sName
    End Sub


    Public Sub New(ByVal dr As DataRow)
        mTaskStatusID = xNullFunctions.iNull(dr("TaskStatusID"))
        mStatusName = xNullFunctions.sNull(dr("StatusName"))
        mStatusDesc = xNullFunctions.sNull(dr("StatusDesc"))
        mIsCompleting = xNullFunctions.bNull(dr("IsCompleting"))
        mIsDeleted = xNullFunctions.bNull(dr("IsDeleted"))
        mIsSystem = xNullFunctions.bNull(dr("IsSystem"))
    End Sub

    ''' <summary>
    ''' Returns False with erMsg filled when the procedure call fails or any exception is thrown,
    ''' and True otherwise. An mTaskStatusID of 0 marks a status not yet stored, and the first
    ''' successful save replaces it with the returned key.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim dat As New CaliberData.Data
            Dim arParms() As OleDbParameter
            arParms = GetParams()
            If Not dat.ExecuteSP("[SaveTaskStatus]", arParms, erMsg) Then
                Return False
            End If
            If mTaskStatusID = 0 Then
                mTaskStatusID = CType(xNullFunctions.iNull(arParms(arParms.Length - 1).Value), Integer)
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function GetParams() As OleDbParameter()
        Dim arParms As New ArrayList
        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, mTaskStatusID, "@TaskStatusID", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.VarChar, mStatusName, "@StatusName", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.VarChar, mStatusDesc, "@StatusDesc", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsCompleting, "@IsCompleting", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input))
        arParms.Add(BuildParam.BuildParam(OleDbType.Boolean, mIsSystem, "@IsSystem", ParameterDirection.Input))
        ' The user ID comes from SharedObjects.Globals.gUsr rather than from this object, so a
        ' user must be set there before Save runs. Because GetParams is called inside Save's Try
        ' block, a failure on this line comes back as a False result carrying the exception
        ' message.
        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
        ' This entry must stay last, because Save reads the new ID from arParms(arParms.Length -
        ' 1).
        arParms.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return arParms.ToArray(GetType(OleDbParameter))
    End Function

End Class
