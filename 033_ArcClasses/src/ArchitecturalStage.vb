' Represents one stage of an architectural review process, seen from one client and request type.
' One constructor starts an empty stage; the other builds the stage from a data row and reads
' client duration overrides and type links from tables in the same DataSet. Steps, fees,
' documents, templates, template IDs and required items are each loaded through a stored procedure
' on the first read of their property. Load failures in those getters are shown in a message box
' rather than raised. Save, SaveTypeOverrides and SaveClientSettingsOverride write the stage, its
' type links and the client duration through DT.
Imports SharedObjects
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects.HelpObjects

Public Class ArchitecturalStage
    Private mClientID As Integer = 0
    Private mArcItemID As Integer = 0
    Private mProcessID As Integer = 0
    Private mStageID As Integer = 0
    Private mStageName As String = ""
    Private mStageCode As String = ""
    Private mNumberofDays As Integer = 0
    Private mAutoAdvance As Boolean = False
    Private mAutoReject As Boolean = False
    Private mAutoApprove As Boolean = False
    Private mDisplayOrder As Integer = 0
    Private mApprovalStage As Boolean = False
    Private mRejectionStage As Boolean = False
    Private mStatusID As Integer = 0
    Private mIsDeleted As Boolean = False
    Private mClientStageOverride As ArchitecturalStageOverride = Nothing
    Private mFees As ArrayList
    Private mArcFeeOverrides As ArrayList
    Private mArchitecturalDocs As ArrayList
    Private mRequiredItems As ArrayList
    Private mTemplateIDs As ArrayList
    Private mTemplates As ArrayList
    ''' <summary>
    ''' Stays Nothing until Steps is read or LoadSteps runs. ClearSteps sets it back to Nothing
    ''' together with mGFSteps so that both are rebuilt.
    ''' </summary>
    Private mSteps As List(Of ArcStep)
    Private mGFSteps As List(Of GridFriendlyArcStep)
    ''' <summary>
    ''' Starts True, so a stage made with the first constructor applies to every request type until
    ''' AppliesToTypes is filled and this flag is cleared.
    ''' </summary>
    Private mAppliesToAll As Boolean = True
    Private mAppliesToTypes As List(Of Integer) = Nothing
    Private mRequestTypeID As Integer = 0
    ''' <summary>
    ''' Steps the caller has marked for removal. GFSteps leaves them out, but they stay in mSteps,
    ''' and ClearSteps does not empty this list.
    ''' </summary>
    Private mDeletedSteps As List(Of ArcStep)

    ''' <summary>
    ''' Starts a stage that has not been saved. StageID stays 0 and the type list is empty, so the
    ''' first Save passes ID 0 and takes the new ID from the procedure's output parameter.
    ''' </summary>
    Public Sub New(iClientID As Integer, ArcItemID As Integer, RequestTypeID As Integer)
        mClientID = iClientID
        mArcItemID = ArcItemID
        mAppliesToTypes = New List(Of Integer)
        mRequestTypeID = RequestTypeID
    End Sub
    ''' <summary>
    ''' The DataSet must contain tables named "OVR" and "TypeLinks", because both are filtered by
    ''' stage and client below. ProcessID comes from the row, but ArcItemID comes from the argument.
    ''' </summary>
    Public Sub New(rr As DataRow, iClientID As Integer, ArcItemID As Integer, RequestTypeID As Integer, ds As DataSet)
        mClientID = iClientID
        mRequestTypeID = RequestTypeID
        mStageID = xNullFunctions.iNull(rr("ID"))
        mProcessID = xNullFunctions.iNull(rr("ProcessID"))
        mStageName = xNullFunctions.sNull(rr("StageName"))
        mStageCode = xNullFunctions.sNull(rr("StageCode"))
        mNumberofDays = xNullFunctions.iNull(rr("Duration"))
        mAutoAdvance = xNullFunctions.bNull(rr("AutoAdvance"))
        mAutoApprove = xNullFunctions.bNull(rr("AutoApprove"))
        mAutoReject = xNullFunctions.bNull(rr("AutoReject"))
        mDisplayOrder = xNullFunctions.iNull(rr("DisplayOrder"))
        mApprovalStage = xNullFunctions.bNull(rr("ApprovalStage"))
        mRejectionStage = xNullFunctions.bNull(rr("RejectionStage"))
        mStatusID = xNullFunctions.iNull(rr("StatusID"))
        mArcItemID = ArcItemID
        mAppliesToAll = xNullFunctions.bNull(rr("AppliesToAll"))
        mAppliesToTypes = New List(Of Integer)
        ' A client duration override only applies for a positive client. If several OVR rows
        ' match, the loop lets the last row's Duration win, and the row's own Duration stays when
        ' none match.
        If mClientID > 0 Then
            Dim rrc() As DataRow = ds.Tables("OVR").Select("ClientID = " & xNullFunctions.iNull(mClientID, 1) & " AND StageID = " & xNullFunctions.iNull(mStageID, 1))
            For Each rx As DataRow In rrc
                mNumberofDays = xNullFunctions.iNull(rx("Duration"))
            Next
        End If
        ' The type links are read even when ClientID is 0, in which case only links stored for
        ' client 0 are collected.
        Dim rrt() As DataRow = ds.Tables("TypeLinks").Select("StageID = " & xNullFunctions.iNull(mStageID, 1) & " AND ClientID = " & xNullFunctions.iNull(mClientID, 1))
        For Each rx As DataRow In rrt
            mAppliesToTypes.Add(xNullFunctions.iNull(rx("ArcTypeID")))
        Next
        ' The flag is made to match the list: any link means the stage is restricted, and no link
        ' means it applies to all types. For example, a row with AppliesToAll True and links for
        ' types 3 and 4 ends with AppliesToAll False and types {3, 4}.
        If mAppliesToAll And mAppliesToTypes.Count > 0 Then mAppliesToAll = False
        If Not mAppliesToAll And mAppliesToTypes.Count = 0 Then mAppliesToAll = True
    End Sub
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
    Public Property AppliesToAll() As Boolean
        Get
            Return mAppliesToAll
        End Get
        Set(value As Boolean)
            mAppliesToAll = value
        End Set
    End Property
    Public Property AppliesToTypes() As List(Of Integer)
        Get
            Return mAppliesToTypes
        End Get
        Set(value As List(Of Integer))
            mAppliesToTypes = value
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
    Public Property StageID As Integer
        Get
            Return mStageID
        End Get
        Set(value As Integer)
            mStageID = value
        End Set
    End Property
	Public Property StageCode As String
        Get
            Return mStageCode
        End Get
        Set(value As String)
            mStageCode = value
        End Set
    End Property
    Public Property StageName() As String
        Get
            Return mStageName
        End Get
        Set(value As String)
            mStageName = value
        End Set
    End Property
    Public Property StatusID() As Integer
        Get
            Return mStatusID
        End Get
        Set(value As Integer)
            mStatusID = value
        End Set
    End Property
    Public Property NumberOfDays() As Integer
        Get
            Return mNumberofDays
        End Get
        Set(value As Integer)
            mNumberofDays = value
        End Set
    End Property
    Public Property AutoAdvance() As Boolean
        Get
            Return mAutoAdvance
        End Get
        Set(value As Boolean)
            mAutoAdvance = value
        End Set
    End Property

    Public Property AutoReject() As Boolean
        Get
            Return mAutoReject
        End Get
        Set(value As Boolean)
            mAutoReject = value
        End Set
    End Property
    Public Property AutoApprove() As Boolean
        Get
            Return mAutoApprove
        End Get
        Set(value As Boolean)
            mAutoApprove = value
        End Set
    End Property

    ''' <summary>
    ''' Loads on the first read. LoadSteps creates the list before it queries, so after a failure
    ''' this returns an empty or partial list rather than Nothing, and it does not retry until
    ''' ClearSteps is called. The same pattern holds for the other lazy collections below.
    ''' </summary>
    Public Property Steps() As List(Of ArcStep)
        Get
            If mSteps Is Nothing Then
                Dim p1 As String = ""
                If Not LoadSteps(p1) Then
                    MsgBox(p1, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
            Return mSteps
        End Get
        Set(value As List(Of ArcStep))
            mSteps = value
        End Set
    End Property
    ''' <summary>
    ''' Forces the next read of Steps or GFSteps to query the database again. Pending DeletedSteps
    ''' are kept.
    ''' </summary>
    Public Sub ClearSteps()
        mGFSteps = Nothing
        mSteps = Nothing
    End Sub

    ''' <summary>
    ''' Created empty on demand, so callers can add to it without a null check.
    ''' </summary>
    Public Property DeletedSteps() As List(Of ArcStep)
        Get
            If mDeletedSteps Is Nothing Then
                mDeletedSteps = New List(Of ArcStep)
            End If
            Return mDeletedSteps
        End Get
        Set(value As List(Of ArcStep))
            mDeletedSteps = value
        End Set
    End Property

    ''' <summary>
    ''' Builds grid rows from Steps and leaves out any step whose StepID appears in DeletedSteps.
    ''' Reading it can trigger LoadSteps through the Steps property.
    ''' </summary>
    Public Property GFSteps() As List(Of GridFriendlyArcStep)
        Get
            Dim reload As Boolean = False
            If mGFSteps Is Nothing Then
                reload = True
            ElseIf mGFSteps.Count <> Steps.Count Then
                reload = True
            End If
            If reload Then
                mGFSteps = New List(Of GridFriendlyArcStep)
                For Each stp As ArcStep In Steps
                    Dim skip As Boolean = False
                    ' Matches by StepID rather than by object, so a deleted step that was reloaded
                    ' as a new ArcStep instance is still left out.
                    For Each delStep As ArcStep In DeletedSteps
                        If delStep.StepID = stp.StepID Then
                            skip = True
                        End If
                    Next
                    If Not skip Then
                        mGFSteps.Add(stp.GridFriendlyObject)
                    End If
                Next
            End If
            Return mGFSteps
        End Get
        Set(value As List(Of GridFriendlyArcStep))
            mGFSteps = value
        End Set
    End Property
    ''' <summary>
    ''' Loaded lazily through LoadFees with the same message box on failure.
    ''' </summary>
    Public Property Fees() As ArrayList
        Get
            If mFees Is Nothing Then
                Dim p1 As String = ""
                If Not LoadFees(p1) Then
                    MsgBox(p1, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
            Return mFees
        End Get
        Set(value As ArrayList)
            mFees = value
        End Set
    End Property
    Public Property ArchitecturalOverride() As ArchitecturalStageOverride
        Get
            Return mClientStageOverride
        End Get
        Set(value As ArchitecturalStageOverride)
            mClientStageOverride = value
        End Set
    End Property
    ''' <summary>
    ''' Only ever created as an empty list here. Nothing in this class loads it from or saves it to
    ''' the database.
    ''' </summary>
    Public Property ArchitecturalFeeOverrides() As ArrayList
        Get
            If mArcFeeOverrides Is Nothing Then
                mArcFeeOverrides = New ArrayList
            End If
            Return mArcFeeOverrides
        End Get
        Set(value As ArrayList)
            mArcFeeOverrides = value
        End Set
    End Property
    Public Property ArchitecturalDocs() As ArrayList
        Get
            If mArchitecturalDocs Is Nothing Then
                Dim p1 As String = ""
                If Not LoadArcDocs(p1) Then
                    MsgBox(p1, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
            Return mArchitecturalDocs
        End Get
        Set(value As ArrayList)
            mArchitecturalDocs = value
        End Set
    End Property

    ''' <summary>
    ''' Holds only TemplateID values from LoadTemplateIDs. Templates below holds full
    ''' ArchitecturalTemplate objects from a different procedure, and the two lists are cached
    ''' independently.
    ''' </summary>
    Public Property TemplateIDs() As ArrayList
        Get
            If mTemplateIDs Is Nothing Then
                Dim p1 As String = ""
                If Not LoadTemplateIDs(p1) Then
                    MsgBox(p1, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
            Return mTemplateIDs
        End Get
        Set(value As ArrayList)
            mTemplateIDs = value
        End Set
    End Property
    Public Property Templates() As ArrayList
        Get
            If mTemplates Is Nothing Then
                Dim p1 As String = ""
                If Not LoadTemplates(p1) Then
                    MsgBox(p1, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
            Return mTemplates
        End Get
        Set(value As ArrayList)
            mTemplates = value
        End Set
    End Property

    Public Property RequiredItems() As ArrayList
        Get
            If mRequiredItems Is Nothing Then
                Dim p1 As String = ""
                If Not LoadRequiredItems(p1) Then
                    MsgBox(p1, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
            Return mRequiredItems
        End Get
        Set(value As ArrayList)
            mRequiredItems = value
        End Set
    End Property

    ''' <summary>
    ''' Runs in two steps: the stage row is written by [SaveArchitecturalStage], and the type links
    ''' are then rewritten using the ID it returns. The link commands run in a separate later call,
    ''' so a False return can come after the stage row has already been written. Exceptions are
    ''' turned into erMsg and False.
    ''' </summary>
    Public Function Save(ByRef erMsg$) As Boolean
        Try
            Dim sqlParams() As OleDb.OleDbParameter = LoadDBParams()
            If Not DT.ExecuteSP("[SaveArchitecturalStage]", sqlParams, erMsg) Then Return False
            ' Relies on LoadDBParams putting the @NewID output parameter last. For a new stage
            ' this replaces 0 with the generated ID, so the link commands below use the real ID.
            mStageID = xNullFunctions.iNull(sqlParams(sqlParams.Length - 1).Value)

            Dim SQLCmds As New ArrayList
            ' Existing links for this stage and client are always cleared first, so the list
            ' always holds at least this command. When AppliesToAll is True the stage ends with no
            ' links, which the loading constructor reads back as applies to all.
            SQLCmds.Add("EXEC [ClearArcStageAppliesToTypes] " & xNullFunctions.iNull(mStageID, 1) & "," & xNullFunctions.iNull(mClientID, 1))
            ' One save command is added per entry, so a type that appears twice in AppliesToTypes
            ' is sent twice.
            If AppliesToAll = False Then
                For Each u As Integer In mAppliesToTypes
                    SQLCmds.Add("EXEC [SaveArcStageAppliesToTypes] " & xNullFunctions.iNull(mStageID, 1) & "," & xNullFunctions.iNull(mClientID, 1) & "," & xNullFunctions.iNull(u, 1))
                Next
            End If
            If SQLCmds.Count > 0 Then
                If Not DT.ExecuteMultiple(SQLCmds, erMsg) Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes only the client's duration for this stage. The loading constructor later reads that
    ''' value from the OVR table in place of the stage's default duration. StageID must already be
    ''' set, because nothing here saves the stage itself.
    ''' </summary>
    Public Function SaveClientSettingsOverride(ByRef erMsg$) As Boolean
        Try
            Dim sqlParams() As OleDb.OleDbParameter = (New ArrayList From {
                                                        BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input),
                                                        BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input),
                                                        BuildParam(OleDb.OleDbType.Integer, mNumberofDays, "@NumberOfDays", ParameterDirection.Input),
                                                        BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input)}).ToArray(GetType(OleDb.OleDbParameter))
            If Not DT.ExecuteSP("[SaveClientArcSettingsOverride]", sqlParams, erMsg) Then Return False

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Does the same clear-and-rewrite of type links as Save, without writing the stage row. It
    ''' needs an existing StageID and uses the current AppliesToAll and AppliesToTypes.
    ''' </summary>
    Public Function SaveTypeOverrides(ByRef erMsg$) As Boolean
        Try
            Dim SQLCmds As New ArrayList
            SQLCmds.Add("EXEC [ClearArcStageAppliesToTypes] " & xNullFunctions.iNull(mStageID, 1) & "," & xNullFunctions.iNull(mClientID, 1))
            If AppliesToAll = False Then
                For Each u As Integer In mAppliesToTypes
                    SQLCmds.Add("EXEC [SaveArcStageAppliesToTypes] " & xNullFunctions.iNull(mStageID, 1) & "," & xNullFunctions.iNull(mClientID, 1) & "," & xNullFunctions.iNull(u, 1))
                Next
            End If
            If SQLCmds.Count > 0 Then
                If Not DT.ExecuteMultiple(SQLCmds, erMsg) Then
                    Return False
                End If
            End If

            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    Public Property ApprovalStage() As Boolean
        Get
            Return mApprovalStage
        End Get
        Set(value As Boolean)
            mApprovalStage = value
        End Set
    End Property
    Public Property RejectionStage() As Boolean
        Get
            Return mRejectionStage
        End Get
        Set(value As Boolean)
            mRejectionStage = value
        End Set
    End Property
    Public Function Delete(ByRef erMsg$) As Boolean
        mIsDeleted = True
        Return Save(erMsg)
    End Function
    ''' <summary>
    ''' Replaces mFees with a new list before querying. On failure it returns False and leaves
    ''' whatever was added so far, and each row becomes one ArchitecturalFee.
    ''' </summary>
    Public Function LoadFees(ByRef erMsg$) As Boolean
        Try
            Dim sqlCommand$ = ""
            Dim ds As New DataSet
            mFees = New ArrayList
            sqlCommand = "EXEC [LoadArchitecturalStageFees] " & xNullFunctions.iNull(mStageID, 1)
            If Not DT.SelectFill(sqlCommand$, "Fees", ds, erMsg) Then
                Return False
            End If
            For Each rr As DataRow In ds.Tables("Fees").Rows
                Dim ff As New ArchitecturalFee(rr)
                mFees.Add(ff)
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Loads the steps for this stage, client and item, then drops steps whose type links do not
    ''' allow the current request type. Link filtering only happens when both ClientID and
    ''' RequestTypeID are nonzero; otherwise every returned step is kept.
    ''' </summary>
    Public Function LoadSteps(ByRef erMsg$) As Boolean
        Try
            Dim ds As New DataSet
            mSteps = New List(Of ArcStep)
            Dim sqlParams() As OleDb.OleDbParameter = (New ArrayList From {
                                                        BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input),
                                                        BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input),
                                                        BuildParam(OleDb.OleDbType.Integer, mArcItemID, "@ArcItemID", ParameterDirection.Input)}).ToArray(GetType(OleDb.OleDbParameter))
            If Not DT.ExecuteSPFill("[LoadArcSteps]", sqlParams, "Steps", ds, erMsg) Then Return False
            ' The procedure's second result set is renamed so that ArcStep and the filter below
            ' can find it by name. When both client and request type are nonzero, the filter needs
            ' this table.
            If ds.Tables.Count = 2 Then
                ds.Tables(1).TableName = "TypeLinks"
            End If
            For Each rr As DataRow In ds.Tables("Steps").Rows
                Dim stp As New ArcStep(rr, ds)
                Dim Include As Boolean = True
                If mClientID <> 0 And mRequestTypeID <> 0 Then
                    ' A step with link rows for this client is restricted. It is kept only if a row
                    ' exists for this client and this request type. Otherwise its client 0 links
                    ' apply. For example, step 7 with links (client 0, type 3) is kept for client 5
                    ' with type 3, because no client 5 row exists and the default link matches.
                    Dim rri() As DataRow = ds.Tables("TypeLinks").Select("StepID = " & xNullFunctions.iNull(stp.StepID, 1) & " AND ClientID = " & xNullFunctions.iNull(mClientID, 1))
                    ' Client rows take precedence over the defaults. For example, if client 5
                    ' links step 7 only to type 4, then a type 3 request drops step 7 even when a
                    ' client 0 link for type 3 exists.
                    If rri.Count > 0 Then
                        Dim rrs() As DataRow = ds.Tables("TypeLinks").Select("ClientID = " & xNullFunctions.iNull(mClientID, 1) & " AND StepID = " & xNullFunctions.iNull(stp.StepID, 1) & " AND ArcTypeID = " & xNullFunctions.iNull(mRequestTypeID, 1))
                        If rrs.Count = 0 Then Include = False
                    Else
                        rri = ds.Tables("TypeLinks").Select("StepID = " & xNullFunctions.iNull(stp.StepID, 1) & " AND ClientID = 0")
                        If rri.Count <> 0 Then
                            rri = ds.Tables("TypeLinks").Select("StepID = " & xNullFunctions.iNull(stp.StepID, 1) & " AND ClientID = 0 AND ArcTypeID = " & xNullFunctions.iNull(mRequestTypeID, 1))
                            If rri.Count = 0 Then Include = False
                        End If
                    End If
                End If
                ' A step with no link rows for this client or for client 0 is kept, because
                ' Include is only cleared when some link exists and none matches.
                If Include Then mSteps.Add(stp)
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds one ArchitecturalDocument per returned row, with the same reset-then-fill behaviour
    ''' on failure as LoadFees.
    ''' </summary>
    Public Function LoadArcDocs(ByRef erMsg$) As Boolean
        Try
            Dim sqlCommand$ = ""
            Dim ds As New DataSet
            mArchitecturalDocs = New ArrayList
            sqlCommand = "EXEC [LoadArchitecturalStageDocuments] " & xNullFunctions.iNull(mStageID, 1)
            If Not DT.SelectFill(sqlCommand$, "Docs", ds, erMsg) Then
                Return False
            End If
            For Each rr As DataRow In ds.Tables("Docs").Rows
                Dim dd As New ArchitecturalDocument(rr)
                mArchitecturalDocs.Add(dd)
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Builds one ArchitecturalRequiredItem per row and uses the same reset-then-fill pattern.
    ''' </summary>
    Public Function LoadRequiredItems(ByRef erMsg$) As Boolean
        Try

            Dim ds As New DataSet
            mRequiredItems = New ArrayList
            Dim sqlCommand As String = ""
            sqlCommand = "EXEC [LoadArchitecturalRequiredItems] " & xNullFunctions.iNull(mStageID, 1)
            If Not DT.SelectFill(sqlCommand, "RI", ds, erMsg) Then Return False
            For Each rr As DataRow In ds.Tables("RI").Rows
                Dim ri As New ArchitecturalRequiredItem(rr)
                mRequiredItems.Add(ri)
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    Public Function LoadTemplateIDs(ByRef erMsg$) As Boolean
        Try
            Dim ds As New DataSet
            mTemplateIDs = New ArrayList
            Dim sqlCommand As String = ""
            sqlCommand = "EXEC [LoadArchitecturalStageTemplates] " & xNullFunctions.iNull(mStageID, 1)
            If Not DT.SelectFill(sqlCommand, "Templates", ds, erMsg) Then Return False
            For Each rr As DataRow In ds.Tables("Templates").Rows
                ' Stores plain integers in the ArrayList, so readers of TemplateIDs must unbox
                ' them.
                mTemplateIDs.Add(xNullFunctions.iNull(rr("TemplateID"), False))
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Uses the same table name as LoadTemplateIDs but a different procedure, and fills mTemplates
    ''' with full ArchitecturalTemplate objects.
    ''' </summary>
    Public Function LoadTemplates(ByRef erMsg$) As Boolean
        Try
            Dim ds As New DataSet
            mTemplates = New ArrayList
            Dim sqlCommand As String = ""
            sqlCommand = "EXEC [LoadFullArchitecturalStageTemplates] " & xNullFunctions.iNull(mStageID, 1)
            If Not DT.SelectFill(sqlCommand, "Templates", ds, erMsg) Then Return False
            For Each rr As DataRow In ds.Tables("Templates").Rows
                Dim Tpl As New ArchitecturalTemplate(rr)
                mTemplates.Add(Tpl)
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim SqlParams As New ArrayList
        SqlParams.Add(BuildParam(OleDb.OleDbType.Integer, mStageID, "@ID", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Integer, mProcessID, "@ProcessID", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.VarChar, mStageName, "@StageName", ParameterDirection.Input, 255))
        SqlParams.Add(BuildParam(OleDb.OleDbType.VarChar, mStageCode, "@StageCode", ParameterDirection.Input, 50))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Integer, mNumberofDays, "@Duration", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Boolean, mAutoAdvance, "@AutoAdvance", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Boolean, mAutoApprove, "@AutoApprove", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Boolean, mAutoReject, "@AutoReject", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Boolean, mApprovalStage, "@ApprovalStage", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Boolean, mRejectionStage, "@RejectionStage", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Integer, mStatusID, "@StatusID", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Integer, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Boolean, mAppliesToAll, "@AppliesToAll", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input))
        SqlParams.Add(BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input))
        ' Must stay the last parameter, because Save reads the new stage ID from the final element
        ' of the array.
        SqlParams.Add(BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return SqlParams.ToArray(GetType(OleDb.OleDbParameter))
    End Function
End Class
