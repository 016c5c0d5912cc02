' Holds violation workflow actions as in-memory records that are filled from DataRow results and
' written back through stored procedures. A ViolationAction is loaded by its DataRow constructor,
' saved by Save, removed by Delete and copied onto another fine by Duplicate. Save builds its
' parameter array through LoadDBParams, then links each document ID in PDocIDList to the saved
' action for letter and fine actions. ViolationActionSorter orders actions by ActionDate for
' non-generic sorts such as ArrayList.Sort. ViolationActionShort is a smaller record of template,
' follow-up and fine settings read from its own row shape. Database writes go through the caller's
' CaliberData.Data in Save and through Globals.DT in Delete and Duplicate, and each tags the rows
' with the current user's RefID.
Imports AlmeVo

Public Class ViolationActionSorter
    Implements System.Collections.IComparer

    ''' <summary>
    ''' Orders two actions by ActionDate in ascending order: an earlier first date returns -1, a
    ''' later one returns 1 and equal dates return 0, so a sort with this comparer puts the oldest
    ''' action first. Both arguments are cast with CType, so anything that is not a ViolationAction
    ''' fails the cast, and a Nothing argument fails when its ActionDate is read.
    ''' </summary>
    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Dim tField1 As ViolationAction = CType(x, ViolationAction)
        Dim tField2 As ViolationAction = CType(y, ViolationAction)

        If tField1.ActionDate > tField2.ActionDate Then 'IF THE FIRST ACTION DATE IS GREATER
            Return 1
        ElseIf tField1.ActionDate < tField2.ActionDate Then
            Return -1
        Else
            Return 0
        End If

    End Function
End Class

''' <summary>
''' Carries the settings of a workflow template at one stage: its name and ID, the follow-up days,
''' the fine amount text and whether a fine is assessed. ToString returns the template name, so
''' lists that display the object show that name.
''' </summary>
Public Class ViolationActionShort

#Region "Variables"
    Private mTemplateName As String
    Private mFollowUpDays As Integer
    ''' <summary>
    ''' The fine amount is kept as text, exactly as the row's FineAmount column yields it through
    ''' sNull, and is not parsed as a number.
    ''' </summary>
    Private mFineAmount As String
    Private mAssessFine As Boolean
    Private mStageID As Integer
    Private mTemplateID As Integer
#End Region

#Region "Properties"
    'These properties represent the workflow event properties
    Public Property TemplateName() As String
        Get
            Return mTemplateName
        End Get
        Set(ByVal Value As String)
            mTemplateName = Value
        End Set
    End Property
    Public Property FollowUpDays() As Integer
        Get
            Return mFollowUpDays
        End Get
        Set(ByVal Value As Integer)
            mFollowUpDays = Value
        End Set
    End Property
    Public Property FineAmount() As String
        Get
            Return mFineAmount
        End Get
        Set(ByVal Value As String)
            mFineAmount = Value
        End Set
    End Property
    Public Property AssessFine() As Boolean
        Get
            Return mAssessFine
        End Get
        Set(ByVal Value As Boolean)
            mAssessFine = Value
        End Set
    End Property
    Public Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal Value As Integer)
            mStageID = Value
        End Set
    End Property
    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal Value As Integer)
            mTemplateID = Value
        End Set
    End Property
#End Region

#Region "To String"
    Public Overrides Function ToString() As String
        Return mTemplateName
    End Function
#End Region

#Region "Constructor"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads every column by name with no existence check, so the row must carry Name,
    ''' FollowUpDays, FineAmount, AssessFine, StageID and TemplateID, or the DataRow indexer throws.
    ''' The Name column fills TemplateName, and each value passes through the xNullFunctions helper
    ''' that matches its type.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mTemplateName = AlmeVo.xNullFunctions.sNull(dr("Name"))
        mFollowUpDays = AlmeVo.xNullFunctions.iNull(dr("FollowUpDays"))
        mFineAmount = AlmeVo.xNullFunctions.sNull(dr("FineAmount"))
        mAssessFine = AlmeVo.xNullFunctions.bNull(dr("AssessFine"))
        mStageID = AlmeVo.xNullFunctions.iNull(dr("StageID"))
        mTemplateID = AlmeVo.xNullFunctions.iNull(dr("TemplateID"))
    End Sub
#End Region

End Class

