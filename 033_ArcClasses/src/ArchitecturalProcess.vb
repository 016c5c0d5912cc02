' Holds one notification process (name, type, TAcctID) tied to a client and an arc item, and moves
' it to and from the database through stored procedures. LoadStages fills the shared mStages list
' with ArchitecturalStage objects, keeping only those allowed by their type links. LoadOverrides
' then edits or removes entries in that same list using the client's stage and fee overrides. Save
' and Delete send the fields through LoadDBParameters, and ReorderStages writes the list order
' back to each stage. AppliesToTypes is loaded the first time it is read.
Imports System.Data.OleDb
Imports AlmeVo
Imports Common_Objects.Globals
Imports SharedObjects.Globals
Imports Common_Objects.NotificationProcess
Imports AlmeVo.BuildParam
Public Class ArchitecturalProcess

    Private mProcessID As Integer
    Private mProcessName As String
    Private mProcessType As NotificationProcessTypes = NotificationProcessTypes.Delinquency
    Private mTAcctID As Integer = 0
    Private mStages As New ArrayList
    Private mClientID As Integer = 0
    Private mIsDeleted As Boolean = False
    Private mAppliesToTypes As ArrayList
    Private mArcItemID As Integer = 0

    Public Sub New(ArcItemID As Integer, ClientID As Integer)
        mArcItemID = ArcItemID
        mClientID = ClientID
    End Sub

    ''' <summary>
    ''' Reads the process fields from a database row; the ArcItemID and iClientID passed in are the
    ''' values the object keeps for those two fields.
    ''' </summary>
    Public Sub New(dr As DataRow, ArcItemID As Integer, iClientID As Integer)
        mProcessID = CInt(xNullFunctions.iNull(dr("ProcessID"), 0))
        mProcessName = xNullFunctions.sNull(dr("ProcessName"))
        mProcessType = CType(xNullFunctions.iNull(dr("ProcessType")), NotificationProcessTypes)
        mTAcctID = CInt(xNullFunctions.iNull(dr("TAcctID")))
        mClientID = CInt(xNullFunctions.iNull(dr("ClientID")))
        mArcItemID = ArcItemID
        mClientID = iClientID
    End Sub

    Public Property ProcessID As Integer
        Get
            Return mProcessID
        End Get
        Set(value As Integer)
            mProcessID = value
        End Set
    End Property

    Public Property ProcessName As String
        Get
            Return mProcessName
        End Get
        Set(value As String)
            mProcessName = value
        End Set
    End Property

    Public Property ProcessType As NotificationProcessTypes
        Get
            Return mProcessType
        End Get
        Set(value As NotificationProcessTypes)
            mProcessType = value
        End Set
    End Property

    Public Property TAcctID As Integer
        Get
            Return mTAcctID
        End Get
        Set(value As Integer)
            mTAcctID = value
        End Set
    End Property

    ''' <summary>
    ''' Loads the type list on first read and shows any error in a message box. LoadAppliesToTypes
    ''' creates the list before it queries, so after a failure this returns an empty or partly
    ''' filled list, and later reads do not retry.
    ''' </summary>
    Public Property AppliesToTypes As ArrayList
        Get
            If mAppliesToTypes Is Nothing Then
                Dim erMsg As String = ""
                Dim success As Boolean = LoadAppliesToTypes(erMsg)
                If Not success Then MsgBox(erMsg, MsgBoxStyle.Exclamation, Globals.gBrandName)
            End If
            Return mAppliesToTypes
        End Get
        Set(value As ArrayList)
            mAppliesToTypes = value
        End Set
    End Property


    Public Property Stages As ArrayList
        Get
            Return mStages
        End Get
        Set(value As ArrayList)
            mStages = value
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

    Public Overrides Function ToString() As String
        Return mProcessName
    End Function

    Private Function LoadDBParameters() As Data.OleDb.OleDbParameter()
        Dim params As New ArrayList
        params.Add(BuildParam(OleDbType.Integer, mProcessID, "@ProcessID"))
        params.Add(BuildParam(OleDbType.VarChar, mProcessName, "@ProcessName", , 400))
        params.Add(BuildParam(OleDbType.Integer, mProcessType, "@ProcessType"))
        params.Add(BuildParam(OleDbType.Integer, mTAcctID, "@TAcctID"))
        params.Add(BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
        params.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
        params.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return CType(params.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
    End Function

    Public Function LoadAppliesToTypes(ByRef erMsg As String) As Boolean
        Try
            Dim SQL As String = ""
            Dim DS As New DataSet
            ' A new list replaces the old one, so a reload never keeps stale type IDs.
            mAppliesToTypes = New ArrayList
            SQL = "EXEC [LoadArchitecturalAppliesToTypes] " & xNullFunctions.iNull(mProcessID, 1)

            If Not DT.SelectFill(SQL, "APT", DS, erMsg) Then
                Return False
            Else
                For Each row As DataRow In DS.Tables("APT").Rows
                    mAppliesToTypes.Add(xNullFunctions.iNull(row("TypeID")))
                Next
            End If
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' A failure is shown in a message box and also returned through erMsg.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Dim params() As OleDb.OleDbParameter = LoadDBParameters()
        If Not DT.ExecuteSP("SaveArchitecturalProcess", params, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' Only a new process (ID 0) takes the generated ID from @NewID. An existing process
            ' keeps its own ID.
            If mProcessID = 0 Then mProcessID = CType(params(params.Length - 1).Value, Integer)
            Return True
        End If
    End Function

    Public Function Delete(ByRef erMsg As String) As Boolean
        ' Delete only sets the flag and saves the row again, so it reaches the database as an
        ' update. The flag stays set on this object, so any later Save also sends IsDeleted as
        ' true.
        mIsDeleted = True
        Return Me.Save(erMsg)
    End Function

    ''' <summary>
    ''' Filtering uses the object's mClientID, not the iclientid argument. The whole DataSet is
    ''' passed to each stage so the stage can read the linked tables itself.
    ''' </summary>
    Public Function LoadStages(iclientid As Integer, iarctype As Integer, ByRef erMsg As String) As Boolean
        Try
            Dim DS As New DataSet
            mStages.Clear()
            Dim SQL As String = ""
            SQL = "EXEC LoadArchitecturalStages " & xNullFunctions.iNull(mProcessID, 1)
            If Not DT.SelectFill(SQL, "DS", DS, erMsg) Then Return False
            ' The procedure's extra result sets are named by position: the second is TypeLinks and
            ' the third is OVR.
            If DS.Tables.Count > 1 Then DS.Tables(1).TableName = "TypeLinks"
            If DS.Tables.Count > 2 Then DS.Tables(2).TableName = "OVR"
            For Each dr As DataRow In DS.Tables("DS").Rows
                Dim stage As New ArchitecturalStage(dr, mClientID, mArcItemID, iarctype, DS)
                Dim include As Boolean = True
                ' Filtering applies only when both a client and an arc type are set. A stage with
                ' no links at all is always kept.
                If mClientID <> 0 And iarctype <> 0 Then
                    ' Client-specific links take precedence. If this client has any link for the
                    ' stage, the stage is kept only when one of those links has the given arc
                    ' type, and the global (ClientID 0) links are not checked. Example: a stage
                    ' has links (client 7, type 2) and (client 0, type 3). With client 7 and type
                    ' 3, it is excluded.
                    If DS.Tables("TypeLinks").Select("StageID = " & xNullFunctions.iNull(stage.StageID, 0) & " AND ClientID = " & xNullFunctions.iNull(mClientID, 0)).Count > 0 Then
                        If DS.Tables("TypeLinks").Select("StageID = " & xNullFunctions.iNull(stage.StageID, 1) & " AND ClientID = " & xNullFunctions.iNull(mClientID, 1) & " AND ArcTypeID = " & xNullFunctions.iNull(iarctype, 1)).Count = 0 Then include = False
                    ElseIf DS.Tables("TypeLinks").Select("StageID = " & xNullFunctions.iNull(stage.StageID, 1) & " AND ClientID = 0").Count > 0 Then
                        If DS.Tables("TypeLinks").Select("StageID = " & xNullFunctions.iNull(stage.StageID, 1) & " AND ClientID = 0 AND ArcTypeID = " & xNullFunctions.iNull(iarctype, 1)).Count = 0 Then include = False
                    End If
                End If
                If include Then mStages.Add(stage)
            Next
            Return True
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' DisplayOrder becomes the list position, starting at 0, so it follows whatever order mStages
    ''' is in now. Each stage is saved on its own, and the loop continues whatever each save
    ''' returns.
    ''' </summary>
    Public Sub ReorderStages()
        Dim i As Integer = 0
        Dim erMsg As String = ""
        For Each stage As ArchitecturalStage In mStages
            stage.DisplayOrder = i
            stage.Save(erMsg)
            i += 1
        Next
    End Sub


    ''' <summary>
    ''' Both queries fill one DataSet as separate tables. If either query fails, a message is shown
    ''' and the stages are left unchanged, because nothing is edited until both queries succeed.
    ''' </summary>
    Public Sub LoadOverrides(iClientID As Integer)
        Dim dsOver As New DataSet
        Dim erMsg As String = ""
        Dim SQL As String = ""
        SQL = "EXEC LoadClientDelinquencyOverrides " & xNullFunctions.iNull(iClientID, 1)
        If Not DT.SelectFill(SQL, "StageOverrides", dsOver, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, Globals.gBrandName)
            Exit Sub
        End If
        SQL = "EXEC [LoadAllClientDelinquencyStageFeeOverrides] " & xNullFunctions.iNull(iClientID, 1)
        If Not DT.SelectFill(SQL, "FeeOverrides", dsOver, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, Globals.gBrandName)
            Exit Sub
        End If
        ' Removals are collected first and applied after the loops, because removing from a list
        ' while a For Each runs over it throws.
        Dim StagesToRemove As New ArrayList
        Dim FeesToRemove As New ArrayList
        For Each override As DataRow In dsOver.Tables("StageOverrides").Rows
            For Each stage As Common_Objects.DelinquencyStage In mStages
                If xNullFunctions.iNull(override("StageID")) = stage.StageID Then
                    ' An excluded stage is dropped entirely. Otherwise, every listed setting and
                    ' the template are replaced by the client's values.
                    If xNullFunctions.bNull(override("Excluded")) Then
                        StagesToRemove.Add(stage)
                    Else
                        stage.AssessFine = xNullFunctions.bNull(override("AssessFine"))
                        stage.FollowUpDays = xNullFunctions.iNull(override("FollowUpDays"))
                        stage.IncludeCoupon = xNullFunctions.bNull(override("IncludeCoupon"))
                        stage.SendLetter = xNullFunctions.bNull(override("SendLetter"))
                        stage.OverrideMailMatrix = xNullFunctions.bNull(override("OverrideMailMatrix"))
                        stage.SendStatement = xNullFunctions.bNull(override("sendStatement"))
                        stage.StatementHold = xNullFunctions.bNull(override("StatementHold"))
                        stage.TemplateID = xNullFunctions.iNull(override("TemplateID"))
                        stage.TemplateName = xNullFunctions.sNull(override("TemplateName"))
                    End If
                End If
            Next
        Next
        For Each stage As Common_Objects.DelinquencyStage In mStages
            ' Fee overrides are matched first by StageID and then by FeeID. A fee that is not
            ' included is queued for removal; an included fee gets the override amount.
            Dim feerows() As DataRow = dsOver.Tables("FeeOverrides").Select("StageID = " & xNullFunctions.iNull(stage.StageID, 1))
            For Each row As DataRow In feerows
                For Each fee As Common_Objects.DelinquencyFee In stage.DelinquencyFees
                    If fee.FeeID = xNullFunctions.iNull(row("FeeID")) Then
                        If Not xNullFunctions.bNull(row("Included")) Then
                            FeesToRemove.Add(fee)
                        Else
                            fee.Amount = xNullFunctions.decNull(row("Amount"))
                        End If
                    End If
                Next
            Next
        Next
        For Each stage As Common_Objects.DelinquencyStage In StagesToRemove
            mStages.Remove(stage)
        Next
        ' Each queued fee is removed from every remaining stage whose fee list contains it, not
        ' only from the stage where it was found.
        For Each stage As Common_Objects.DelinquencyStage In mStages
            For Each fee As Common_Objects.DelinquencyFee In FeesToRemove
                If stage.DelinquencyFees.Contains(fee) Then stage.DelinquencyFees.Remove(fee)
            Next
        Next
    End Sub


End Class
