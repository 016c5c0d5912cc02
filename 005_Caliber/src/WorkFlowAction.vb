' Records one workflow action against an item and persists it through the SaveWorkFlowAction
' stored procedure. The eight-argument constructor fills the fields and saves at once. The DataRow
' constructor loads a stored row without saving, and the empty constructor leaves defaults for the
' caller to set before calling Save. Save sends every field plus the current user's RefID and an
' output parameter, all built by LoadDBParameters. On success it copies the new ID back into
' ActionID when the action had none.
Imports System.Data.OleDb
Imports AlmeVo

Public Class WorkFlowAction

    Private mActionID As Integer = 0
    Private mItemType As Enums.WorkFlowItemTypes
    Private mItemID As Integer = 0
    Private mActionType As Enums.WorkFlowActionTypes
    Private mActionDate As Date
    Private mPersonType As Integer = 0
    Private mPersonID As Integer = 0
    Private mNotes As String = ""
    Private mGLTransactionID As Integer = 0

    Public Property ActionID() As Integer
        Get
            Return mActionID
        End Get
        Set(ByVal Value As Integer)
            mActionID = Value
        End Set
    End Property
    Public Property ItemType() As Enums.WorkFlowItemTypes
        Get
            Return mItemType
        End Get
        Set(ByVal Value As Enums.WorkFlowItemTypes)
            mItemType = Value
        End Set
    End Property
    Public Property ItemID() As Integer
        Get
            Return mItemID
        End Get
        Set(ByVal Value As Integer)
            mItemID = Value
        End Set
    End Property
    Public Property ActionType() As Enums.WorkFlowActionTypes
        Get
            Return mActionType
        End Get
        Set(ByVal Value As Enums.WorkFlowActionTypes)
            mActionType = Value
        End Set
    End Property
    Public Property ActionDate() As Date
        Get
            Return mActionDate
        End Get
        Set(ByVal Value As Date)
            mActionDate = Value
        End Set
    End Property
    Public Property PersonType() As Integer
        Get
            Return mPersonType
        End Get
        Set(ByVal Value As Integer)
            mPersonType = Value
        End Set
    End Property
    Public Property PersonID() As Integer
        Get
            Return mPersonID
        End Get
        Set(ByVal Value As Integer)
            mPersonID = Value
        End Set
    End Property
    Public Property Notes() As String
        Get
            Return mNotes
        End Get
        Set(ByVal Value As String)
            mNotes = Value
        End Set
    End Property
    Public Property GLTransactionID() As Integer
        Get
            Return mGLTransactionID
        End Get
        Set(ByVal Value As Integer)
            mGLTransactionID = Value
        End Set
    End Property

    ' Constructors
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Constructing with this overload writes to the database as a side effect. Save's Boolean
    ''' result and eMsg are dropped, so a failed save only shows the message box and leaves ActionID
    ''' at 0.
    ''' </summary>
    Public Sub New(ByVal itmType As Enums.WorkFlowItemTypes, ByVal itmID As Integer, ByVal actType As Enums.WorkFlowActionTypes, ByVal actDate As Date,
                   ByVal perType As Integer, ByVal perID As Integer, ByVal n As String, ByVal glID As Integer)
        Dim eMsg As String = ""

        ' ActionID is forced to 0 so Save treats the action as new and takes the ID returned in
        ' @NewID.
        mActionID = 0
        mItemType = itmType
        mItemID = itmID
        mActionType = actType
        mActionDate = actDate

        mPersonType = perType
        mPersonID = perID

        mNotes = n
        mGLTransactionID = glID

        Save(eMsg)

    End Sub
    Public Sub New(ByVal dr As DataRow)
        mActionID = xNullFunctions.iNull(dr("ActionID"))
        ' The integer from the row is converted implicitly to the enum type, so any number is
        ' accepted even when no member matches it.
        mItemType = xNullFunctions.iNull(dr("ItemType"))
        mItemID = xNullFunctions.iNull(dr("ItemID"))
        mActionType = xNullFunctions.iNull(dr("ActionType"))
        mActionDate = xNullFunctions.dNull(dr("ActionDate"))

        mPersonType = xNullFunctions.iNull(dr("PersonType"))
        mPersonID = xNullFunctions.iNull(dr("PersonID"))

        mNotes = xNullFunctions.sNull(dr("Notes"))

        mGLTransactionID = xNullFunctions.iNull(dr("GLTransactionID"))

    End Sub

    Private Function LoadDBParameters() As OleDbParameter()
        Dim iArList As New ArrayList()

        iArList.Add(BuildParam.BuildParam(OleDbType.Integer, mActionID, "@ActionID"))
        iArList.Add(BuildParam.BuildParam(OleDbType.Integer, mItemType, "@ItemType"))
        iArList.Add(BuildParam.BuildParam(OleDbType.Integer, mItemID, "@ItemID"))
        iArList.Add(BuildParam.BuildParam(OleDbType.Integer, mActionType, "@ActionType"))
        iArList.Add(BuildParam.BuildParam(OleDbType.Date, mActionDate, "@ActionDate"))

        iArList.Add(BuildParam.BuildParam(OleDbType.Integer, mPersonType, "@PersonType"))
        iArList.Add(BuildParam.BuildParam(OleDbType.Integer, mPersonID, "@PersonID"))

        iArList.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mNotes, "@Notes"))
        iArList.Add(BuildParam.BuildParam(OleDbType.Integer, mGLTransactionID, "@GLTransactionID"))

        ' The user is read from SharedObjects.Globals.gUsr.RefID at call time rather than from a
        ' field, so saving the same action after that global changes sends a different @UserID.
        iArList.Add(BuildParam.BuildParam(OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"))
        ' Sent as 0 with Output direction; its Value after execution is the only source of a new
        ' ActionID.
        iArList.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return iArList.ToArray(GetType(OleDbParameter))
    End Function
    Public Function Save(ByRef eMsg As String) As Boolean
        Const cProc As String = "Save"
        Dim iParms As OleDbParameter() = LoadDBParameters()
        Dim I As Integer
        ' On failure the message is shown in a modal box and also left in the ByRef eMsg, and no
        ' fields are changed.
        If Not DT.ExecuteSP("SaveWorkFlowAction", iParms, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If
        ' Only an unsaved action takes the returned ID. A new action saved with ActionID 0 that
        ' gets 57 back now has ActionID 57, and a later Save sends @ActionID 57 and keeps it
        ' whatever @NewID returns.
        If mActionID <= 0 Then
            mActionID = xNullFunctions.iNull(iParms(iParms.Length - 1).Value)
        End If
        Return True
    End Function

End Class