''' <summary>
''' One recorded action on a violation: the template used, the object it refers to through RefType
''' and RefID, its dates, its author and its print state. When Save writes a new action, it stores
''' the generated key back into ID.
''' </summary>
Public Class ViolationAction

#Region "Variables"
    Private mID As Integer
    Private mViolationID As Integer
    Private mActionType As AlmeVo.Enums.ViolationActions
    Private mAction As String
    Private mTemplateID As Integer
    Private mTemplateName As String = ""
    ''' <summary>
    ''' RefType and RefID start at 0 for an action built with the default constructor; Duplicate
    ''' copies RefType but replaces RefID with the target fine's ID.
    ''' </summary>
    Private mRefType As AlmeVo.Enums.ViolationActionReferenceTypes = 0
    Private mRefID As Integer = 0
    Private mRefDate As Date
    Private mStageID As Integer
    Private mPDocID As Integer = 0
    Private mActionDate As Date
    Private mManualNextActionDate As Date
    Private mAuthor As String
    Private mPrinted As Boolean
    ''' <summary>
    ''' New actions default to the Desktop source until a row or a caller sets another value.
    ''' </summary>
    Private mSource As Violation.ViolationSources = Violation.ViolationSources.Desktop
    Private mParams() As OleDb.OleDbParameter
    Private mExtendedProperties As String


    ''' <summary>
    ''' Document IDs to link to this action on Save. It stays Nothing unless a caller assigns a
    ''' list, and Save skips linking when it is Nothing or empty.
    ''' </summary>
    Private mPDocIDList As ArrayList = Nothing

#End Region

#Region "Properties"
    Public Property ExtendedProperties() As String
        Get
            Return mExtendedProperties
        End Get
        Set(ByVal Value As String)
            mExtendedProperties = Value
        End Set
    End Property
    'These properties represent the workflow event properties
    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property
    Public Property ViolationID() As Integer
        Get
            Return mViolationID
        End Get
        Set(ByVal Value As Integer)
            mViolationID = Value
        End Set
    End Property
    Public Property ActionType() As AlmeVo.Enums.ViolationActions
        Get
            Return mActionType
        End Get
        Set(ByVal Value As AlmeVo.Enums.ViolationActions)
            mActionType = Value
        End Set
    End Property
    Public Property Action() As String
        Get
            Return mAction
        End Get
        Set(ByVal Value As String)
            mAction = Value
        End Set
    End Property
    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal Value As Integer)
            mTemplateID = Value
        End Set
    End Property
    Public Property TemplateName() As String
        Get
            Return mTemplateName
        End Get
        Set(ByVal Value As String)
            mTemplateName = Value
        End Set
    End Property
    Public Property RefType() As AlmeVo.Enums.ViolationActionReferenceTypes
        Get
            Return mRefType
        End Get
        Set(ByVal Value As AlmeVo.Enums.ViolationActionReferenceTypes)
            mRefType = Value
        End Set
    End Property
    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal Value As Integer)
            mRefID = Value
        End Set
    End Property
    Public Property RefDate() As Date
        Get
            Return mRefDate
        End Get
        Set(ByVal Value As Date)
            mRefDate = Value
        End Set
    End Property
    Public Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal Value As Integer)
            mStageID = Value
        End Set
    End Property
    Public Property PDocID() As Integer
        Get
            Return mPDocID
        End Get
        Set(ByVal Value As Integer)
            mPDocID = Value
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
    Public Property ManualNextActionDate() As Date
        Get
            Return mManualNextActionDate
        End Get
        Set(ByVal Value As Date)
            mManualNextActionDate = Value
        End Set
    End Property
    Public ReadOnly Property ActionDateString() As String
        Get
            ' Only an action date of exactly 1/1/2000 displays as an empty string; any other
            ' value, including an unset Date, is formatted with ToShortDateString in the current
            ' culture.
            If mActionDate = #1/1/2000# Then
                Return ""
            Else
                Return mActionDate.ToShortDateString
            End If
        End Get
    End Property
    Public Property Author() As String
        Get
            Return mAuthor
        End Get
        Set(ByVal Value As String)
            mAuthor = Value
        End Set
    End Property
    Public Property Printed() As Boolean
        Get
            Return mPrinted
        End Get
        Set(ByVal Value As Boolean)
            mPrinted = Value
        End Set
    End Property
    Public Property Source() As Violation.ViolationSources
        Get
            Return mSource
        End Get
        Set(ByVal Value As Violation.ViolationSources)
            mSource = Value
        End Set
    End Property
    Public Property PDocIDList() As ArrayList
        Get
            Return mPDocIDList
        End Get
        Set(ByVal Value As ArrayList)
            mPDocIDList = Value
        End Set
    End Property
