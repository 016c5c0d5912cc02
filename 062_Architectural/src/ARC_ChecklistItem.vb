' Represents one checklist item tied to a stage, process, client and submission type, with a State
' flag for change tracking. An item built in code starts as NEW_. An item read from a DataRow
' takes its fields from the row's columns and leaves State at the enum's default value. Save sends
' every field plus gUsr.RefID to a stored procedure, takes the generated ID for an item without
' one, and marks the item UNCHANGED. Delete flags the stored row as deleted instead of removing
' it.
Imports AlmeVo
Imports SharedObjects

Public Class ARC_ChecklistItem
  Private mChecklistItemID As Integer
  Private mStageID As Integer
  Private mProcessID As Integer
  Private mClientID As Integer
  Private mSubmissionTypeID As Integer
  Private mName As String
  Private mDescription As String
  Private mResponsibleParty As Enums.ARC_ResponsibleParties
  Private mRequirementType As Enums.ARC_RequirementTypes
  ''' <summary>
  ''' Change-tracking flag. Save resets it to UNCHANGED on success, while Delete and the other
  ''' property setters never change it, so callers must set MODIFIED or DELETED themselves.
  ''' </summary>
  Private mState As Enums.ObjectStates

  Public Property ChecklistItemID As Integer
    Get
      Return mChecklistItemID
    End Get
    Set(ByVal value As Integer)
      mChecklistItemID = value
    End Set
  End Property

  Public Property StageID As Integer
    Get
      Return mStageID
    End Get
    Set(ByVal value As Integer)
      mStageID = value
    End Set
  End Property

  Public Property ProcessID As Integer
    Get
      Return mProcessID
    End Get
    Set(ByVal value As Integer)
      mProcessID = value
    End Set
  End Property

  Public Property ClientID As Integer
    Get
      Return mClientID
    End Get
    Set(ByVal value As Integer)
      mClientID = value
    End Set
  End Property

  Public Property SubmissionTypeID As Integer
    Get
      Return mSubmissionTypeID
    End Get
    Set(ByVal value As Integer)
      mSubmissionTypeID = value
    End Set
  End Property

  Public Property Name As String
    Get
      Return mName
    End Get
    Set(ByVal value As String)
      mName = value
    End Set
  End Property

  Public Property Description As String
    Get
      Return mDescription
    End Get
    Set(ByVal value As String)
      mDescription = value
    End Set
  End Property

  Public Property ResponsibleParty As Enums.ARC_ResponsibleParties
    Get
      Return mResponsibleParty
    End Get
    Set(ByVal value As Enums.ARC_ResponsibleParties)
      mResponsibleParty = value
    End Set
  End Property

  Public Property RequirementType As Enums.ARC_RequirementTypes
    Get
      Return mRequirementType
    End Get
    Set(ByVal value As Enums.ARC_RequirementTypes)
      mRequirementType = value
    End Set
  End Property

  Public Property State As Enums.ObjectStates
    Get
      Return mState
    End Get
    Set(ByVal value As Enums.ObjectStates)
      mState = value
    End Set
  End Property

  ''' <summary>
  ''' Returns Name, so the item shows its name when turned into text.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return mName
  End Function

  ''' <summary>
  ''' Marks an item built in code as NEW_; it stays so until a Save succeeds or a caller changes
  ''' State.
  ''' </summary>
  Public Sub New()
    mState = Enums.ObjectStates.NEW_
  End Sub

  ''' <summary>
  ''' Unlike the parameterless constructor, this one does not set mState, so an item read from the
  ''' database keeps the enum's default value. ResponsibleParty and RequirementType are read as
  ''' integers and stored as enum values, so numbers outside the defined members are kept as they
  ''' are.
  ''' </summary>
  Public Sub New(dr As DataRow)
    mChecklistItemID = xNullFunctions.iNull(dr("ChecklistItemID"), 0, True)
    mStageID = xNullFunctions.iNull(dr("StageID"), 0, True)
    mProcessID = xNullFunctions.iNull(dr("ProcessID"), 0, True)
    mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
    mSubmissionTypeID = xNullFunctions.iNull(dr("SubmissionTypeID"), 0, True)
    mName = xNullFunctions.sNull(dr("Name"), 0, True)
    mDescription = xNullFunctions.sNull(dr("Description"), 0, True)
    mResponsibleParty = xNullFunctions.iNull(dr("ResponsibleParty"), 0, True)
    mRequirementType = xNullFunctions.iNull(dr("RequirementType"), 0, True)
  End Sub

  Private Function LoadDBParams() As OleDb.OleDbParameter()
    Dim list As ArrayList = New ArrayList From {
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mChecklistItemID, "@ChecklistItemID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mSubmissionTypeID, "@SubmissionTypeID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 200),
      BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mDescription, "@Description", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mResponsibleParty, "@ResponsibleParty", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mRequirementType, "@RequirementType", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
    }
    Return list.ToArray(GetType(OleDb.OleDbParameter))
  End Function

  Public Function Save(ByRef eMsg As String) As Boolean
    Dim sp As OleDb.OleDbParameter() = LoadDBParams()

    If Not DT.ExecuteSP("ARC_SaveStageChecklistItem", sp, eMsg) Then
      MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
      Save = False
    Else
      ' An item with an ID of 0 or less takes the generated ID from @NewID; an existing ID is
      ' never overwritten.
      If mChecklistItemID <= 0 Then mChecklistItemID = xNullFunctions.iNull(sp(sp.Length - 1).Value, 0, True)
      ' State becomes UNCHANGED only after a successful call. On failure it stays as it was, so
      ' the item can be saved again.
      mState = Enums.ObjectStates.UNCHANGED

      Save = True
    End If
  End Function

  ''' <summary>
  ''' Uses the stored ChecklistItemID and leaves State as it is, so the object still reports its
  ''' earlier state after the row is flagged.
  ''' </summary>
  Public Sub Delete()
    Dim eMsg, sql As String

    eMsg = ""
    sql = ""

    ' Soft delete: sets IsDeleted and records the time and gUsr.RefID as the modifier.
    sql = "UPDATE ARC_ChecklistItems SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE ChecklistItemID = " & xNullFunctions.iNull(mChecklistItemID, 1, True)
    ' Any error text from DT.Update is shown in a message box.
    DT.Update(sql, eMsg)
    If eMsg <> "" Then MsgBox(eMsg, MsgBoxStyle.Exclamation, "Delete Error")
  End Sub
End Class
