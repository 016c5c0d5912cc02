' Holds one stage of a process: its notification, approval, duration, expiry-warning and routing
' settings, plus child lists of fees, documents, templates, checklist items and conditions. A
' stage built from a DataRow copies every column into its fields and then queries its fees.
' Documents, templates and checklist items are loaded later by separate calls that take a client
' ID. Save writes the stage row through ARC_SaveStage and takes a new ID from the last output
' parameter when the stage had none. It then walks the fee, template, document and checklist lists
' by each child's State, saving created or modified children under this stage's IDs and deleting
' and dropping those marked Deleted.
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports SharedObjects

Public Class Stage
#Region " Private Member Variables "
    ''' <summary>
    ''' Zero or less marks a stage that has not been stored yet. Save replaces it with the ID
    ''' returned by ARC_SaveStage and stamps it onto every child it saves.
    ''' </summary>
    Private mStageID As Integer
    ''' <summary>
    ''' Copied onto each created or modified child during Save, together with the stage ID.
    ''' </summary>
    Private mProcessID As Integer
    Private mName As String
    Private mCode As String
    Private mStatusText As String
    ''' <summary>
    ''' Both enum fields travel as integers: the DataRow constructor casts integer columns to them,
    ''' and LoadDBParams sends them back as OleDb Integer parameters.
    ''' </summary>
    Private mStageType As ARC_StageTypes
    Private mResponsibleParty As ARC_ResponsibleParties

    Private mSendEmail As Boolean
    Private mEmailOnArrival As Boolean
    Private mEmailOnDeparture As Boolean

    Private mSendLetter As Boolean
    Private mLetterOnArrival As Boolean
    Private mLetterOnDeparture As Boolean

    Private mCriticalPath As Boolean
    Private mInstructions As String
    Private mInternalNotes As String

    Private mBoardOK As Boolean
    Private mMgmtCoApproval As Boolean
    Private mBoardApproval As Boolean
    Private mBoardVoting As Boolean

    Private mARCApproval As Boolean
    Private mARCVoting As Boolean

    Private mDuration As Integer
    Private mExpiryAction As ARC_ExpiryActions
    Private mSendExpiryWarnings As Boolean
    ''' <summary>
    ''' Kept and saved as plain integers; this class never turns them into Stage objects or checks
    ''' that they exist.
    ''' </summary>
    Private mApproveNextStageID As Integer
    Private mRejectNextStageID As Integer
    ''' <summary>
    ''' Pipe-delimited text of stage IDs. It is the stored form: it is the only value saved for this
    ''' list, as a LongVarChar parameter, and it is what listOtherStages is built from.
    ''' </summary>
    Private mOtherStages As String
    ''' <summary>
    ''' Refilled from mOtherStages on every read of listOtherStages, so edits made to this list are
    ''' not saved.
    ''' </summary>
    Private mlistOtherStages As New List(Of Integer)

    Private mWarning1 As Boolean
    Private mWarning1Days As Integer

    Private mWarning2 As Boolean
    Private mWarning2Days As Integer

    Private mWarning3 As Boolean
    Private mWarning3Days As Integer

    Private mAllowHold As Boolean
    Private mDefaultStatusID As Integer

    ''' <summary>
    ''' The child lists start empty rather than Nothing, so the Load methods and Save can iterate
    ''' them on a stage that was never loaded.
    ''' </summary>
    Private mFees As New List(Of Fee)
    Private mDocuments As New List(Of ARC_StageDocument)
    Private mTemplates As New List(Of ARC_StageTemplate)
    Private mChecklistItems As New List(Of ARC_ChecklistItem)
    Private mConditions As New List(Of Condition)

    ''' <summary>
    ''' New and loaded stages both start Unmodified. Save writes the row whatever this value is, and
    ''' afterwards sets it to Unmodified or, when a child failed, back to Modified.
    ''' </summary>
    Private mState As ObjectStates = ObjectStates.Unmodified
#End Region
#Region " Public Properties "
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

    Public Property Name As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value 
        End Set
    End Property

    Public Property Code As String
        Get
            Return mCode
        End Get
        Set(ByVal value As String)
            mCode = value 
        End Set
    End Property

    Public Property StatusText() As String
        Get
            Return mStatusText
        End Get
        Set(ByVal value As String)
            mStatusText = value 
        End Set
    End Property

    Public Property StageType As ARC_StageTypes
        Get
            Return mStageType
        End Get
        Set(ByVal value As ARC_StageTypes)
            mStageType = value 
        End Set
    End Property

    Public Property ResponsibleParty As ARC_ResponsibleParties
        Get
            Return mResponsibleParty
        End Get
        Set(ByVal value As ARC_ResponsibleParties)
            mResponsibleParty = value 
        End Set
    End Property

    Public Property SendEmail As Boolean
        Get
            Return mSendEmail
        End Get
        Set(ByVal value As Boolean)
            mSendEmail = value 
        End Set
    End Property

    Public Property EmailOnArrival As Boolean
        Get
            Return mEmailOnArrival
        End Get
        Set(ByVal value As Boolean)
            mEmailOnArrival = value 
        End Set
    End Property

    Public Property EmailOnDeparture() As Boolean
        Get
            Return mEmailOnDeparture
        End Get
        Set(ByVal value As Boolean)
            mEmailOnDeparture = value 
        End Set
    End Property

    Public Property SendLetter As Boolean
        Get
            Return mSendLetter
        End Get
        Set(ByVal value As Boolean)
            mSendLetter = value 
        End Set
    End Property

    Public Property LetterOnArrival As Boolean
        Get
            Return mLetterOnArrival
        End Get
        Set(ByVal value As Boolean)
            mLetterOnArrival = value 
        End Set
    End Property

    Public Property LetterOnDeparture As Boolean
        Get
            Return mLetterOnDeparture
        End Get
        Set(ByVal value As Boolean)
            mLetterOnDeparture = value 
        End Set
    End Property

    Public Property CriticalPath As Boolean
        Get
            Return mCriticalPath
        End Get
        Set(ByVal value As Boolean)
            mCriticalPath = value 
        End Set
    End Property

    Public Property Instructions() As String
        Get
            Return mInstructions
        End Get
        Set(ByVal value As String)
            mInstructions = value 
        End Set
    End Property

    Public Property InternalNotes() As String
        Get
            Return mInternalNotes
        End Get
        Set(ByVal value As String)
            mInternalNotes = value 
        End Set
    End Property

    Public Property BoardOK As Boolean
        Get
            Return mBoardOK
        End Get
        Set(ByVal Value As Boolean)
            mBoardOK = Value
        End Set
    End Property

    Public Property MgmtCoApproval As Boolean
        Get
            Return mMgmtCoApproval
        End Get
        Set(ByVal Value As Boolean)
            mMgmtCoApproval = Value
        End Set
    End Property

    Public Property BoardApproval As Boolean
        Get
            Return mBoardApproval
        End Get
        Set(ByVal Value As Boolean)
            mBoardApproval = Value
        End Set
    End Property

    Public Property BoardVoting As Boolean
        Get
            Return mBoardVoting
        End Get
        Set(ByVal Value As Boolean)
            mBoardVoting = Value
        End Set
    End Property

    Public Property ARCApproval As Boolean
        Get
            Return mARCApproval
        End Get
        Set(ByVal Value As Boolean)
            mARCApproval = Value
        End Set
    End Property

    Public Property ARCVoting As Boolean
        Get
            Return mARCVoting
        End Get
        Set(ByVal Value As Boolean)
            mARCVoting = Value
        End Set
    End Property

    Public Property Duration As Integer
        Get
            Return mDuration
        End Get
        Set(ByVal value As Integer)
            mDuration = value 
        End Set
    End Property

    Public Property ExpiryAction As ARC_ExpiryActions
        Get
            Return mExpiryAction
        End Get
        Set(ByVal value As ARC_ExpiryActions)
            mExpiryAction = value
        End Set
    End Property

    Public Property SendExpiryWarnings As Boolean
        Get
            Return mSendExpiryWarnings
        End Get
        Set(ByVal value As Boolean)
            mSendExpiryWarnings = value
        End Set
    End Property

    Public Property ApproveNextStageID As Integer
        Get
            Return mApproveNextStageID
        End Get
        Set(ByVal value As Integer)
            mApproveNextStageID = value
        End Set
    End Property

    Public Property RejectNextStageID As Integer
        Get
            Return mRejectNextStageID
        End Get
        Set(ByVal value As Integer)
            mRejectNextStageID = value
        End Set
    End Property

    Public Property OtherStages As String
        Get
            Return mOtherStages
        End Get
        Set(ByVal value As String)
            mOtherStages = value
        End Set
    End Property

    ''' <summary>
    ''' Each read clears the current list instance and rebuilds it from OtherStages. To change the
    ''' set of other stages, set OtherStages instead.
    ''' </summary>
    Public Property listOtherStages() As List(Of Integer)
        Get
            Dim vals() As String
            mlistOtherStages.Clear()
            ' RemoveEmptyEntries drops empty pieces. For example, "3|7||12" splits into "3", "7"
            ' and "12" and gives the list 3, 7, 12. If OtherStages is Nothing, the If fallback
            ' splits an empty string, so the list comes back empty instead of throwing.
            vals = If(mOtherStages, "").Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
            For i As Integer = 0 To vals.Length - 1
                mlistOtherStages.Add(iNull(vals(i)))
            Next
            Return mlistOtherStages
        End Get
        Set(ByVal value As List(Of Integer))
            ' A list assigned here is the one that the next read clears and refills, so its
            ' assigned contents do not survive a read.
            mlistOtherStages = value
        End Set
    End Property

    Public Property Warning1 As Boolean
        Get
            Return mWarning1
        End Get
        Set(ByVal value As Boolean)
            mWarning1 = value
        End Set
    End Property

    Public Property Warning1Days As Integer
        Get
            Return mWarning1Days
        End Get
        Set(ByVal value As Integer)
            mWarning1Days = value
        End Set
    End Property

    Public Property Warning2 As Boolean
        Get
            Return mWarning2
        End Get
        Set(ByVal value As Boolean)
            mWarning2 = value
        End Set
    End Property

    Public Property Warning2Days As Integer
        Get
            Return mWarning2Days
        End Get
        Set(ByVal value As Integer)
            mWarning2Days = value
        End Set
    End Property

    Public Property Warning3 As Boolean
        Get
            Return mWarning3
        End Get
        Set(ByVal value As Boolean)
            mWarning3 = value
        End Set
    End Property

    Public Property Warning3Days As Integer
        Get
            Return mWarning3Days
        End Get
        Set(ByVal value As Integer)
            mWarning3Days = value
        End Set
    End Property

    Public Property AllowHold As Boolean
        Get
            Return mAllowHold
        End Get
        Set(ByVal value As Boolean)
            mAllowHold = value
        End Set
    End Property

    Public Property DefaultStatusID As Integer
        Get
            Return mDefaultStatusID
        End Get
        Set(ByVal value As Integer)
            mDefaultStatusID = value
        End Set
    End Property

    ''' <summary>
    ''' Each setter in this group replaces the whole list. Save and the Load methods then work on
    ''' whichever instance is current, and a Load clears that instance in place.
    ''' </summary>
    Public Property Fees As List(Of Fee)
        Get
            Return mFees
        End Get
        Set(ByVal value As List(Of Fee))
            mFees = value
        End Set
    End Property

    Public Property Documents As List(Of ARC_StageDocument)
        Get
            Return mDocuments
        End Get
        Set(ByVal value As List(Of ARC_StageDocument))
            mDocuments = value
        End Set
    End Property

    Public Property Templates As List(Of ARC_StageTemplate)
        Get
            Return mTemplates
        End Get
        Set(ByVal value As List(Of ARC_StageTemplate))
            mTemplates = value
        End Set
    End Property

    Public Property ChecklistItems As List(Of ARC_ChecklistItem)
        Get
            Return mChecklistItems
        End Get
        Set(ByVal value As List(Of ARC_ChecklistItem))
            mChecklistItems = value
        End Set
    End Property

    Public Property Conditions As List(Of Condition)
        Get
            Return mConditions
        End Get
        Set(ByVal value As List(Of Condition))
            mConditions = value
        End Set
    End Property

    ''' <summary>
    ''' Save uses this flag only on child objects. For the stage itself, Save sets the flag but
    ''' never reads it.
    ''' </summary>
    Public Property State() As ObjectStates
        Get
            Return mState
        End Get
        Set(ByVal value As ObjectStates)
            mState = value
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Returning the name means list boxes and other controls that display an object through
    ''' ToString show the stage by its name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mName
    End Function