#End Region

#Region "To String"
    Public Overrides Function ToString() As String
        Return mAction
    End Function
#End Region

#Region "Constructor"
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Required columns are read by name and throw if they are absent. ActionType, RefType and
    ''' Source come back from iNull as integers and are converted to their enum types on assignment.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mID = AlmeVo.xNullFunctions.iNull(dr("VActionID"))
        mViolationID = AlmeVo.xNullFunctions.iNull(dr("ViolationID"))
        mActionType = AlmeVo.xNullFunctions.iNull(dr("ActionType"))
        mAction = AlmeVo.xNullFunctions.sNull(dr("Action"))
        mTemplateID = AlmeVo.xNullFunctions.iNull(dr("TemplateID"))
        mTemplateName = AlmeVo.xNullFunctions.sNull(dr("TemplateName"))

        mRefType = AlmeVo.xNullFunctions.iNull(dr("RefType"))
        mRefID = AlmeVo.xNullFunctions.iNull(dr("RefID"))

        mRefDate = AlmeVo.xNullFunctions.dNull(dr("RefDate"))
        mStageID = AlmeVo.xNullFunctions.iNull(dr("StageID"))
        mActionDate = AlmeVo.xNullFunctions.dNull(dr("ActionDate"))
        mManualNextActionDate = AlmeVo.xNullFunctions.dNull(dr("ManualNextActionDate"))
        mAuthor = AlmeVo.xNullFunctions.sNull(dr("Author"))
        mPrinted = AlmeVo.xNullFunctions.bNull(dr("Printed"))
        mSource = AlmeVo.xNullFunctions.iNull(dr("Source"))
        ' PDocID, ExtendedProperties and DocManagerID are read only when the row's table has those
        ' columns, so result sets without them still load and keep the defaults: 0, Nothing and 0.
        If dr.Table.Columns.Contains("PDocID") Then mPDocID = AlmeVo.xNullFunctions.iNull(dr("PDocID"))
        If dr.Table.Columns.Contains("ExtendedProperties") Then mExtendedProperties = AlmeVo.xNullFunctions.sNull(dr("ExtendedProperties"))
        If dr.Table.Columns.Contains("DocManagerID") Then DocManagerID = AlmeVo.xNullFunctions.iNull(dr("DocManagerID"))
    End Sub

    ''' <summary>The document manager record of the letter this action sent (optional column DocManagerID; 0 for none).</summary>
    Public Property DocManagerID As Integer
#End Region

#Region "Load DB Parameters"
    Private Sub LoadDBParams()
        Dim arrPList As New ArrayList
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@VActionID", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mViolationID, "@ViolationID", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mActionType, "@ActionType", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAction, "@Action", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mTemplateName, "@TemplateName", ParameterDirection.Input))


        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefType, "@RefType", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mRefID, "@RefID", ParameterDirection.Input))

        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mActionDate, "@ActionDate", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mManualNextActionDate, "@ManualNextActionDate", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.VarChar, mAuthor, "@Author", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mPrinted, "@Printed", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mSource, "@Source", ParameterDirection.Input))
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mRefDate, "@RefDate", ParameterDirection.Input))
        ' Unlike the other string fields, ExtendedProperties goes through sNull before it is
        ' bound, because the field stays unset when the loading row had no ExtendedProperties
        ' column.
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, xNullFunctions.sNull(mExtendedProperties), "@ExtendedProperties", ParameterDirection.Input))

        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
        ' An output parameter whose value Save reads back only when the action had no ID yet.
        arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        mParams = arrPList.ToArray(GetType(OleDb.OleDbParameter))
    End Sub
#End Region

