' Holds one workflow action in memory, filled either from explicit values or from a DataRow, and
' writes it through the SaveWorkFlowAction stored procedure. LoadDBParameters turns the fields
' into an ordered OleDb parameter array that ends with an output parameter. Save runs the
' procedure with that array and, for a new record, reads the generated ID back from that last
' parameter. The current user's RefID from a shared global is added to every save, so that global
' must be set before Save is called.
Imports AlmeVo

''' <summary>
''' One workflow step recorded against an item, saved through SaveWorkFlowAction.
''' </summary>
Public Class WorkFlowAction

#Region " Attributes & Properties "
    Private mActionID As Integer
    Public Property ActionID() As Integer
        Get
            Return mActionID
        End Get
        Set(ByVal Value As Integer)
            mActionID = Value
        End Set
    End Property

    Private mItemType As AlmeVo.Enums.WorkFlowItemTypes
    Public Property ItemType() As AlmeVo.Enums.WorkFlowItemTypes
        Get
            Return mItemType
        End Get
        Set(ByVal Value As AlmeVo.Enums.WorkFlowItemTypes)
            mItemType = Value
        End Set
    End Property

    Private mItemID As Integer
    Public Property ItemID() As Integer
        Get
            Return mItemID
        End Get
        Set(ByVal Value As Integer)
            mItemID = Value
        End Set
    End Property

    Private mActionType As AlmeVo.Enums.WorkFlowActionTypes
    Public Property ActionType() As AlmeVo.Enums.WorkFlowActionTypes
        Get
            Return mActionType
        End Get
        Set(ByVal Value As AlmeVo.Enums.WorkFlowActionTypes)
            mActionType = Value
        End Set
    End Property

    Private mActionDate As DateTime
    Public Property ActionDate() As Date
        Get
            Return mActionDate
        End Get
        Set(ByVal Value As Date)
            mActionDate = Value
        End Set
    End Property

    Private mPersonType As PersonTypes
    Public Property PersonType() As PersonTypes
        Get
            Return mPersonType
        End Get
        Set(ByVal Value As PersonTypes)
            mPersonType = Value
        End Set
    End Property

    Private mPersonID As Integer
    Public Property PersonID() As Integer
        Get
            Return mPersonID
        End Get
        Set(ByVal Value As Integer)
            mPersonID = Value
        End Set
    End Property

    Private mNotes As String = ""
    Public Property Notes() As String
        Get
            Return mNotes
        End Get
        Set(ByVal Value As String)
            mNotes = Value
        End Set
    End Property

    Private mGLTransactionID As Integer
    Public Property GLTransactionID() As Integer
        Get
            Return mGLTransactionID
        End Get
        Set(ByVal Value As Integer)
            mGLTransactionID = Value
        End Set
    End Property

    Private mLineItemID As Integer
    Public Property LineItemID() As Integer
        Get
            Return mLineItemID
        End Get
        Set(ByVal Value As Integer)
            mLineItemID = Value
        End Set
    End Property

#End Region

#Region " Public Enums "
    ''' <summary>
    ''' These values are stored as integers in PersonType: Employee is 0 and Vendor is 3. Inserting
    ''' or reordering members changes what saved rows mean.
    ''' </summary>
    Public Enum PersonTypes
        Employee = 0
        ClientContact
        Contact
        Vendor
    End Enum
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its default: IDs 0, ActionDate at Date.MinValue, PersonType Employee
    ''' (0), Notes empty, so Save treats the object as new.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' ActionID starts at 0, so Save treats the object as new and takes the returned ID. perType is
    ''' an Integer and is assigned straight to the enum.
    ''' </summary>
    Public Sub New(ByVal itmType As AlmeVo.Enums.WorkFlowItemTypes, ByVal itmID As Integer, ByVal actType As AlmeVo.Enums.WorkFlowActionTypes, ByVal actDate As DateTime, ByVal perType As Integer, ByVal perID As Integer, ByVal n As String, ByVal glID As Integer, ByVal lineItemID As Integer)
        mActionID = 0
        mItemType = itmType
        mItemID = itmID
        mActionType = actType
        mActionDate = actDate
        ' No range check is made here: 3 becomes Vendor, but a number such as 7 is kept as an enum
        ' value with no named member.
        mPersonType = perType
        mPersonID = perID
        mNotes = n
        mGLTransactionID = glID
        mLineItemID = lineItemID
    End Sub

    Public Sub New(ByVal dr As DataRow)
        ' Each column is read by name, so the row must contain all ten columns or the DataRow
        ' indexer throws an ArgumentException; integer columns are assigned to the enum fields the
        ' same way as in the other constructor.
        mActionID = xNullFunctions.iNull(dr("ActionID"))
        mItemType = xNullFunctions.iNull(dr("ItemType"))
        mItemID = xNullFunctions.iNull(dr("ItemID"))
        mActionType = xNullFunctions.iNull(dr("ActionType"))
        mActionDate = xNullFunctions.dNull(dr("ActionDate"))
        mPersonType = xNullFunctions.iNull(dr("PersonType"))
        mPersonID = xNullFunctions.iNull(dr("PersonID"))
        mNotes = xNullFunctions.sNull(dr("Notes"))
        mGLTransactionID = xNullFunctions.iNull(dr("GLTransactionID"))
        mLineItemID = xNullFunctions.iNull(dr("LineItemID"))
    End Sub
#End Region

#Region " DB Action "
    Private Function LoadDBParameters() As OleDb.OleDbParameter()
        Dim myParams As OleDb.OleDbParameter() = New ArrayList() From {
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, mActionID, "@ActionID"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, mItemType, "@ItemType"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, mItemID, "@ItemID"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, mActionType, "@ActionType"),
                        BuildParam.BuildParam(OleDb.OleDbType.Date, mActionDate, "@ActionDate"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, mPersonType, "@PersonType"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, mPersonID, "@PersonID"),
                        BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mNotes, "@Notes"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, mGLTransactionID, "@GLTransactionID"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, mLineItemID, "@LineItemID"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID"),
                        BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output)
                    }.ToArray(GetType(OleDb.OleDbParameter))
        Return myParams
    End Function

    ''' <summary>
    ''' Unlike the other classes, this takes the data object as an argument. On failure it shows
    ''' eMsg in a message box before returning False.
    ''' </summary>
    Public Function Save(ByRef DT As CaliberData.Data, ByRef eMsg As String) As Boolean
        ' A new array is built on each call, so an output value from an earlier save is never read
        ' back by mistake.
        Dim myParams As OleDb.OleDbParameter() = LoadDBParameters()

        ' eMsg is passed on ByRef, so whatever text it holds after the call is both shown in the
        ' message box and left for the caller to read.
        If Not DT.ExecuteSP("SaveWorkFlowAction", myParams, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False

        Else
            ' An action that already has a positive ID keeps it. Only a new action (ID 0 or less)
            ' takes the value from the last parameter.
            If mActionID <= 0 Then
                ' Example: a new action with ActionID 0 is saved and the procedure sets @NewID to
                ' 57; myParams(11).Value is 57, so ActionID becomes 57. A later Save then sends 57
                ' as @ActionID and keeps that ID.
                mActionID = xNullFunctions.iNull(myParams(myParams.Length - 1).Value)
            End If
        End If
        Return True
    End Function


#End Region

End Class