#Region " Initialization "
    ''' <summary>
    ''' All IDs stay 0, so the first Save treats the stage as new and takes its ID from the
    ''' procedure.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Only the owning process is set. StageID stays 0 until the first Save assigns one.
    ''' </summary>
    Public Sub New(ByVal pID As Integer)
        mProcessID = pID
    End Sub

    ''' <summary>
    ''' Every column named below must exist in the row's table, or the DataRow indexer throws an
    ''' ArgumentException. State is left Unmodified, because the values match what is stored.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mStageID = iNull(dr("StageID"))
        mProcessID = iNull(dr("ProcessID"))
        mName = sNull(dr("Name"))
        mCode = sNull(dr("Code"))
        mStatusText = sNull(dr("StatusText"))
        ' The integer is cast without any range check, so a number that no enum member defines is
        ' kept as it is.
        mStageType = CType(iNull(dr("StageType")), ARC_StageTypes)
        mResponsibleParty = CType(iNull(dr("ResponsibleParty")), ARC_ResponsibleParties)

        mSendEmail = bNull(dr("SendEmail"))
        mEmailOnArrival = bNull(dr("EmailOnArrival"))
        mEmailOnDeparture = bNull(dr("EmailOnDeparture"))

        mSendLetter = bNull(dr("SendLetter"))
        mLetterOnArrival = bNull(dr("LetterOnArrival"))
        mLetterOnDeparture = bNull(dr("LetterOnDeparture"))

        mCriticalPath = bNull(dr("CriticalPath"))
        mInstructions = sNull(dr("Instructions"))
        mInternalNotes = sNull(dr("InternalNotes"))

        mBoardOK = bNull(dr("BoardOK"))
        mMgmtCoApproval = bNull(dr("MgmtCoApproval"))
        mBoardApproval = bNull(dr("BoardApproval"))
        mBoardVoting = bNull(dr("BoardVoting"))
        mARCApproval = bNull(dr("ARCApproval"))
        mARCVoting = bNull(dr("ARCVoting"))

        mDuration = iNull(dr("Duration"))
        mExpiryAction = CType(iNull(dr("ExpiryAction")), ARC_ExpiryActions)
        mApproveNextStageID = iNull(dr("ApproveNextStageID"))
        mRejectNextStageID = iNull(dr("RejectNextStageID"))
        mOtherStages = sNull(dr("OtherStages"))
        mSendExpiryWarnings = bNull(dr("SendExpiryWarnings"))

        mWarning1 = bNull(dr("Warning1"))
        mWarning1Days = iNull(dr("Warning1Days"))
        mWarning2 = bNull(dr("Warning2"))
        mWarning2Days = iNull(dr("Warning2Days"))
        mWarning3 = bNull(dr("Warning3"))
        mWarning3Days = iNull(dr("Warning3Days"))

        mAllowHold = bNull(dr("AllowHold"))
        mDefaultStatusID = iNull(dr("DefaultStatusID"))
        ' LoadFees runs last because it uses mStageID, which is set at the top of this
        ' constructor. Each stage built this way therefore runs its own fee query.
        LoadFees()
    End Sub
#End Region
#Region " Methods "
    ''' <summary>
    ''' Reloads the fee list with ARC_LoadFees for this stage, building one Fee from each returned
    ''' row of table "F".
    ''' </summary>
    Public Sub LoadFees()
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim qry As String = ""

        ' The list is cleared before the query runs. If the fill fails, the list is left empty
        ' rather than stale, and the error text in eMsg is discarded.
        mFees.Clear()

        qry = "EXEC ARC_LoadFees " & iNull(mStageID)

        If Not DT.SelectFill(qry, "F", ds, eMsg) Then Exit Sub

        For Each dr As DataRow In ds.Tables("F").Rows
            Dim f As New Fee(dr)
            mFees.Add(f)
        Next

    End Sub

    ''' <summary>
    ''' Reloads this stage's documents for one client. The stage ID and ClientID are passed to
    ''' ARC_LoadStageDocuments in that order, and the rows arrive in table "D".
    ''' </summary>
    Public Sub LoadDocuments(ByVal ClientID As Integer)
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim qry As String = ""

        ' As with fees, clearing first means a failed fill leaves no documents and no error
        ' message is surfaced.
        mDocuments.Clear()

        qry = "EXEC ARC_LoadStageDocuments " & iNull(mStageID) & ", " & iNull(ClientID)

        If Not DT.SelectFill(qry, "D", ds, eMsg) Then Exit Sub

        For Each dr As DataRow In ds.Tables("D").Rows
            Dim d As New ARC_StageDocument(dr)
            mDocuments.Add(d)
        Next
    End Sub

    ''' <summary>
    ''' Reloads templates for this stage and client the same way, through ARC_LoadStageTemplates and
    ''' table "T". A failed fill leaves the list empty.
    ''' </summary>
    Public Sub LoadTemplates(ByVal ClientID As Integer)
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim qry As String = ""

        mTemplates.Clear()

        qry = "EXEC ARC_LoadStageTemplates " & iNull(mStageID) & ", " & iNull(ClientID)

        If Not DT.SelectFill(qry, "T", ds, eMsg) Then Exit Sub

        For Each dr As DataRow In ds.Tables("T").Rows
            Dim d As New ARC_StageTemplate(dr)
            mTemplates.Add(d)
        Next

    End Sub

    ''' <summary>
    ''' Reloads checklist items for this stage and client through ARC_LoadChecklistItems and table
    ''' "C". A failed fill leaves the list empty.
    ''' </summary>
    Public Sub LoadChecklistItems(ByVal ClientID As Integer)
        Dim ds As New DataSet
        Dim eMsg As String = ""
        Dim qry As String = ""

        mChecklistItems.Clear()

        qry = "EXEC ARC_LoadChecklistItems " & iNull(mStageID) & ", " & iNull(ClientID)

        If Not DT.SelectFill(qry, "C", ds, eMsg) Then Exit Sub

        For Each dr As DataRow In ds.Tables("C").Rows
            Dim d As New ARC_ChecklistItem(dr)
            mChecklistItems.Add(d)
        Next
    End Sub

    ''' <summary>
    ''' Builds the parameter array for ARC_SaveStage: one input per stored field, then the current
    ''' user, then an output slot for the new ID.
    ''' </summary>
    Private Function LoadDBParams() As OleDbParameter()
        Dim p As New ArrayList

        p.Add(BuildParam.BuildParam(OleDbType.Integer, mStageID, "@StageID"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mProcessID, "@ProcessID"))
        ' The sizes 200, 50 and 100 set the VarChar parameter lengths for name, code and status
        ' text. Instructions, notes and OtherStages are sent as LongVarChar with no size given.
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 200))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mCode, "@Code", ParameterDirection.Input, 50))
        p.Add(BuildParam.BuildParam(OleDbType.VarChar, mStatusText, "@StatusText", ParameterDirection.Input, 100))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mStageType, "@StageType"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mResponsibleParty, "@ResponsibleParty"))

        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mSendEmail, "@SendEmail"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mEmailOnArrival, "@EmailOnArrival"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mEmailOnDeparture, "@EmailOnCompletion"))

        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mSendLetter, "@SendLetter"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mLetterOnArrival, "@LetterOnArrival"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mLetterOnDeparture, "@LetterOnCompletion"))

        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mCriticalPath, "@CriticalPath"))
        p.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mInstructions, "@Instructions"))
        p.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mInternalNotes, "@InternalNotes"))

        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mBoardOK, "@BoardOK"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mMgmtCoApproval, "@MgmtCoApproval"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mBoardApproval, "@BoardApproval"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mBoardVoting, "@BoardVoting"))

        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mARCApproval, "@ARCApproval"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mARCVoting, "@ARCVoting"))

        p.Add(BuildParam.BuildParam(OleDbType.Integer, mDuration, "@Duration"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mExpiryAction, "@ExpiryAction"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mApproveNextStageID, "@ApproveNextStageID"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mRejectNextStageID, "@RejectNextStageID"))
        p.Add(BuildParam.BuildParam(OleDbType.LongVarChar, mOtherStages, "@OtherStages"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mSendExpiryWarnings, "@SendExpiryWarnings"))

        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mWarning1, "@Warning1"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mWarning1Days, "@Warning1Days"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mWarning2, "@Warning2"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mWarning2Days, "@Warning2Days"))
        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mWarning3, "@Warning3"))
        p.Add(BuildParam.BuildParam(OleDbType.Integer, mWarning3Days, "@Warning3Days"))

        p.Add(BuildParam.BuildParam(OleDbType.Boolean, mAllowHold, "@AllowHold"))
        ' This reads the DefaultStatusID property rather than the field, but the property only
        ' returns mDefaultStatusID, so the value is the same.
        p.Add(BuildParam.BuildParam(OleDbType.Integer, DefaultStatusID, "@DefaultStatusID"))

        ' The current user's RefID is sent with every save, alongside the stage data.
        p.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
        ' @NewID must remain the last element, because Save reads the new stage ID from p(p.Length
        ' - 1). Adding a parameter after this one would make Save read the wrong value.
        p.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))

        Return p.ToArray(GetType(OleDbParameter))
    End Function

    ''' <summary>
    ''' Returns True only when the stage row and every child save succeed. Child saves run only
    ''' after the stage row is written, so a new stage has its ID before any child is stamped with
    ''' it.
    ''' </summary>
    Public Function Save(ByRef eMsg As String) As Boolean
        Dim p As OleDbParameter() = LoadDBParams()

        If DT.ExecuteSP("ARC_SaveStage", p, eMsg) Then
            ' Worked case: a new stage has mStageID 0, and the procedure returns 42 in @NewID.
            ' mStageID becomes 42, and each created child below is saved with StageID 42. A stage
            ' that already has an ID keeps it.
            If mStageID <= 0 Then
                mStageID = iNull(p(p.Length - 1).Value)
            End If

            mState = ObjectStates.Unmodified
            Dim ok As Boolean = True

            ' Deleted children are collected and removed after the loop, because removing items
            ' from a List during For Each makes the enumerator throw an InvalidOperationException.
            Dim killFees As New List(Of Fee)
            For Each f As Fee In mFees
                Select Case f.State
                    Case ObjectStates.Modified, ObjectStates.Created
                        ' Stamping both IDs just before each child saves ensures that children
                        ' added to a stage before its first save point at the stage's new ID.
                        f.StageID = mStageID
                        f.ProcessID = mProcessID
                        ' A failed fee save only clears ok; the loop carries on with the remaining
                        ' fees. eMsg is passed ByRef to each child save, so text set by a later
                        ' save replaces earlier text.
                        If Not f.Save(eMsg) Then ok = False
                    Case ObjectStates.Deleted
                        ' A deleted fee is removed from the list after its Delete call returns,
                        ' whatever that call did.
                        f.Delete()
                        killFees.Add(f)
                    Case ObjectStates.Unmodified
                End Select
            Next

            For Each f As Fee In killFees
                mFees.Remove(f)
            Next

            Dim killTemplates As New List(Of ARC_StageTemplate)
            For Each t As ARC_StageTemplate In mTemplates
                Select Case t.State
                    Case ObjectStates.Modified, ObjectStates.Created
                        t.StageID = mStageID
                        t.ProcessID = mProcessID
                        If Not t.Save(eMsg) Then
                            ' One failed template does not stop the loop. The remaining templates
                            ' are still processed, while ok stays False for the rest of the Save.
                            ok = False
                            Continue For
                        End If
                    Case ObjectStates.Deleted
                        t.Delete()
                        killTemplates.Add(t)
                    Case ObjectStates.Unmodified
                End Select
                ' Templates, documents and checklist items are reset to Unmodified after this
                ' pass, unless their save failed.
                t.State = ObjectStates.Unmodified
            Next

            For Each t As ARC_StageTemplate In killTemplates
                mTemplates.Remove(t)
            Next

            ' Documents go through the same create, modify and delete pass as templates, using the
            ' same IDs and the same deferred removal.
            Dim killDocuments As New List(Of ARC_StageDocument)
            For Each d As ARC_StageDocument In mDocuments
                Select Case d.State
                    Case ObjectStates.Modified, ObjectStates.Created
                        d.StageID = mStageID
                        d.ProcessID = mProcessID
                        If Not d.Save(eMsg) Then
                            ok = False
                            Continue For
                        End If
                    Case ObjectStates.Deleted
                        d.Delete()
                        killDocuments.Add(d)
                    Case ObjectStates.Unmodified
                End Select
                d.State = ObjectStates.Unmodified
            Next

            For Each d As ARC_StageDocument In killDocuments
                mDocuments.Remove(d)
            Next

            ' Checklist items follow the same pattern. They are the last list handled, so their
            ' failures count toward ok too.
            Dim killChecklistItems As New List(Of ARC_ChecklistItem)
            For Each c As ARC_ChecklistItem In mChecklistItems
                Select Case c.State
                    Case ObjectStates.Modified, ObjectStates.Created
                        c.StageID = mStageID
                        c.ProcessID = mProcessID
                        If Not c.Save(eMsg) Then
                            ok = False
                            Continue For
                        End If
                    Case ObjectStates.Deleted
                        c.Delete()
                        killChecklistItems.Add(c)
                    Case ObjectStates.Unmodified
                End Select
                c.State = ObjectStates.Unmodified
            Next

            For Each d As ARC_ChecklistItem In killChecklistItems
                mChecklistItems.Remove(d)
            Next

            ' True reports that the stage row and every child save succeeded. Otherwise the stage
            ' stays Modified, so the next process save tries its failed children again.
            If Not ok Then mState = ObjectStates.Modified
            Return ok
        Else
            ' A message box appears only when the stage row itself fails. In that case no child is
            ' touched. Child failures instead return False with eMsg and show no message box.
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Removes the stage through the generic DeleteObject procedure, keyed by object type, stage ID
    ''' and current user. Child lists and State are left as they are. Any error text is shown in a
    ''' message box.
    ''' </summary>
    Public Sub Delete()
        Dim eMsg As String = ""
        Dim qry As String = ""

        ' The ID is sent unchanged, so calling this on a stage that was never saved passes its ID
        ' of 0 or less to DeleteObject.
        qry = "EXEC DeleteObject " & iNull(ObjectTypes.Architectural_Stage) & ", " & iNull(mStageID) & ", " & iNull(gUsr.RefID)
        DT.Update(qry, eMsg)
        If eMsg <> "" Then MsgBox(eMsg, MsgBoxStyle.Exclamation, "Delete Error")
    End Sub
#End Region
End Class
