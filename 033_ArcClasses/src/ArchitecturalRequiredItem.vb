' Holds one required item of an architectural stage and process, which is either a base item or a
' client-specific override of one, and saves it through stored procedures. An instance is filled
' from a DataRow or from client, stage and process IDs, edited through its properties, and then
' saved with Save. Save uses the override procedure when OverrideID is non-zero and the base
' procedure otherwise. It builds each parameter list from the current fields and writes the
' returned output ID back into OverrideID or RequiredItemID.
Imports AlmeVo.BuildParam
Imports xNullFunctions = AlmeVo.xNullFunctions

Public Class ArchitecturalRequiredItem
    ''' <summary>
    ''' All IDs start at 0, and an OverrideID of 0 is what makes Save treat the item as a base item
    ''' rather than an override.
    ''' </summary>
    Private mID As Integer = 0, mStageID As Integer = 0, mProcessID As Integer = 0, mText As String = "", mClientID As Integer = 0, mIsDeleted As Boolean = False, mOverrideID As Integer = 0, mExcluded As Boolean = False, mClientBased As Boolean = False
    Private mChanged As Boolean = False
#Region "Constructors/Destructors"
    ''' <summary>
    ''' The override fields are read only when the row's table has an OverrideID column, and such a
    ''' table must also have Excluded and ClientBased columns, because the DataRow indexer throws
    ''' for a missing column name. RequiredItemID, StageID, ProcessID, ClientID and ItemText are
    ''' needed in every row.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        If dr.Table.Columns.Contains("OverrideID") Then
            mOverrideID = xNullFunctions.iNull(dr("OverrideID"), 0, True)
            mExcluded = xNullFunctions.bNull(dr("Excluded"), 0, True)
            mClientBased = xNullFunctions.bNull(dr("ClientBased"), 0, True)
        End If
        mID = xNullFunctions.iNull(dr("RequiredItemID"), 0, True)
        mStageID = xNullFunctions.iNull(dr("StageID"), 0, True)
        mProcessID = xNullFunctions.iNull(dr("ProcessID"), 0, True)
        mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
        mText = xNullFunctions.sNull(dr("ItemText"), 0, True)

    End Sub
    Public Sub New(iClientID As Integer, iStageID As Integer, iProcessID As Integer)
        mClientID = iClientID
        mStageID = iStageID
        mProcessID = iProcessID
    End Sub
    Public Sub New()
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' No setter in this class sets this flag; callers set it when they edit the item, and Save
    ''' clears it only on success.
    ''' </summary>
    Public Property Changed As Boolean
        Get
            Return mChanged
        End Get
        Set(value As Boolean)
            mChanged = value
        End Set
    End Property
    Public Property RequiredItemID As Integer
        Get
            Return mID
        End Get
        Set(value As Integer)
            mID = value
        End Set
    End Property
    Public Property ClientBased As Boolean
        Get
            Return mClientBased
        End Get
        Set(value As Boolean)
            mClientBased = value
        End Set
    End Property
    Public Property Excluded As Boolean
        Get
            Return mExcluded
        End Get
        Set(value As Boolean)
            mExcluded = value
        End Set
    End Property
    Public Property OverrideID As Integer
        Get
            Return mOverrideID
        End Get
        Set(value As Integer)
            mOverrideID = value
        End Set
    End Property
    Public Property StageID As Integer
        Get
            Return mStageID
        End Get
        Set(value As Integer)
            mStageID = value
        End Set
    End Property
    Public Property ProcessID As Integer
        Get
            Return mProcessID
        End Get
        Set(value As Integer)
            mProcessID = value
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
    Public Property Text As String

        Get
            Return mText
        End Get
        Set(value As String)
            mText = value
        End Set
    End Property
    Public Property IsDeleted As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(value As Boolean)
            mIsDeleted = value
        End Set
    End Property
#End Region
#Region "Methods"
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim pc As OleDb.OleDbParameter()
            If mOverrideID <> 0 Then
                pc = LoadOverrideDBParams()
                If Not Common_Objects.Globals.DT.ExecuteSP("[SaveClientArchitecturalRequiredItem]", pc, erMsg) Then Return False
                ' @NewID is the last entry built by LoadOverrideDBParams, so it is read by index,
                ' and adding a parameter after it would make this read the wrong value.
                mOverrideID = xNullFunctions.iNull(pc(pc.Length - 1).Value, 0, True)
                ' Changed is cleared after a successful save, on either branch.
                mChanged = False
                Return True
            Else
                pc = LoadDBParams()
                If Not Common_Objects.Globals.DT.ExecuteSP("SaveArchitecturalRequiredItem", pc, erMsg) Then Return False
                ' The same index rule holds for LoadDBParams, where @NewID must stay last.
                mID = xNullFunctions.iNull(pc(pc.Length - 1).Value, 0, True)
                mChanged = False
                Return True
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        ' Base item parameters include ProcessID but neither Excluded nor OverrideID, and the
        ' current user's RefID is sent as @UserID at the moment the list is built.
        Dim alParamList As New ArrayList From {BuildParam(OleDb.OleDbType.Integer, mID, "@RequiredItemID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.LongVarChar, mText, "@ItemText", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)}
        Return alParamList.ToArray(GetType(OleDb.OleDbParameter))
    End Function
    Private Function LoadOverrideDBParams() As OleDb.OleDbParameter()
        ' Override parameters add OverrideID and Excluded and drop ProcessID, while ClientBased is
        ' sent by neither list.
        Dim alParamList As New ArrayList From {BuildParam(OleDb.OleDbType.Integer, mOverrideID, "@OverrideID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, mID, "@RequiredItemID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.LongVarChar, mText, "@ItemText", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Boolean, mExcluded, "@Excluded", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0), BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)}
        Return alParamList.ToArray(GetType(OleDb.OleDbParameter))
    End Function
#End Region
End Class
