' Holds one client's overrides of an architectural workflow stage and of a stage fee, and moves
' them to and from the database through stored procedures. A stage override is built from a data
' row or from an existing ArchitecturalStage. Its fees, documents, required items, template IDs
' and templates are loaded only on the first read of each property, by the matching Load method,
' which runs a procedure with the stage ID and then the client ID. Both classes save through an
' ordered OleDb parameter array whose last entry is the @NewID output, and they adopt that value
' as OverrideID only while it is still 0.
Imports AlmeVo
Imports Common_Objects
Imports SharedObjects

Public Class ArchitecturalStageOverride

#Region "Private Members"
  Private mOverrideID As Integer = 0
  Private mClientID As Integer = 0      ' caliber.client
  Private mProcessID As Integer = 0     ' caliber.arc_stage
  Private mStageID As Integer = 0       ' caliber.arc_standurdstage
  Private mStageName As String = ""     ' caliber.arc_standurdstage
  Private mStageCode As String = ""     ' caliber.arc_standurdstage
  ''' <summary>
  ''' Defaults to 1 here, but the DataRow constructor passes 0 as the fallback, so a null Duration
  ''' column gives 0.
  ''' </summary>
  Private mNumberofDays As Integer = 1  ' catch duration for each stage
  Private mAutoAdvance As Boolean = False ' auto advance to next stage (when no fees are found and templates dont need to be completed)
  Private mAutoReject As Boolean = False  ' auto reject workflow (when we setup a stage for auto reject)
  Private mAutoApprove As Boolean = False ' auto approval workflow
  Private mDisplayOrder As Integer = 0    ' determine which stage comes before what 
  Private mbExcluded As Boolean = False   ' exluded from process
  Private mIsDeleted As Boolean = False ' deleted by user
  ''' <summary>
  ''' These lists stay Nothing until the matching property is first read, and that read triggers the
  ''' database load.
  ''' </summary>
  Private mFees As ArrayList ' fees
  Private mArcFeeOverrides As ArrayList
  Private mArchitecturalDocs As ArrayList
  Private mRequiredItems As ArrayList
  ''' <summary>
  ''' Holds only integer template IDs, and only those from rows not marked Excluded; the Templates
  ''' list holds full objects instead.
  ''' </summary>
  Private mTemplateIDs As ArrayList
  Private mTemplates As ArrayList 'list of all templates overridden /not overridden
#End Region

#Region "Constructors"
  ''' <summary>
  ''' Sets only the client and stage, so OverrideID stays 0 and the first Save will take the new ID
  ''' returned by the procedure.
  ''' </summary>
  Public Sub New(iClientID As Integer, iStageID As Integer)
    mClientID = iClientID
    mStageID = iStageID
  End Sub
  ''' <summary>
  ''' Copies DisplayOrder and ProcessID from the given stage, so delSTG must not be Nothing. The
  ''' stage's own ID is not used; the iStageID argument is.
  ''' </summary>
  Public Sub New(iClientID As Integer, iStageID As Integer, delSTG As ArchitecturalStage)
    Me.StageID = iStageID
    Me.ClientID = iClientID
    Me.DisplayOrder = delSTG.DisplayOrder
    Me.ProcessID = delSTG.ProcessID

  End Sub
  ''' <summary>
  ''' Every named column must exist in the row, because DataRow throws ArgumentException for an
  ''' unknown column. The name, code, deleted flag and child lists are not filled from the row.
  ''' </summary>
  Public Sub New(dr As DataRow)
    mOverrideID = xNullFunctions.iNull(dr("OverrideID"), 0, True)
    mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
    mProcessID = xNullFunctions.iNull(dr("ProcessID"), 0, True)
    mStageID = xNullFunctions.iNull(dr("StageID"), 0, True)
    mNumberofDays = xNullFunctions.iNull(dr("Duration"), 0, True)
    mDisplayOrder = xNullFunctions.iNull(dr("DisplayOrder"), 0, True)
    mAutoAdvance = xNullFunctions.bNull(dr("AutoAdvance"), 0, True)
    mAutoApprove = xNullFunctions.bNull(dr("AutoApprove"), 0, True)
    mAutoReject = xNullFunctions.bNull(dr("AutoReject"), 0, True)
    mbExcluded = xNullFunctions.bNull(dr("Excluded"), 0, True)
  End Sub