#Region "DB Function"
    Public Function Save(ByVal localDT As CaliberData.Data, ByRef erMsg As String) As Boolean
        LoadDBParams()
        If Not localDT.ExecuteSP("SaveViolationAction", mParams, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            ' The ID must be set before the link loop, because each link row uses mID as its
            ' RefID; otherwise a new action would be linked under ID 0.
            If mID <= 0 Then mID = AlmeVo.xNullFunctions.iNull(mParams(mParams.Length - 1).Value)


            'This section saves any pdoclinks to the actionpdoclink table
            If ((ActionType = Enums.ViolationActions.PrintedLetter) Or (ActionType = Enums.ViolationActions.Fined)) AndAlso Not mPDocIDList Is Nothing AndAlso mPDocIDList.Count > 0 Then
                ' Only PrintedLetter and Fined actions with a non-empty PDocIDList get links, one
                ' SaveActionPDocLink call per entry, and each entry is read as an Integer. The
                ' loop stops at the first failed call and returns False with erMsg set, but shows
                ' no message box. The action row and any links already written are not undone
                ' here.
                For Each i As Integer In mPDocIDList
                    Dim arrPList As New ArrayList
                    Dim params() As OleDb.OleDbParameter
                    ' The link points at this action through ObjectTypes.ViolationAction and mID, not
                    ' through the action's own RefType and RefID.
                    arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Enums.ObjectTypes.ViolationAction, "@RefType", ParameterDirection.Input))
                    arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mID, "@RefID", ParameterDirection.Input))
                    arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, mActionDate, "@ActionDate", ParameterDirection.Input))
                    arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, i, "@PDocID", ParameterDirection.Input))
                    arrPList.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input))
                    params = arrPList.ToArray(GetType(OleDb.OleDbParameter))

                    If Not localDT.ExecuteSP("[SaveActionPDocLink]", params, erMsg) Then
                        Return False
                    End If
                Next
            End If
            ' Reached when the action row saved and every link call, if any, succeeded.
            Return True
        End If
    End Function

    ''' <summary>
    ''' Deletes through the DeleteObject procedure. The object type, this action's ID and the
    ''' current user's RefID are formatted into an EXEC string run on Globals.DT, not on a passed
    ''' connection. It returns False with eMsg set when ExecuteSQL fails, and shows no message box.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim SQL As String = ""

        'Run the Stored Procedure
        SQL = String.Format("EXEC DeleteObject {0}, {1}, {2}",
                            xNullFunctions.iNull(Enums.ObjectTypes.ViolationAction, 1),
                            xNullFunctions.iNull(mID, 1),
                            xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1))
        If Not Globals.DT.ExecuteSQL(SQL, eMsg) Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Function duplicates the current action to the new FineID
    ''' </summary>
    ''' <param name="iFineID"></param>
    ''' <param name="va"></param>
    ''' <param name="eMsg"></param>
    ''' <returns></returns>
    Public Function Duplicate(ByVal iViolationID As Integer, ByVal iFineID As Integer, ByRef va As ViolationAction, ByRef eMsg As String) As Boolean
        ' Actions whose RefType is Document are refused: va is set to Nothing and False is
        ' returned. A failed save also returns False, but then va still holds the copy, so va
        ' being Nothing is what separates the two cases.
        If mRefType = Enums.ViolationActionReferenceTypes.Document Then
            'Not duplicating Document Generated actions
            va = Nothing
            Return False
        End If

        'Create new action
        va = New ViolationAction
        ' The copy keeps the type, text, action dates, author, print state, source, stage and
        ' template. It is attached to iViolationID, points at iFineID and has RefDate set to
        ' today. PDocIDList, PDocID, ExtendedProperties and DocManagerID are not copied, so the
        ' copy's Save writes no document links.
        With va
            .ViolationID = iViolationID
            .Action = Me.mAction
            .ActionDate = Me.mActionDate
            .ActionType = Me.mActionType
            .Author = Me.mAuthor
            .ManualNextActionDate = Me.mManualNextActionDate
            .Printed = Me.mPrinted
            .RefDate = Today
            .RefID = iFineID
            .RefType = Me.mRefType
            .Source = Me.mSource
            .StageID = Me.mStageID
            .TemplateID = Me.mTemplateID
            .TemplateName = Me.mTemplateName
            ' An ID of 0 makes Save treat the copy as new and take its key from @NewID.
            .ID = 0
            ' Saved through Globals.DT; if Save returns False, va still holds the unsaved copy.
            Return .Save(Globals.DT, eMsg)
        End With

    End Function
#End Region

End Class
