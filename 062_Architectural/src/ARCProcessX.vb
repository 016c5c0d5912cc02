' Holds one process with its stages and linked submission type IDs, and loads and saves them
' through the DT data helper. A process is built empty, from a name, or from a DataRow with
' ProcessID and Name. Its Stages and SubmissionTypes lists start empty and are filled only by
' LoadStages and LoadSubmissionTypes. Save writes the process row first, because a new process
' gets its ID from the stored procedure's output and that ID is then handed to new stages and to
' the link rows. Delete only flags the process row and leaves stages and links as they are.
Imports AlmeVo
Imports SharedObjects

Public Class ARCProcessX
  Private mProcessID As Integer
  Private mName As String
  ''' <summary>
  ''' Submission type IDs linked to this process. Save rewrites the client-0 links from exactly this
  ''' list, so a duplicate ID here becomes a duplicate row.
  ''' </summary>
  Private mSubmissionTypes As List(Of Integer)
  ''' <summary>
  ''' Each Stage carries its own State, which Save uses to decide whether to save, delete or skip
  ''' it.
  ''' </summary>
  Private mStages As List(Of Stage)

  Public Property ProcessID As Integer
    Get
      Return mProcessID
    End Get
    Set(ByVal value As Integer)
      mProcessID = value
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

  Public Property SubmissionTypes As List(Of Integer)
    Get
      Return mSubmissionTypes
    End Get
    Set(ByVal value As List(Of Integer))
      mSubmissionTypes = value
    End Set
  End Property

  Public Property Stages As List(Of Stage)
    Get
      Return mStages
    End Get
    Set(ByVal value As List(Of Stage))
      mStages = value
    End Set
  End Property

  ''' <summary>
  ''' Returns the name, so the object shows its name wherever it is turned into text.
  ''' </summary>
  Public Overrides Function ToString() As String
    Return mName
  End Function

  ''' <summary>
  ''' Every constructor creates both lists, so Stages and SubmissionTypes are not Nothing unless a
  ''' caller assigns Nothing through a setter.
  ''' </summary>
  Public Sub New()
    mSubmissionTypes = New List(Of Integer)
    mStages = New List(Of Stage)
  End Sub

  ''' <summary>
  ''' Reads only ProcessID and Name from the row; stages and submission types stay empty until the
  ''' Load methods run.
  ''' </summary>
  Public Sub New(dr As DataRow)
    mSubmissionTypes = New List(Of Integer)
    mStages = New List(Of Stage)
    mProcessID = xNullFunctions.iNull(dr("ProcessID"), 0, True)
    mName = xNullFunctions.sNull(dr("Name"), 0, True)
  End Sub

  Public Sub New(name As String)
    mSubmissionTypes = New List(Of Integer)
    mStages = New List(Of Stage)
    mName = name
  End Sub

  ''' <summary>
  ''' Replaces the list with the links for this process and the given client, and the default
  ''' ClientID 0 matches the rows Save writes. If the query fails, the list is left empty and the
  ''' error text is dropped.
  ''' </summary>
  Public Sub LoadSubmissionTypes(Optional ClientID As Integer = 0)
    Dim ds As DataSet = New DataSet
    Dim eMsg As String = ""
    Dim sql As String = ""

    mSubmissionTypes.Clear()
    sql = "SELECT SubmissionTypeID FROM ARC_LinkProcessToSubmissionType WHERE ProcessID = " & xNullFunctions.iNull(mProcessID, 1, True) & " AND ClientID = " & xNullFunctions.iNull(ClientID, 1, True)

    If DT.SelectFill(sql, "ST", ds, eMsg) Then
      For Each dr As DataRow In ds.Tables("ST").Rows
        mSubmissionTypes.Add(xNullFunctions.iNull(dr("SubmissionTypeID"), 0, True))
      Next
    End If
  End Sub

  ''' <summary>
  ''' A process with an ID of 0 or less is not queried, so its Stages list ends up empty. Otherwise
  ''' each returned row becomes a Stage.
  ''' </summary>
  Public Sub LoadStages()
    Dim ds As DataSet = New DataSet
    Dim eMsg As String = ""
    Dim sql As String = ""

    mStages.Clear()

    If mProcessID > 0 Then
      sql = "EXEC ARC_LoadStagesForProcess " & xNullFunctions.iNull(mProcessID, 1, True)

      If DT.SelectFill(sql, "Stages", ds, eMsg) Then
        For Each dr As DataRow In ds.Tables("Stages").Rows
          mStages.Add(New Stage(dr))
        Next
      End If
    End If
  End Sub

  Private Function LoadDBParams() As OleDb.OleDbParameter()
    Dim list As ArrayList = New ArrayList From {
      BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 50),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
      BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
    }
    Return list.ToArray(GetType(OleDb.OleDbParameter))
  End Function

  Public Function Save(ByRef eMsg As String) As Boolean
    Dim sql As String = ""
    Dim sp As OleDb.OleDbParameter() = LoadDBParams()

    If Not DT.ExecuteSP("ARC_SaveProcess", sp, eMsg) Then
      MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
      Save = False
    Else
      ' Only a process without an ID takes the generated one; an existing ID is kept. Example: ID
      ' 0 before the call and @NewID returned as 42 gives ProcessID 42.
      If mProcessID <= 0 Then mProcessID = xNullFunctions.iNull(sp(sp.Length - 1).Value, 0, True)

      Dim removed As New List(Of Stage)

      For Each st As Stage In mStages
        Select Case st.State
          Case Enums.ObjectStates.NEW_, Enums.ObjectStates.MODIFIED
            ' New stages get the process ID here, which is why the process row is saved before any
            ' stage.
            If st.State = Enums.ObjectStates.NEW_ Then st.ProcessID = mProcessID
            ' A failed stage save returns False at once, so this call skips the later stages, the
            ' removals below and the link rewrite.
            If Not st.Save(eMsg) Then Return False
          Case Enums.ObjectStates.DELETED
            st.Delete()
            ' Deleted stages are collected and removed after the loop, since removing from mStages
            ' inside its own For Each would raise an exception.
            removed.Add(st)
          Case Enums.ObjectStates.UNCHANGED
            ' Do nothing
        End Select
      Next

      For Each st As Stage In removed
        mStages.Remove(st)
      Next

      ' Clears all client-0 links first, then inserts one row per entry, so the stored links match
      ' mSubmissionTypes afterwards. An empty list leaves no client-0 links.
      sql = "DELETE FROM ARC_LinkProcessToSubmissionType WHERE ProcessID = " & xNullFunctions.iNull(mProcessID, 1, True) & " AND ClientID = 0"
      If Not DT.ExecuteSQL(sql, eMsg, Nothing) Then
        MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
        Return False
      End If

      For Each t As Integer In mSubmissionTypes
        sql = "INSERT INTO ARC_LinkProcessToSubmissionType (ProcessID, ClientID, SubmissionTypeID) VALUES (" & xNullFunctions.iNull(mProcessID, 1, True) & ", 0, " & xNullFunctions.iNull(t, 1, True) & ")"
        If Not DT.ExecuteSQL(sql, eMsg, Nothing) Then
          MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
          Return False
        End If
      Next

      Return True
    End If
  End Function

  Public Sub Delete()
    Dim eMsg, sql As String

    eMsg = ""
    sql = ""

    ' Flags the row as deleted and stamps the time and gUsr.RefID instead of removing it. Stage
    ' and link rows are not touched.
    sql = "UPDATE ARC_Processes SET IsDeleted = 1, LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " WHERE ProcessID = " & xNullFunctions.iNull(mProcessID, 1, True)
    DT.Update(sql, eMsg)
    If eMsg <> "" Then MsgBox(eMsg, MsgBoxStyle.Exclamation, "Delete Error")
  End Sub
End Class
