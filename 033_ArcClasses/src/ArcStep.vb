' Holds one configurable step of a stage, either loaded from a database row or built empty, and
' writes it back through stored procedures. The DataRow constructor fills the fields from the step
' row and from a TypeLinks table in the same DataSet. The properties expose the fields, and most
' setters raise mChanged when the value differs. FriendlyStepName and GridFriendlyObject turn the
' step into display text for a grid. Save chooses between a plain save and a client-specific copy.
' A step shared across clients (ClientID 0) that is saved for a client first gets an override
' record and is then saved as that client's own step, unless it is being deleted, in which case
' only the override is written.
Imports AlmeVo

Public Class ArcStep

#Region "Global Variables"
    ''' <summary>
    ''' Zero marks a step shared by all clients. Save treats a zero here, together with a nonzero
    ''' client argument, as the signal to make a client-specific copy.
    ''' </summary>
    Private mClientID As Integer = 0
    Private mStepID As Integer
    Private mStepType As Enums.ARC_StepTypes
    Private mStepText As String = ""
    Private mStepLongText As String = ""
    Private mStatusText As String = ""
    Private mNotifyMgmtCo As Boolean = False
    Private mNotifyOwner As Boolean = False
    Private mNotifyBoard As Boolean = False
    Private mRequiresPrior As Boolean = False
    Private mSendLetter As Boolean = False
    Private mTemplateID As Integer = 0
    Private mTemplateName As String = ""
    Private mSendDocument As Boolean = False
    Private mDocumentID As Integer = 0
    Private mDocumentName As String = ""
    ''' <summary>
    ''' Defaults to one approver. FriendlyStepName uses the singular wording only when this is
    ''' exactly 1.
    ''' </summary>
    Private mApprovalCount As Integer = 1
    Private mBoardApprOpt As Enums.ARC_BoardApprovalOptions = 0
    Private mRequiresMgmtCoVerification As Boolean = False
    Private mIsDeleted As Boolean = False
    Private mStageID As Integer = 0
    Private mDisplayOrder As Decimal = 0
    Private mResponsibleParty As ResponsibleParties = ResponsibleParties.MgmtCo
    Private mAppliesToAll As Boolean = True
    ''' <summary>
    ''' Starts as Nothing, but every constructor replaces it with a new list. Save only consults it
    ''' when mAppliesToAll is False.
    ''' </summary>
    Private mAppliesToTypes As List(Of Integer) = Nothing
    Private mFeeAmount As Decimal = 0
    Private mFeeTypeID As Integer = 0
    Private mFeeTypeName As String = ""
    Private mReqDesc As String = ""
    Private mReqLongDesc As String = ""
    Private mDocumentFileName As String = ""
    ''' <summary>
    ''' When True, LoadDBParams sends the client and item IDs as override values; otherwise both go
    ''' as 0.
    ''' </summary>
    Private mArcItemOverride As Boolean = False
    Private mClientOverride As Boolean = False
    Private mArcItemID As Integer = 0
    Private mActionComplete As Boolean = False
    ''' <summary>
    ''' Not read from the database row. Callers set it through ActualApprovals before
    ''' FriendlyStepName reports progress.
    ''' </summary>
    Private mActualApprovals As Integer = 0
    ''' <summary>
    ''' Raised by the setters that compare old and new values, and cleared at the end of the DataRow
    ''' constructor. Setters such as DocumentName, FeeTypeName, IsDeleted, StageID, ClientID and the
    ''' AppliesTo pair assign without touching it.
    ''' </summary>
    Private mChanged As Boolean = False
    Private mOwnerTemplate As String = String.Empty
    Private mBoardTemplate As String = String.Empty
    ''' <summary>
    ''' Stored as integers in the ResponsibleParty column: MgmtCo 0, Board 1, Homeowner 2, with
    ''' Management as a second name for 0.
    ''' </summary>
    Public Enum ResponsibleParties
        MgmtCo = 0
        Board
        Homeowner
        ' Names the 005 (Caliber) files use.
        Management = MgmtCo
        ''' <summary>
        ''' The explicit 3 matters here. An implicit value following Management = 0 would be 1,
        ''' which would collide with Board.
        ''' </summary>
        LeaseUp = 3
    End Enum

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Builds a new, unsaved step for a stage and client. StepID stays 0 until Save reads the new
    ''' ID back.
    ''' </summary>
    Public Sub New(ByVal iStageID As Integer, iClientID As Integer)
        mStageID = iStageID
        mClientID = iClientID
        mAppliesToTypes = New List(Of Integer)
    End Sub
    Public Sub New()
        mAppliesToTypes = New List(Of Integer)
    End Sub
    ''' <summary>
    ''' Required columns are read directly, and the DataRow indexer throws if one is missing.
    ''' Columns that some queries omit are guarded with Columns.Contains and keep their field
    ''' defaults.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ds As DataSet)
        mStepID = AlmeVo.xNullFunctions.iNull(dr("StepID"), 0, True)
        mStepType = AlmeVo.xNullFunctions.iNull(dr("StepType"), 0, True)
        mStepText = AlmeVo.xNullFunctions.sNull(dr("StepText"), 0, True)
        mStepLongText = AlmeVo.xNullFunctions.sNull(dr("StepLongText"), 0, True)
        mNotifyMgmtCo = AlmeVo.xNullFunctions.bNull(dr("NotifyMgmtCo"), 0, True)
        mNotifyOwner = AlmeVo.xNullFunctions.bNull(dr("NotifyOwner"), 0, True)
        mNotifyBoard = AlmeVo.xNullFunctions.bNull(dr("NotifyBoard"), 0, True)
        mRequiresPrior = AlmeVo.xNullFunctions.bNull(dr("RequiresPrior"), 0, True)
        mSendLetter = AlmeVo.xNullFunctions.bNull(dr("SendLetter"), 0, True)
        mTemplateID = AlmeVo.xNullFunctions.iNull(dr("TemplateID"), 0, True)
        mSendDocument = AlmeVo.xNullFunctions.bNull(dr("SendDocument"), 0, True)
        mDocumentID = AlmeVo.xNullFunctions.iNull(dr("DocumentID"), 0, True)
        mApprovalCount = AlmeVo.xNullFunctions.iNull(dr("ApprovalCount"), 0, True)
        mBoardApprOpt = AlmeVo.xNullFunctions.iNull(dr("BoardApprovalOption"), 0, True)
        mRequiresMgmtCoVerification = AlmeVo.xNullFunctions.bNull(dr("RequiresVerification"), 0, True)
        mIsDeleted = AlmeVo.xNullFunctions.bNull(dr("IsDeleted"), 0, True)
        mStageID = AlmeVo.xNullFunctions.iNull(dr("StageID"), 0, True)
        mDisplayOrder = AlmeVo.xNullFunctions.decNull(dr("DisplayOrder"), 0, True, Nothing)
        mFeeAmount = AlmeVo.xNullFunctions.decNull(dr("FeeAmount"), 0, True, Nothing)
        mFeeTypeID = AlmeVo.xNullFunctions.iNull(dr("FeeType"), 0, True)
        mReqDesc = AlmeVo.xNullFunctions.sNull(dr("ReqDesc"), 0, True)
        mReqLongDesc = AlmeVo.xNullFunctions.sNull(dr("ReqLongDesc"), 0, True)
        mFeeTypeName = AlmeVo.xNullFunctions.sNull(dr("FeeTypeName"), 0, True)
        mTemplateName = AlmeVo.xNullFunctions.sNull(dr("TemplateName"), 0, True)
        mDocumentName = AlmeVo.xNullFunctions.sNull(dr("DocumentName"), 0, True)
        If dr.Table.Columns.Contains("DocumentFileName") Then mDocumentFileName = AlmeVo.xNullFunctions.sNull(dr("DocumentFileName"), 0, True)
        mResponsibleParty = AlmeVo.xNullFunctions.iNull(dr("ResponsibleParty"), 0, True)
        If dr.Table.Columns.Contains("CustomStep") Then mArcItemOverride = AlmeVo.xNullFunctions.bNull(dr("CustomStep"), 0, True)
        If dr.Table.Columns.Contains("ArcItemID") Then mArcItemID = AlmeVo.xNullFunctions.iNull(dr("ArcItemID"), 0, True)
        If dr.Table.Columns.Contains("ClientID") Then mClientID = AlmeVo.xNullFunctions.iNull(dr("ClientID"), 0, True)
        mAppliesToAll = AlmeVo.xNullFunctions.bNull(dr("AppliesToAll"), 0, True)
        mAppliesToTypes = New List(Of Integer)
        ' Type links come from a sibling table in the same DataSet, filtered on StepID equal to
        ' this step's ID. Every matching ArcTypeID is added to the list; without the table the
        ' list stays empty.
        If ds.Tables.Contains("TypeLinks") Then
            For Each drType As DataRow In ds.Tables("TypeLinks").Select("StepID = " & AlmeVo.xNullFunctions.iNull(mStepID, 1, True))
                mAppliesToTypes.Add(AlmeVo.xNullFunctions.iNull(drType("ArcTypeID"), 0, True))
            Next
        End If
        If dr.Table.Columns.Contains("OwnerTemplate") Then mOwnerTemplate = AlmeVo.xNullFunctions.sNull(dr("OwnerTemplate"), 0, True)
        If dr.Table.Columns.Contains("BoardTemplate") Then mBoardTemplate = AlmeVo.xNullFunctions.sNull(dr("BoardTemplate"), 0, True)
        ' Loading assigns fields directly, so mChanged is already False. This reset keeps a
        ' freshly loaded step marked as unedited.
        mChanged = False
    End Sub
#End Region

    ''' <summary>
    ''' Builds the grid caption from the step type, pulling in only the fields that matter for that
    ''' type.
    ''' </summary>
    Public ReadOnly Property FriendlyStepName() As String
        Get
            Select Case mStepType
                Case Enums.ARC_StepTypes.board_approval
                    ' With ActualApprovals 2 and ApprovalCount 3 this yields "Board approval (2 of
                    ' 3 approvers)". With ApprovalCount 1 the word becomes "approver".
                    Return "Board approval (" & mActualApprovals.ToString & " of " & mApprovalCount.ToString & " " & IIf(mApprovalCount = 1, "approver", "approvers") & ")"
                Case Enums.ARC_StepTypes.assess_fee
                    ' FormatCurrency follows the current culture, so a FeeAmount of 25 shows as
                    ' $25.00 under en-US, followed by the fee type name.
                    Return "Assess fee (" & FormatCurrency(mFeeAmount, 2) & " " & mFeeTypeName & ")"
                Case Enums.ARC_StepTypes.send_document
                    Return "Send document (" & mDocumentName & ")"
                Case Enums.ARC_StepTypes.send_letter
                    Return "Send letter (" & mTemplateName & ")"
                Case Enums.ARC_StepTypes.homeowner_documents
                    Return "Homeowner document upload (" & mReqDesc & ")"
                Case Enums.ARC_StepTypes.Action
                    ' The separator appears only when there is long text. StepText "Paint" with
                    ' empty long text gives "Paint"; with long text "Trim" it gives "Paint -
                    ' Trim".
                    Return mStepText & IIf(mStepLongText = "", "", " - ") & mStepLongText
                ' Step types not listed above produce an empty name.
                Case Else
                    Return ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Cached grid wrapper, built on the first access of GridFriendlyObject and reused afterwards.
    ''' </summary>
    Private mGfas As GridFriendlyArcStep = Nothing
    Public ReadOnly Property GridFriendlyObject() As GridFriendlyArcStep
        Get
            ' The caption and status are copied once. Later edits to the type, fee, approvals or
            ' StepText therefore do not change an existing wrapper's ArcStepText or Status, while
            ' its ArcStep back-reference still points at this live object.
            If mGfas Is Nothing Then
                mGfas = New GridFriendlyArcStep
                mGfas.ArcStepText = FriendlyStepName
                mGfas.Status = mStepText
                mGfas.ArcStep = Me
                mGfas.Selected = False
            End If
            Return mGfas
        End Get
    End Property

    Public Property ActualApprovals As Integer
        Get
            Return mActualApprovals
        End Get
        Set(value As Integer)
            mActualApprovals = value
        End Set
    End Property

    ''' <summary>
    ''' Plain assignment with no change flag. Save also overwrites this value when it turns a shared
    ''' step into a client's copy.
    ''' </summary>
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(value As Integer)
            mClientID = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded from the CustomStep column when present. Save forces it to True when a shared step is
    ''' copied for a client.
    ''' </summary>
    Public Property ArcItemOverride As Boolean
        Get
            Return mArcItemOverride
        End Get
        Set(value As Boolean)
            mArcItemOverride = value
        End Set
    End Property

    Public Property ActionComplete As Boolean
        Get
            Return mActionComplete
        End Get
        Set(value As Boolean)
            mActionComplete = value
        End Set
    End Property

    Public Property ArcItemID As Integer
        Get
            Return mArcItemID
        End Get
        Set(value As Integer)
            mArcItemID = value
        End Set
    End Property

    Public Property StepID As Integer
        Get
            Return mStepID
        End Get
        Set(ByVal value As Integer)
            mStepID = value
        End Set
    End Property

    Public Property DisplayOrder As Decimal
        Get
            Return mDisplayOrder
        End Get
        Set(ByVal value As Decimal)
            mDisplayOrder = value
        End Set
    End Property

    Public Property StepType() As AlmeVo.Enums.ARC_StepTypes
        Get
            Return mStepType
        End Get
        Set(ByVal value As AlmeVo.Enums.ARC_StepTypes)
            ' Single-line If: both the assignment and the flag run only when the value differs, so
            ' setting the same value leaves mChanged untouched.
            If mStepType <> value Then mStepType = value : mChanged = True
        End Set
    End Property

    Public Property StepText() As String
        Get
            Return mStepText
        End Get
        Set(ByVal value As String)
            If mStepText <> value Then mStepText = value : mChanged = True
        End Set
    End Property

    Public Property StepLongText() As String
        Get
            Return mStepLongText
        End Get
        Set(ByVal value As String)
            If mStepLongText <> value Then mStepLongText = value : mChanged = True
        End Set
    End Property

    Public Property NotifyOwner() As Boolean
        Get
            Return mNotifyOwner
        End Get
        Set(ByVal value As Boolean)
            If mNotifyOwner <> value Then mNotifyOwner = value : mChanged = True
        End Set
    End Property

    Public Property NotifyBoard() As Boolean
        Get
            Return mNotifyBoard
        End Get
        Set(ByVal value As Boolean)
            If mNotifyBoard <> value Then mNotifyBoard = value : mChanged = True
        End Set
    End Property

    Public Property NotifyMgmtCo() As Boolean
        Get
            Return mNotifyMgmtCo
        End Get
        Set(ByVal value As Boolean)
            If mNotifyMgmtCo <> value Then mNotifyMgmtCo = value : mChanged = True
        End Set
    End Property

    Public Property RequiresPrior() As Boolean
        Get
            Return mRequiresPrior
        End Get
        Set(ByVal value As Boolean)
            If mRequiresPrior <> value Then mRequiresPrior = value : mChanged = True
        End Set
    End Property

    Public Property ResponsibleParty() As ResponsibleParties
        Get
            Return mResponsibleParty
        End Get
        Set(ByVal value As ResponsibleParties)
            If mResponsibleParty <> value Then mResponsibleParty = value : mChanged = True
        End Set
    End Property

    Public Property SendLetter() As Boolean
        Get
            Return mSendLetter
        End Get
        Set(ByVal value As Boolean)
            If mSendLetter <> value Then mSendLetter = value : mChanged = True
        End Set
    End Property

    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal value As Integer)
            If mTemplateID <> value Then mTemplateID = value : mChanged = True
        End Set
    End Property

    Public Property TemplateName() As String
        Get
            Return mTemplateName
        End Get
        Set(ByVal value As String)
            If mTemplateName <> value Then mTemplateName = value : mChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Loaded only when the row has a DocumentFileName column. LoadDBParams never sends it.
    ''' </summary>
    Public Property DocumentFileName() As String
        Get
            Return mDocumentFileName
        End Get
        Set(ByVal value As String)
            mDocumentFileName = value
        End Set
    End Property
    Public Property SendDocument() As Boolean
        Get
            Return mSendDocument
        End Get
        Set(ByVal value As Boolean)
            If mSendDocument <> value Then mSendDocument = value : mChanged = True
        End Set
    End Property

    Public Property DocumentID() As Integer
        Get
            Return mDocumentID
        End Get
        Set(ByVal value As Integer)
            If mDocumentID <> value Then mDocumentID = value : mChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Not sent by LoadDBParams and not change-tracked.
    ''' </summary>
    Public Property DocumentName() As String
        Get
            Return mDocumentName
        End Get
        Set(ByVal value As String)
            mDocumentName = value
        End Set
    End Property

    Public Property FeeAmount() As Decimal
        Get
            Return mFeeAmount
        End Get
        Set(ByVal value As Decimal)
            If mFeeAmount <> value Then mFeeAmount = value : mChanged = True
        End Set
    End Property

    Public Property FeeType() As Integer
        Get
            Return mFeeTypeID
        End Get
        Set(ByVal value As Integer)
            If mFeeTypeID <> value Then mFeeTypeID = value : mChanged = True
        End Set
    End Property

    Public Property FeeTypeName() As String
        Get
            Return mFeeTypeName
        End Get
        Set(ByVal value As String)
            mFeeTypeName = value
        End Set
    End Property

    Public Property ReqDesc() As String
        Get
            Return mReqDesc
        End Get
        Set(ByVal value As String)
            If mReqDesc <> value Then mReqDesc = value : mChanged = True
        End Set
    End Property

    Public Property ReqLongDesc() As String
        Get
            Return mReqLongDesc
        End Get
        Set(ByVal value As String)
            If mReqLongDesc <> value Then mReqLongDesc = value : mChanged = True
        End Set
    End Property

    Public Property ApprovalCount() As Integer
        Get
            Return mApprovalCount
        End Get
        Set(ByVal value As Integer)
            If mApprovalCount <> value Then mApprovalCount = value : mChanged = True
        End Set
    End Property

    Public Property BoardApprovalOption() As Enums.ARC_BoardApprovalOptions
        Get
            Return mBoardApprOpt
        End Get
        Set(ByVal value As Enums.ARC_BoardApprovalOptions)
            If mBoardApprOpt <> value Then mBoardApprOpt = value : mChanged = True
        End Set
    End Property

    Public Property RequiresMgmtCoVerification() As Boolean
        Get
            Return mRequiresMgmtCoVerification
        End Get
        Set(ByVal value As Boolean)
            If mRequiresMgmtCoVerification <> value Then mRequiresMgmtCoVerification = value : mChanged = True
        End Set
    End Property

    ''' <summary>
    ''' Not change-tracked. Save reads it together with ClientID to decide whether only an override
    ''' record is written.
    ''' </summary>
    Public Property IsDeleted() As Boolean
        Get
            Return mIsDeleted
        End Get
        Set(ByVal value As Boolean)
            mIsDeleted = value
        End Set
    End Property

    Public Property StageID() As Integer
        Get
            Return mStageID
        End Get
        Set(ByVal value As Integer)
            mStageID = value
        End Set
    End Property

    Public Property AppliesToAll As Boolean
        Get
            Return mAppliesToAll
        End Get
        Set(value As Boolean)
            mAppliesToAll = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the live list, so callers can add or remove type IDs in place. Save
    ''' writes them only when AppliesToAll is False.
    ''' </summary>
    Public Property AppliesToTypes As List(Of Integer)
        Get
            Return mAppliesToTypes
        End Get
        Set(value As List(Of Integer))
            mAppliesToTypes = value
        End Set
    End Property
    Public Property OwnerTemplate As String
        Get
            Return mOwnerTemplate
        End Get
        Set(value As String)
            If mOwnerTemplate <> value Then mOwnerTemplate = value : mChanged = True
        End Set
    End Property

    Public Property BoardTemplate As String
        Get
            Return mBoardTemplate
        End Get
        Set(value As String)
            If mBoardTemplate <> value Then mBoardTemplate = value : mChanged = True
        End Set
    End Property

    Private Function LoadDBParams(ByRef prms() As OleDb.OleDbParameter, ByRef erMsg As String) As Boolean
        Try
            Dim al As New ArrayList()
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mStepID, "@StepID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mStageID, "@StageID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mStepType, "@StepType", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mStepText, "@StepText", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mStepLongText, "@StepLongText", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mNotifyOwner, "@NotifyOwner", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mNotifyBoard, "@NotifyBoard", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mNotifyMgmtCo, "@NotifyMgmtCo", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mRequiresPrior, "@RequiresPrior", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSendLetter, "@SendLetter", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mSendDocument, "@SendDocument", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mDocumentID, "@DocumentID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mApprovalCount, "@ApprovalCount", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mBoardApprOpt, "@BoardApprovalOption", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mRequiresMgmtCoVerification, "@RequiresVerification", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Decimal, mDisplayOrder, "@DisplayOrder", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mAppliesToAll, "@AppliesToAll", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mResponsibleParty, "@ResponsibleParty", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Decimal, mFeeAmount, "@FeeAmount", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mFeeTypeID, "@FeeType", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mReqDesc, "@ReqDesc", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mReqLongDesc, "@ReqLongDesc", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mArcItemOverride, "@CustomStep", ParameterDirection.Input, 0))
            ' IIf evaluates both branches and returns Object. The client and item IDs are sent
            ' only for overridden steps; otherwise 0 is sent.
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, IIf(mArcItemOverride, mClientID, 0), "@OverrideClientID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, IIf(mArcItemOverride, mArcItemID, 0), "@ArcItemID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
            ' Reads the acting user from the global user object at the moment of saving.
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mOwnerTemplate, "@OwnerTemplate", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, mBoardTemplate, "@BoardTemplate", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))
            prms = DirectCast(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Function LoadOverrideDBParams(ByRef prms() As OleDb.OleDbParameter, ByRef erMsg As String) As Boolean
        Try
            Dim al As New ArrayList()
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@ID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mStepID, "@StepID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mArcItemID, "@ArcItemID", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Boolean, mIsDeleted, "@IsDeleted", ParameterDirection.Input, 0))
            al.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
            prms = DirectCast(al.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Saves the step for iClientID. Any exception is caught, with its message placed in erMsg and
    ''' False returned.
    ''' </summary>
    Public Function Save(iClientID As Integer, ByRef erMsg As String) As Boolean
        Try

            ' True when a shared step is deleted on behalf of a client. For example, StepID 7,
            ' ClientID 0, IsDeleted True and iClientID 42 set it. In that case only the override
            ' is written and SaveArcStep is not called.
            Dim tmr As Boolean = False

            If mIsDeleted And mClientID = 0 And iClientID <> 0 Then
                tmr = True
            End If

            ' Turns a shared step into the client's own copy. With StepID 7 and iClientID 42,
            ' SaveOverride records step 7 for client 42. StepID then becomes 0, so SaveArcStep
            ' receives @StepID 0 instead of 7 and the object takes whatever @NewID returns.
            If mClientID = 0 And iClientID <> 0 Then
                mClientID = iClientID
                mArcItemOverride = True
                ' With StepID 0 there is no existing step to reference, so only the step save
                ' runs.
                If mStepID <> 0 Then
                    If Not Me.SaveOverride(erMsg) Then Return False
                    mStepID = 0
                End If
            End If

            ' Skipped in the delete-override case. The object still keeps the ClientID and the
            ' zero StepID set above.
            If Not tmr Then

                Dim prms() As OleDb.OleDbParameter = Nothing
                If Not Me.LoadDBParams(prms, erMsg) Then Return False
                If Not Common_Objects.Globals.DT.ExecuteSP("[SaveArcStep]", prms, erMsg) Then Return False
                ' Takes @NewID from the last array slot, which relies on the order set by
                ' LoadDBParams.
                mStepID = AlmeVo.xNullFunctions.iNull(prms(prms.Length - 1).Value, 0, True)

                ' Links are rebuilt, not diffed: the clear command for this step runs first,
                ' followed by one save command per type ID. Both are keyed by the iClientID
                ' argument, not mClientID, and are built as command text from integer values. When
                ' AppliesToAll is True, only the clear runs, leaving no type links.
                Dim parms As New ArrayList
                parms.Add("EXEC [ClearArcAppliesToTypes] " & AlmeVo.xNullFunctions.iNull(mStepID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(iClientID, 1, True))
                If Not mAppliesToAll Then
                    For Each id As Integer In mAppliesToTypes
                        parms.Add("EXEC [SaveArcAppliesToTypes] " & AlmeVo.xNullFunctions.iNull(mStepID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(iClientID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(id, 1, True))
                    Next
                End If
                ' parms always holds at least the clear command, so ExecuteMultiple always runs
                ' here. The step row is already written by this point, so a False return can
                ' follow a successful SaveArcStep.
                If parms.Count > 0 Then If Not Common_Objects.Globals.DT.ExecuteMultiple(parms, erMsg) Then Return False

            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Also callable directly. Save calls it with the step's ID from before the copy, before StepID
    ''' is reset to 0.
    ''' </summary>
    Public Function SaveOverride(ByRef erMsg As String) As Boolean
        Try
            Dim prms() As OleDb.OleDbParameter = Nothing
            If Not Me.LoadOverrideDBParams(prms, erMsg) Then Return False
            If Not Common_Objects.Globals.DT.ExecuteSP("[SaveArcStepOverride]", prms, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

End Class