#End Region

#Region "Public Properties"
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
  Public Property ClientID As Integer
    Get
      Return mClientID
    End Get
    Set(value As Integer)
      mClientID = value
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
  Public Property Excluded As Boolean
    Get
      Return mbExcluded
    End Get
    Set(value As Boolean)
      mbExcluded = value
    End Set
  End Property
  Public Property NumberOfDays As Integer
    Get
      Return mNumberofDays
    End Get
    Set(value As Integer)
      mNumberofDays = value
    End Set
  End Property
  Public Property DisplayOrder As Integer
    Get
      Return mDisplayOrder
    End Get
    Set(value As Integer)
      mDisplayOrder = value
    End Set
  End Property
  Public Property AutoAdvance As Boolean
    Get
      Return mAutoAdvance
    End Get
    Set(value As Boolean)
      mAutoAdvance = value
    End Set
  End Property
  Public Property AutoApprove As Boolean
    Get
      Return mAutoApprove
    End Get
    Set(value As Boolean)
      mAutoApprove = value
    End Set
  End Property
  Public Property AutoReject As Boolean
    Get
      Return mAutoReject
    End Get
    Set(value As Boolean)
      mAutoReject = value
    End Set
  End Property
  ''' <summary>
  ''' LoadFees assigns a fresh list before it queries. After a failed load the getter therefore
  ''' returns an empty or partly filled list rather than Nothing, so later reads do not retry. The
  ''' failure is reported only through the message box.
  ''' </summary>
  Public Property Fees As ArrayList
    Get
      If mFees Is Nothing Then
        Dim errmsg1 As String = ""
        If Not LoadFees(errmsg1) Then MsgBox(errmsg1, vbExclamation, gBrandName)
      End If
      Return mFees
    End Get
    Set(value As ArrayList)
      mFees = value
    End Set
  End Property
  ''' <summary>
  ''' Lazily loads through LoadArcDocs, with the same failure behaviour as Fees: a message box, then
  ''' whatever list LoadArcDocs left behind.
  ''' </summary>
  Public Property ArchitecturalDocs As ArrayList
    Get
      If mArchitecturalDocs Is Nothing Then
        Dim errmsg1 As String = ""
        If Not LoadArcDocs(errmsg1) Then MsgBox(errmsg1, vbExclamation, gBrandName)
      End If
      Return mArchitecturalDocs
    End Get
    Set(value As ArrayList)
      mArchitecturalDocs = value
    End Set
  End Property
  ''' <summary>
  ''' Comes from a different procedure than Templates and yields IDs only, so the two lists are
  ''' loaded and cached separately.
  ''' </summary>
  Public Property TemplateIDS As ArrayList
    Get
      If mTemplateIDs Is Nothing Then
        Dim er1 As String = ""
        If Not LoadTemplateIDs(er1) Then MsgBox(er1, vbExclamation, gBrandName)
      End If
      Return mTemplateIDs
    End Get
    Set(value As ArrayList)
      mTemplateIDs = value
    End Set
  End Property
  Public Property Templates As ArrayList
    Get
      If mTemplates Is Nothing Then
        Dim er1 As String = ""
        If Not LoadTemplates(er1) Then MsgBox(er1, vbExclamation, gBrandName)
      End If
      Return mTemplates
    End Get
    Set(value As ArrayList)
      mTemplates = value
    End Set
  End Property
  ''' <summary>
  ''' Lazily loads through LoadRequiredItems. A failed load leaves a non-Nothing list, so the load
  ''' is not retried on the next read.
  ''' </summary>
  Public Property RequiredItems As ArrayList
    Get
      If mRequiredItems Is Nothing Then
        Dim errmsg1 As String = ""
        If Not LoadRequiredItems(errmsg1) Then MsgBox(errmsg1, vbExclamation, gBrandName)
      End If
      Return mRequiredItems
    End Get
    Set(value As ArrayList)
      mRequiredItems = value
    End Set
  End Property
#End Region

#Region "Public Methods"
  ''' <summary>
  ''' Discards any current fee list, including unsaved edits, and rebuilds it. The stage ID goes
  ''' first and the client ID second, so stage 12 and client 5 give "EXEC
  ''' [LoadClientArchitecturalStageFees] 12,5". Each returned row becomes one ArchitecturalFee.
  ''' </summary>
  Public Function LoadFees(ByRef erMsg As String) As Boolean
    Try
      Dim ds As New DataSet
      mFees = New ArrayList
      Dim sqlStmt As String = ""
      'caliber.architectural_fees 
      sqlStmt = "EXEC [LoadClientArchitecturalStageFees] " & _
                xNullFunctions.iNull(mStageID, 1, True) & "," & _
                xNullFunctions.iNull(mClientID, 1, True)
      ' erMsg is passed ByRef, so whatever SelectFill writes reaches the caller along with the
      ' False result.
      If Not DT.SelectFill(sqlStmt, "Fees", ds, erMsg) Then
        Return False
      End If
      For Each dr As DataRow In ds.Tables("Fees").Rows
        Dim a As New ArchitecturalFee(dr)
        mFees.Add(a)
      Next
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try
    Return True
  End Function
  ''' <summary>
  ''' Same pattern as LoadFees, with the documents procedure and the "Docs" table; each row becomes
  ''' an ArchitecturalDocument.
  ''' </summary>
  Public Function LoadArcDocs(ByRef erMsg As String) As Boolean
    Try
      Dim sqlStmt As String = ""
      Dim ds As New DataSet
      mArchitecturalDocs = New ArrayList
      sqlStmt = "EXEC [LoadClientArchitecturalStageDocuments] " & _
                xNullFunctions.iNull(mStageID, 1, True) & "," & _
                xNullFunctions.iNull(mClientID, 1, True)
      If Not DT.SelectFill(sqlStmt, "Docs", ds, erMsg) Then
        Return False
      End If
      For Each dr As DataRow In ds.Tables("Docs").Rows
        Dim a As New ArchitecturalDocument(dr)
        mArchitecturalDocs.Add(a)
      Next
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try
    Return True
  End Function
  ''' <summary>
  ''' Same pattern with the required items procedure and the "RI" table. An empty result leaves an
  ''' empty list and still returns True.
  ''' </summary>
  Public Function LoadRequiredItems(ByRef erMsg As String) As Boolean
    Try
      Dim ds As New DataSet
      mRequiredItems = New ArrayList
      Dim sqlStmt As String = ""
      sqlStmt = "EXEC [LoadClientArchitecturalRequiredItems] " & _
                xNullFunctions.iNull(mStageID, 1, True) & "," & _
                xNullFunctions.iNull(mClientID, 1, True)
      If Not DT.SelectFill(sqlStmt, "RI", ds, erMsg) Then
        Return False
      End If
      For Each dr As DataRow In ds.Tables("RI").Rows
        Dim r As New ArchitecturalRequiredItem(dr)
        mRequiredItems.Add(r)
      Next
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try
    Return True
  End Function
  ''' <summary>
  ''' Rows whose Excluded column is true are skipped. A null TemplateID is added as 0, so the list
  ''' can contain 0 entries.
  ''' </summary>
  Public Function LoadTemplateIDs(ByRef erMsg As String) As Boolean
    Try
      Dim ds As New DataSet
      mTemplateIDs = New ArrayList
      Dim sqlStmt As String = ""
      sqlStmt = "EXEC [LoadClientArchitecturalStageTemplates] " & _
                xNullFunctions.iNull(mStageID, 1, True) & "," & _
                xNullFunctions.iNull(mClientID, 1, True)
      If Not DT.SelectFill(sqlStmt, "Templates", ds, erMsg) Then
        Return False
      End If
      For Each dr As DataRow In ds.Tables("Templates").Rows
        If Not xNullFunctions.bNull(dr("Excluded"), 0, True) Then
          mTemplateIDs.Add(xNullFunctions.iNull(dr("TemplateID"), 0, True))
        End If
      Next
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try
    Return True
  End Function
  ''' <summary>
  ''' Uses the "Full" procedure and applies the same Excluded filter as LoadTemplateIDs, but builds
  ''' ArchitecturalTemplate objects instead of IDs.
  ''' </summary>
  Public Function LoadTemplates(ByRef erMsg As String) As Boolean
    Try
      Dim ds As New DataSet
      mTemplates = New ArrayList
      Dim sqlStmt As String = ""
      sqlStmt = "EXEC [LoadFullClientArchitecturalStageTemplates] " & _
                xNullFunctions.iNull(mStageID, 1, True) & "," & _
                xNullFunctions.iNull(mClientID, 1, True)
      If Not DT.SelectFill(sqlStmt, "Templates", ds, erMsg) Then
        Return False
      End If
      For Each dr As DataRow In ds.Tables("Templates").Rows
        If Not xNullFunctions.bNull(dr("Excluded"), 0, True) Then
          Dim t As New ArchitecturalTemplate(dr)
          mTemplates.Add(t)
        End If
      Next
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try
    Return True
  End Function

  Private Function LoadDBParameters() As OleDb.OleDbParameter()
    Dim pl As ArrayList = New ArrayList

    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mOverrideID, "@OverrideID", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mNumberofDays, "@Duration", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAutoAdvance, "@AutoAdvance", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAutoApprove, "@AutoApprove", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAutoReject, "@AutoReject", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mbExcluded, "@Excluded", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
    Return pl.ToArray(GetType(OleDb.OleDbParameter))
  End Function

  ''' <summary>
  ''' Reports failure twice: it shows a message box and also fills eMsg. It has no Try block, so
  ''' exceptions thrown while building or running the call reach the caller.
  ''' </summary>
  Public Function Save(ByRef eMsg As String) As Boolean
    Dim pl As OleDb.OleDbParameter() = LoadDBParameters()
    If Not DT.ExecuteSP("SaveArchitecturalOverride", pl, eMsg) Then
      MsgBox(eMsg, vbExclamation, "Save Error")
      Return False
    Else
      ' Keeps an existing ID on resave. For example, an override with ID 40 stays 40, while one
      ' with ID 0 takes the @NewID output.
      If mOverrideID = 0 Then mOverrideID = pl(pl.Length - 1).Value 'new id
      Return True
    End If
  End Function

  ''' <summary>
  ''' Clears every template row for this client and stage first, then saves each template in art, so
  ''' the saved set ends up as exactly what art holds. The clear procedure takes the client ID
  ''' first, which is the reverse of the Load procedures.
  ''' </summary>
  Public Function SaveTemplates(ByVal art As ArrayList, ByRef erMsg As String) As Boolean
    Try
      'purge templates that were removed
      If Not DT.ExecuteSQL("EXEC ClearClientStageArcTemplates " & xNullFunctions.iNull(mClientID, 1, True) & "," & xNullFunctions.iNull(mStageID, 1, True), erMsg, Nothing) Then
        Return False
      End If
      ' Stops at the first template whose Save fails. Templates before it stay saved, the rest are
      ' not written, and the cleared rows are not restored. An element that is not an
      ' ArchitecturalTemplate throws InvalidCastException, which the Catch turns into erMsg.
      For Each t As ArchitecturalTemplate In art
        If Not t.Save(erMsg) Then
          Return False
        End If
      Next
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try
    Return True
  End Function

#End Region

End Class


''' <summary>
''' Holds one client's override of a single stage fee: its amount, whether it is included, and a
''' deleted flag. It saves through one stored procedure that returns the new override ID.
''' </summary>
Public Class ArchitecturalFeeOverride

#Region "Private Members"
  Private mOverrideID As Integer = 0
  Private mClientID As Integer = 0
  Private mFeeID As Integer = 0
  Private mStageID As Integer = 0
  Private mProcessID As Integer = 0
  Private mAmount As Decimal = 0
  Private mPostingCodeID As Integer = 0
  Private mDescription As String = ""
  Private mFeeTypeID As Integer = 0
  Private mFeeTypeName As String = ""
  Private mInclude As Boolean = False
  Private mIsDeleted As Boolean = False
#End Region

#Region "Constructors"
  ''' <summary>
  ''' Only the client is set, so FeeID and the other values must be assigned before Save, and
  ''' OverrideID 0 lets Save take the new ID.
  ''' </summary>
  Public Sub New(iClientID As Integer)
    mClientID = iClientID
  End Sub
  ''' <summary>
  ''' PostingCodeID is not read from the row and stays 0 unless it is set afterwards. The "Included"
  ''' column feeds the Include property.
  ''' </summary>
  Public Sub New(dr As DataRow)
    mOverrideID = xNullFunctions.iNull(dr("OverrideID"), 0, True)
    mClientID = xNullFunctions.iNull(dr("ClientID"), 0, True)
    mFeeID = xNullFunctions.iNull(dr("FeeID"), 0, True)
    mStageID = xNullFunctions.iNull(dr("StageID"), 0, True)
    mProcessID = xNullFunctions.iNull(dr("ProcessID"), 0, True)
    mAmount = xNullFunctions.decNull(dr("Amount"), 0, True, Nothing)
    mDescription = xNullFunctions.sNull(dr("Description"), 0, True)
    mFeeTypeID = xNullFunctions.iNull(dr("FeeTypeID"), 0, True)
    mFeeTypeName = xNullFunctions.sNull(dr("FeeTypeName"), 0, True)
    mInclude = xNullFunctions.bNull(dr("Included"), 0, True)
  End Sub
#End Region

#Region "Public Properties"
  Public Property FeeID As Integer
    Get
      Return mFeeID
    End Get
    Set(value As Integer)
      mFeeID = value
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
  Public Property Include As Boolean
    Get
      Return mInclude
    End Get
    Set(value As Boolean)
      mInclude = value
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

  Public Property Amount As Decimal
    Get
      Return mAmount
    End Get
    Set(value As Decimal)
      mAmount = value
    End Set
  End Property

  Public Property PostingCodeID As Integer
    Get
      Return mPostingCodeID
    End Get
    Set(value As Integer)
      mPostingCodeID = value
    End Set
  End Property

  Public Property Description As String
    Get
      Return mDescription
    End Get
    Set(value As String)
      mDescription = value
    End Set
  End Property
  Public Property FeeTypeID As Integer
    Get
      Return mFeeTypeID
    End Get
    Set(value As Integer)
      mFeeTypeID = value
    End Set
  End Property
  Public Property FeeTypeName As String
    Get
      Return mFeeTypeName
    End Get
    Set(value As String)
      mFeeTypeName = value
    End Set
  End Property
#End Region

#Region "Public Methods"
  ''' <summary>
  ''' Unlike the stage override's Save, this shows no message box and catches exceptions, returning
  ''' False with the exception text in erMsg.
  ''' </summary>
  Public Function Save(ByRef erMsg As String) As Boolean
    Try
      Dim pa() As OleDb.OleDbParameter
      pa = LoadDBPararms()
      If Not DT.ExecuteSP("[SaveArchitecturalStageFeeOverride]", pa, erMsg) Then
        Return False
      Else
        ' The output value goes through iNull with a fallback of 0, so a null @NewID leaves
        ' OverrideID at 0.
        If mOverrideID = 0 Then mOverrideID = xNullFunctions.iNull(pa(pa.Length - 1).Value, 0, True)
      End If
    Catch ex As Exception
      erMsg = ex.Message
      Return False
    End Try
    Return True
  End Function
  Public Function LoadDBPararms() As OleDb.OleDbParameter()
    Dim pl As ArrayList = New ArrayList
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mOverrideID, "@OverrideID", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mFeeID, "@FeeID", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Decimal, mAmount, "@Amount", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mInclude, "@Include", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
    pl.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

    Return pl.ToArray(GetType(OleDb.OleDbParameter))

  End Function
#End Region

End Class
