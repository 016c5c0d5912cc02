' Holds one email-alert or statement report record: its flags, subject, campaign details, rendered
' HTML and the successful and failed sends, which are kept as JSON text. An instance is built
' blank, from the content constructor or from a DataRow, and each of these stamps or loads a
' creation date. SuccessList, FailureList, ClientList and Client derive their values by parsing
' that JSON again on every read. Save sends every field to the SaveEmailReport stored procedure.
' While ReportID is still 0, Save also adopts the key returned in the trailing output parameter,
' so later saves pass that ID.
Imports System.Data.OleDb
Imports AlmeVo.BuildParam
Imports AlmeVo.xNullFunctions
Imports Newtonsoft.Json
Imports SharedObjects
Imports Enums = AlmeVo.Enums

Public Class EmailAlertReportHelperXXX
    ''' <summary>
    ''' Zero marks a report that has not been saved yet, and Save reads the generated key back only
    ''' while it is 0.
    ''' </summary>
    Private mReportID As Integer = 0
    Private mReportType As Enums.EmailReportTypes = 0
    Private mHasSuccess As Boolean = False
    Private mHasFailures As Boolean = False
    Private mHTML As String = ""
    Private mIsDeleted As Boolean = False
    Private mUser As String = ""
    ''' <summary>
    ''' The value 1/1/2000 is the no-date marker that toString checks for. Every constructor assigns
    ''' a new value, so the marker is seen only if that exact date is assigned back.
    ''' </summary>
    Private mDateCreated As Date = New Date(2000, 1, 1)
    ''' <summary>
    ''' These hold raw JSON arrays of EmailAlertHelper entries. The list properties parse them on
    ''' each read, so editing a returned list does not change the stored JSON.
    ''' </summary>
    Private mJsonSuccessful As String
    Private mJsonFailure As String
    Private mAlertID As Integer
    Private mSubject As String
    Private mCampaignID As String
    Private mCampaignIdInHeader As Boolean

    Public Property ReportID As Integer
        Get
            Return mReportID
        End Get
        Set(value As Integer)
            mReportID = value
        End Set
    End Property

    Public Property ReportType As Enums.EmailReportTypes
        Get
            Return mReportType
        End Get
        Set(value As Enums.EmailReportTypes)
            mReportType = value
        End Set
    End Property

    Public Property HasSuccess As Boolean
        Get
            Return mHasSuccess
        End Get
        Set(value As Boolean)
            mHasSuccess = value
        End Set
    End Property

    Public Property HasFailures As Boolean
        Get
            Return mHasFailures
        End Get
        Set(value As Boolean)
            mHasFailures = value
        End Set
    End Property

    Public Property HTML As String
        Get
            Return mHTML
        End Get
        Set(value As String)
            mHTML = value
        End Set
    End Property

    Public Property JsonSuccessful As String
        Get
            Return mJsonSuccessful
        End Get
        Set(value As String)
            mJsonSuccessful = value
        End Set
    End Property

    Public Property JsonFailure As String
        Get
            Return mJsonFailure
        End Get
        Set(value As String)
            mJsonFailure = value
        End Set
    End Property

    Public Property AlertID As Integer
        Get
            Return mAlertID
        End Get
        Set(value As Integer)
            mAlertID = value
        End Set
    End Property

    Public Property Subject As String
        Get
            Return mSubject
        End Get
        Set(value As String)
            mSubject = value
        End Set
    End Property

    Public Property CampaignID As String
        Get
            Return mCampaignID
        End Get
        Set(value As String)
            mCampaignID = value
        End Set
    End Property

    Public Property CampaignIdInHeader As Boolean
        Get
            Return mCampaignIdInHeader
        End Get
        Set(value As Boolean)
            mCampaignIdInHeader = value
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

    ''' <summary>
    ''' useralias, also known as printed as.
    ''' </summary>
    Public Property User As String
        Get
            Return mUser
        End Get
        Set(value As String)
            mUser = value
        End Set
    End Property

    ''' <summary>
    ''' date created, displayed as the report date.
    ''' </summary>
    Public Property DateCreated As Date
        Get
            Return mDateCreated
        End Get
        Set(value As Date)
            mDateCreated = value
        End Set
    End Property

    ReadOnly Property Client As String
        Get
            ' Summarises ClientList as the first name plus a count of the rest. Clients A, B and C
            ' give "A and 2 others", two clients give "A and 1 other" because IIf drops the s, and
            ' none gives "[unknown]".
            Dim listofclients As List(Of String) = ClientList
            If listofclients.Count = 0 Then Return "[unknown]"
            If listofclients.Count = 1 Then Return listofclients(0)
            Return listofclients(0) & " and " & listofclients.Count() - 1 & " other" & IIf(listofclients.Count = 2, "", "s")
        End Get
    End Property

    ReadOnly Property SuccessList As List(Of EmailAlertHelper)
        Get
            ' Null or empty JSON yields an empty list rather than Nothing, so ClientList can loop
            ' over it without checks.
            If Not String.IsNullOrEmpty(JsonSuccessful) Then
                Return JsonConvert.DeserializeObject(Of List(Of EmailAlertHelper))(JsonSuccessful)
            Else
                Return New List(Of EmailAlertHelper)
            End If
        End Get
    End Property

    ReadOnly Property FailureList As List(Of EmailAlertHelper)
        Get
            If Not String.IsNullOrEmpty(JsonFailure) Then
                Return JsonConvert.DeserializeObject(Of List(Of EmailAlertHelper))(JsonFailure)
            Else
                Return New List(Of EmailAlertHelper)
            End If
        End Get
    End Property


    ''' <summary>
    ''' Grabs all unique clients that had a successful or failed report sent.
    ''' </summary>
    ReadOnly Property ClientList As List(Of String)
        Get
            ' Names keep their order of first appearance, with successes before failures, so
            ' Client names a successful client first whenever there is one. Duplicates are skipped
            ' with a linear Contains check.
            Dim l As List(Of String) = New List(Of String)
            For Each individualReport As EmailAlertHelper In SuccessList
                If Not l.Contains(individualReport.ClientName) Then
                    l.Add(individualReport.ClientName)
                End If
            Next
            For Each individualReport As EmailAlertHelper In FailureList
                If Not l.Contains(individualReport.ClientName) Then
                    l.Add(individualReport.ClientName)
                End If
            Next

            Return l
        End Get
    End Property


    Public Overrides Function toString() As String
        Dim str As String = ""
        ' Builds "date - user" with the date in 12-hour MM/dd/yyyy hh:mm tt form. When there is a
        ' date but no user, the text ends in " - ".
        If mDateCreated <> New Date(2000, 1, 1) Then
            str = mDateCreated.ToString("MM/dd/yyyy hh:mm tt") & " - "
        End If
        If mUser <> "" Then
            str = str & mUser
        End If
        ' The type label is used only when there is neither a date nor a user. A report type other
        ' than the two listed leaves just "Unnamed Report - ".
        If str = "" Then 'shouldn't get here, but just in case
            str = "Unnamed Report - "
            If mReportType = Enums.EmailReportTypes.EmailAlert Then
                str = str & "Email Alert"
            ElseIf mReportType = Enums.EmailReportTypes.StatementEmails Then
                str = str & "Statements"
            End If
        End If

        Return str
    End Function

    Public Sub New()

        ' Stamps the creation time so toString shows a date; ReportID stays 0, so Save treats the
        ' report as new.
        mDateCreated = Date.Now
    End Sub

    ''' <summary>
    ''' Fills every content field and stamps the current time, but leaves ReportID at 0 and
    ''' IsDeleted False, so the first Save treats the report as new.
    ''' </summary>
    Public Sub New(eReportType As Enums.EmailReportTypes, bHasSuccess As Boolean, bHasFailures As Boolean, jSuccess As String, jFail As String, alertId As Integer, subject As String, campaignId As String, inheader As Boolean, sHTML As String, sUser As String)
        mReportType = eReportType
        mHasSuccess = bHasSuccess
        mHasFailures = bHasFailures
        mHTML = sHTML
        mUser = sUser
        JsonSuccessful = jSuccess
        JsonFailure = jFail
        mAlertID = alertId
        mSubject = subject
        mCampaignID = campaignId
        mCampaignIdInHeader = inheader
        mDateCreated = Date.Now
    End Sub
    Public Sub New(dr As DataRow)
        ' Column names must match the source query, or the DataRow indexer throws. The
        ' HasSuccessful column feeds mHasSuccess, which GetParams later sends as @HasSuccess.
        mReportID = iNull(dr("ReportID"))
        mReportType = iNull(dr("ReportType"))
        mHasSuccess = bNull(dr("HasSuccessful"))
        mHasFailures = bNull(dr("HasFailures"))
        mHTML = sNull(dr("HTML"))
        mUser = sNull(dr("User"))
        mJsonSuccessful = sNull(dr("JsonSuccessful"))
        mJsonFailure = sNull(dr("JsonFailure"))
        mAlertID = iNull(dr("AlertID"))
        mSubject = sNull(dr("Subject"))
        mCampaignID = sNull(dr("CampaignID"))
        mCampaignIdInHeader = bNull(dr("CampaignIdInHeader"))
        mDateCreated = dNull(dr("DateCreated"))

    End Sub

    Private Function GetParams(sHTML As String) As OleDbParameter()
        Dim p As New ArrayList
        p.Add(BuildParam(OleDbType.Integer, mReportID, "@ReportID"))
        p.Add(BuildParam(OleDbType.Integer, mReportType, "@ReportType"))
        p.Add(BuildParam(OleDbType.Boolean, mHasSuccess, "@HasSuccess"))
        p.Add(BuildParam(OleDbType.Boolean, mHasFailures, "@HasFailure"))
        p.Add(BuildParam(OleDbType.LongVarChar, sHTML, "@HTML"))
        p.Add(BuildParam(OleDbType.LongVarChar, mJsonSuccessful, "@JsonSuccessful"))
        p.Add(BuildParam(OleDbType.LongVarChar, mJsonFailure, "@JsonFailure"))
        p.Add(BuildParam(OleDbType.Integer, mAlertID, "@AlertID"))
        p.Add(BuildParam(OleDbType.LongVarChar, mSubject, "@Subject"))
        p.Add(BuildParam(OleDbType.LongVarChar, mCampaignID, "@CampaignID"))
        p.Add(BuildParam(OleDbType.Boolean, mCampaignIdInHeader, "@CampaignIdInHeader"))
        p.Add(BuildParam(OleDbType.Boolean, mIsDeleted, "@IsDeleted"))
        ' The acting user comes from gUsr.RefID, not from the User property, which holds the
        ' display alias.
        p.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
        p.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        Return p.ToArray(GetType(OleDbParameter))
    End Function

    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim params As OleDbParameter() = GetParams(mHTML)
            ' On a False return, erMsg keeps whatever ExecuteSP put in it and ReportID is left
            ' unchanged.
            If Not DT.ExecuteSP("[SaveEmailReport]", params, erMsg) Then Return False
            ' Only an unsaved report adopts the output key; a report that already has an ID keeps
            ' it.
            If ReportID = 0 Then
                ReportID = params(params.Length - 1).Value
            End If
        Catch ex As Exception
            ' Any exception, including one raised while converting the output value, is returned
            ' as its full text in erMsg, and Save returns False.
            erMsg = ex.ToString()
            Return False
        End Try

        Return True
    End Function

End Class
