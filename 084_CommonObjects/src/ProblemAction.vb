' Holds one action taken on a problem: its text, type, template, action and deadline dates, author
' and printed flag, plus ids of printed documents to link. A DataRow fills it. Save builds the
' parameter set into a field, runs SaveProblemAction and takes the new id from the last output
' parameter. For letter or permit actions it then links each id in PDocIDList to this action
' through SaveActionPDocLink. Save and Delete both read gUsr.RefID, so a current user must exist
' before either is called.
Imports System.Data.OleDb
Imports AlmeVo
Imports SharedObjects
Imports Newtonsoft.Json.Linq

Public Class ProblemAction

    Private mID As Integer

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Private mProblemID As Integer

    Public Property ProblemID() As Integer
        Get
            Return mProblemID
        End Get
        Set(ByVal value As Integer)
            mProblemID = value
        End Set
    End Property

    Private mAction As String = ""

    Public Property Action() As String
        Get
            Return mAction
        End Get
        Set(ByVal value As String)
            mAction = value
        End Set
    End Property

    Private mActionType As Enums.MaintenanceActions

    Public Property ActionType() As Enums.MaintenanceActions
        Get
            Return mActionType
        End Get
        Set(ByVal value As Enums.MaintenanceActions)
            mActionType = value
        End Set
    End Property

    Private mTemplateID As Integer

    Public Property TemplateID() As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal value As Integer)
            mTemplateID = value
        End Set
    End Property
    Private mTemplateName As String = ""
    Public Property TemplateName() As String
        Get
            Return mTemplateName
        End Get
        Set(ByVal value As String)
            mTemplateName = value
        End Set
    End Property

    Private mActionDate As Date

    Public Property ActionDate() As Date
        Get
            Return mActionDate
        End Get
        Set(ByVal value As Date)
            mActionDate = value
        End Set
    End Property


    Private mDeadlineDate As Date
    Public Property DeadlineDate As Date
        Get
            Return mDeadlineDate
        End Get
        Set(ByVal value As Date)
            mDeadlineDate = value
        End Set
    End Property

    Private mAuthor As String = ""
    Public Property Author() As String
        Get
            Return mAuthor
        End Get
        Set(ByVal value As String)
            mAuthor = value
        End Set
    End Property

    Private mPrinted As Boolean
    Public Property Printed As Boolean
        Get
            Return mPrinted
        End Get
        Set(ByVal value As Boolean)
            mPrinted = value
        End Set
    End Property

    ''' <summary>
    ''' Returns empty text when ActionDate equals the literal in the comparison, otherwise the
    ''' current culture's short date form. An unset Date keeps its default value, which does not
    ''' match, so it is shown as a date.
    ''' </summary>
    Public ReadOnly Property ActionDateString() As String
        Get
            If mActionDate = #1/1/2000# Then
                Return ""
            Else
                Return mActionDate.ToShortDateString
            End If

        End Get
    End Property

    ''' <summary>
    ''' Defaults to Desktop; neither the DataRow constructor nor the saved parameters change or send
    ''' it.
    ''' </summary>
    Private mSource As Violation.ViolationSources = Violation.ViolationSources.Desktop
    Public Property Source() As Violation.ViolationSources
        Get
            Return mSource
        End Get
        Set(ByVal value As Violation.ViolationSources)
            mSource = value
        End Set
    End Property
    Private mParams() As OleDbParameter

    ''' <summary>
    ''' Not loaded from the row and not sent by Save; Save uses PDocIDList for linking instead.
    ''' </summary>
    Private mPDocID As Integer = 0
    Public Property PDocID() As Integer
        Get
            Return mPDocID
        End Get
        Set(ByVal value As Integer)
            mPDocID = value
        End Set
    End Property
    ''' <summary>
    ''' Ids of printed documents to link to this action; Nothing or an empty list skips linking.
    ''' </summary>
    Private mPDocIDList As ArrayList = Nothing
    Public Property PDocIDList() As ArrayList
        Get
            Return mPDocIDList
        End Get
        Set(ByVal value As ArrayList)
            mPDocIDList = value
        End Set
    End Property
    ''' <summary>
    ''' Gives the action text as the object's string form.
    ''' </summary>
    Public Overrides Function toString() As String
        Return mAction
    End Function
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The id comes from the PActionID column. Source, PDocID and PDocIDList keep their defaults.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mID = iNull(dr.Item("PActionID"))
        mProblemID = iNull(dr.Item("ProblemID"))
        mAction = sNull(dr.Item("Action"))
        mActionType = iNull(dr.Item("ActionType"))
        mTemplateID = iNull(dr.Item("TemplateID"))
        mTemplateName = sNull(dr.Item("TemplateName"))
        mActionDate = dNull(dr.Item("ActionDate"))
        mDeadlineDate = dNull(dr.Item("DeadlineDate"))
        mAuthor = sNull(dr.Item("Author"))
        mPrinted = bNull(dr.Item("Printed"))

    End Sub
    Private Sub LoadDBParams()
        Dim plist As New ArrayList
        plist.Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@PActionID", ParameterDirection.Input, 0))
        plist.Add(BuildParam.BuildParam(OleDbType.Integer, mProblemID, "@ProblemID", ParameterDirection.Input, 0))
        plist.Add(BuildParam.BuildParam(OleDbType.VarChar, mAction, "@Action", ParameterDirection.Input, 255))
        plist.Add(BuildParam.BuildParam(OleDbType.Integer, mActionType, "@ActionType", ParameterDirection.Input, 0))
        plist.Add(BuildParam.BuildParam(OleDbType.Integer, mTemplateID, "@TemplateID", ParameterDirection.Input, 0))
        plist.Add(BuildParam.BuildParam(OleDbType.VarChar, sNull(mTemplateName), "@TemplateName", ParameterDirection.Input, 200))
        plist.Add(BuildParam.BuildParam(OleDbType.Date, mActionDate, "@ActionDate", ParameterDirection.Input, 0))
        plist.Add(BuildParam.BuildParam(OleDbType.Date, mDeadlineDate, "@DeadlineDate", ParameterDirection.Input, 0))
        plist.Add(BuildParam.BuildParam(OleDbType.VarChar, mAuthor, "@Author", ParameterDirection.Input, 100))
        plist.Add(BuildParam.BuildParam(OleDbType.Boolean, mPrinted, "@Printed", ParameterDirection.Input, 0))
        ' gUsr must not be Nothing here, or building the parameters throws.
        plist.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        plist.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        mParams = plist.ToArray(GetType(OleDbParameter))

    End Sub
    Public Function Save(ByRef erMsg As String) As Boolean

        LoadDBParams()

        If Not DT.ExecuteSP("SaveProblemAction", mParams, erMsg) Then
            ' Failure is shown in a message box as well as returned in erMsg.
            MsgBox(erMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        End If

        ' Zero or a negative id marks a new action. The output id replaces it so the links below
        ' carry the saved id.
        If mID <= 0 Then
            mID = iNull(mParams(mParams.Length - 1).Value)
        End If

        ' Links are written only for letter and permit actions; other types ignore PDocIDList.
        If ActionType = Enums.MaintenanceActions.Letter Or ActionType = Enums.MaintenanceActions.Permit Or ActionType = Enums.MaintenanceActions.Permit Then
            If Not mPDocIDList Is Nothing AndAlso mPDocIDList.Count > 0 Then
                ' Each id gets its own procedure call with the action's type code, id, date and
                ' the current user.
                For Each id As Integer In mPDocIDList
                    Dim lparams As New ArrayList
                    lparams.Add(BuildParam.BuildParam(OleDbType.Integer, Enums.ObjectTypes.ProblemAction, "@RefType", ParameterDirection.Input, 0)) ' reftype
                    lparams.Add(BuildParam.BuildParam(OleDbType.Integer, mID, "@RefID", ParameterDirection.Input, 0))
                    lparams.Add(BuildParam.BuildParam(OleDbType.Date, mActionDate, "@ActionDate", ParameterDirection.Input, 0))
                    lparams.Add(BuildParam.BuildParam(OleDbType.Integer, id, "@PDocID", ParameterDirection.Input, 0))
                    lparams.Add(BuildParam.BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                    ' Stops at the first failing link and returns False. The action row was
                    ' already saved and the remaining ids are not sent.
                    If Not DT.ExecuteSP("[SaveActionPDocLink]", lparams.ToArray(GetType(OleDbParameter)), erMsg) Then
                        Return False
                    End If
                Next
            End If
        End If
        Return True
    End Function
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim strSQL As String = ""
        ' Removes the record as a ProblemAction object, passing the current user. gUsr
        ' must be set.
        strSQL = String.Format("EXEC DeleteObject {0}, {1}, {2}", iNull(Enums.ObjectTypes.ProblemAction, 1), iNull(mID, 1), iNull(gUsr.RefID, 1))

        If Not DT.ExecuteSQL(strSQL, eMsg) Then Return False

        Return True
    End Function


End Class
