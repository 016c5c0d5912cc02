' Defines three data classes for email alerts: a history record, a recipient and a report holder.
' A history record is filled from a DataRow or through its properties. Save passes the record to
' the "SaveEmailAlert" stored procedure through LoadDBParams and takes back a new ID for unsaved
' records. LoadDBParams reads gUsr.RefID, so gUsr must hold a user before Save runs; the optional
' constructor sets gUsr when one is passed. A recipient is built from a DataRow, and its
' semicolon-separated address string is turned into a lowercase, de-duplicated list.
Imports AlmeVo
Imports CommonClasses
Imports SharedObjects
Imports AlmeVo.Enums


''' <summary>
''' Holds one alert record; the DataRow constructor reads it in and Save writes it back through the
''' stored procedure.
''' </summary>
Public Class EmailAlertHistoryXXX
#Region "Properties"
    Private mAlertID As Integer
    Private mSender As String
    Private mDisplayName As String
    Private mReplyTo As String
    Private mPriority As Integer
    Private mReturnReceipt As Boolean
    Private mSubject As String
    Private mBody As String
    Private mToSuccess As String
    Private mToFailed As String
    Private mSMTPServer As String
    Private mAuthorName As String
    ''' <summary>
    ''' HTML and Cancelled are neither read by the DataRow constructor nor sent by LoadDBParams, so
    ''' they live only in memory and keep their defaults unless set.
    ''' </summary>
    Private mHTML As Boolean
    Private mCancelled As Boolean = False

    Public Property AlertID() As Integer
        Get
            Return mAlertID
        End Get
        Set(ByVal value As Integer)
            mAlertID = value
        End Set
    End Property
    Public Property Sender() As String
        Get
            Return mSender
        End Get
        Set(ByVal value As String)
            mSender = value
        End Set
    End Property
    Public Property DisplayName() As String
        Get
            Return mDisplayName
        End Get
        Set(ByVal value As String)
            mDisplayName = value
        End Set
    End Property
    Public Property ReplyTo() As String
        Get
            Return mReplyTo
        End Get
        Set(ByVal value As String)
            mReplyTo = value
        End Set
    End Property
    Public Property Priority() As Integer
        Get
            Return mPriority
        End Get
        Set(ByVal value As Integer)
            mPriority = value
        End Set
    End Property
    Public Property ReturnReceipt() As Boolean
        Get
            Return mReturnReceipt
        End Get
        Set(ByVal value As Boolean)
            mReturnReceipt = value
        End Set
    End Property
    Public Property Subject() As String
        Get
            Return mSubject
        End Get
        Set(ByVal value As String)
            mSubject = value
        End Set
    End Property
    Public Property Body() As String
        Get
            Return mBody
        End Get
        Set(ByVal value As String)
            mBody = value
        End Set
    End Property
    Public Property ToSuccess() As String
        Get
            Return mToSuccess
        End Get
        Set(ByVal value As String)
            mToSuccess = value
        End Set
    End Property
    Public Property ToFailed() As String
        Get
            Return mToFailed
        End Get
        Set(ByVal value As String)
            mToFailed = value
        End Set
    End Property
    Public Property SMTPServer() As String
        Get
            Return mSMTPServer
        End Get
        Set(ByVal value As String)
            mSMTPServer = value
        End Set
    End Property
    Public Property AuthorName() As String
        Get
            Return mAuthorName
        End Get
        Set(ByVal value As String)
            mAuthorName = value
        End Set
    End Property

    Public Property HTML() As Boolean
        Get
            Return mHTML
        End Get
        Set(ByVal value As Boolean)
            mHTML = value
        End Set
    End Property
    Public Property Cancelled As Boolean
        Get
            Return mCancelled
        End Get
        Set(ByVal value As Boolean)
            mCancelled = value
        End Set
    End Property
#End Region

#Region "New"
    ''' <summary>
    ''' When usr is Nothing, gUsr is left as it was, so Save uses whatever user was set earlier.
    ''' </summary>
    Public Sub New(Optional ByRef usr As Usr = Nothing)
        If usr IsNot Nothing Then
            gUsr = usr
        End If
    End Sub

    ''' <summary>
    ''' Each column is read by name with the DataRow indexer, which throws if the row's table lacks
    ''' that column, so every name here must exist in the query result.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mAlertID = iNull(dr("AlertID"), 0, True)
        mSender = sNull(dr("Sender"), 0, True)
        mDisplayName = sNull(dr("DisplayName"), 0, True)
        mReplyTo = sNull(dr("ReplyTo"), 0, True)
        mPriority = iNull(dr("Priority"), 0, True)
        mReturnReceipt = bNull(dr("ReturnReceipt"), 0, True)
        mSubject = sNull(dr("Subject"), 0, True)

        mBody = sNull(dr("Body"), 0, True)
        mToSuccess = sNull(dr("ToSuccess"), 0, True)
        mToFailed = sNull(dr("ToFailed"), 0, True)
        mSMTPServer = sNull(dr("SMTPServer"), 0, True)
        mAuthorName = sNull(dr("AuthorName"), 0, True)
    End Sub
#End Region

#Region "Database"
    ''' <summary>
    ''' OleDb matches stored procedure parameters by position, not by name, so this order must match
    ''' the procedure's parameter list. Text sizes are 200 for most fields, 1000 for Subject and 100
    ''' for AuthorName; the long text fields and numbers pass size 0.
    ''' </summary>
    Private Function LoadDBParams() As OleDb.OleDbParameter()
        Dim lst As New ArrayList
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mAlertID, "@AlertID", ParameterDirection.Input, 0))
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, sNull(mSender, 0, True), "@Sender", ParameterDirection.Input, 200))
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, sNull(mDisplayName, 0, True), "@DisplayName", ParameterDirection.Input, 200))
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, sNull(mReplyTo, 0, True), "@ReplyTo", ParameterDirection.Input, 200))
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mPriority, "@Priority", ParameterDirection.Input, 0))
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.Boolean, mReturnReceipt, "@ReturnReceipt", ParameterDirection.Input, 0))
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, sNull(mSubject, 0, True), "@Subject", ParameterDirection.Input, 1000))

        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, sNull(mBody, 0, True), "@Body", ParameterDirection.Input, 0))
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, sNull(mToSuccess, 0, True), "@ToSuccess", ParameterDirection.Input, 0))
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.LongVarChar, sNull(mToFailed, 0, True), "@ToFailed", ParameterDirection.Input, 0))
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, sNull(mSMTPServer, 0, True), "@SMTPServer", ParameterDirection.Input, 200))

        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.VarChar, sNull(mAuthorName, 0, True), "@AuthorName", ParameterDirection.Input, 100))

        ' This throws if gUsr was never set; Save catches the exception and returns False with the
        ' exception text in erMsg.
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
        ' Save reads the new ID from the last element of the array, so this output parameter must
        ' stay last.
        lst.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0))

        Return lst.ToArray(GetType(OleDb.OleDbParameter))
    End Function

    ''' <summary>
    ''' Returns True on success. If the procedure reports failure, it shows a message box and
    ''' returns False. If an exception is thrown, it returns False and puts the full exception text
    ''' in erMsg, with no message box.
    ''' </summary>
    Public Function Save(ByRef erMsg As String) As Boolean
        Try
            Dim param() As OleDb.OleDbParameter = LoadDBParams()

            If Not Globals.DT.ExecuteSP("SaveEmailAlert", param, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, "Save Error")
                Return False
            Else
                ' Only an unsaved record takes the returned ID. With AlertID 0 and @NewID set to
                ' 57, AlertID becomes 57; a record with AlertID 12 keeps 12 whatever comes back.
                If mAlertID <= 0 Then
                    mAlertID = iNull(param(param.Length - 1).Value, 0, True)
                End If
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try

        Return True
    End Function

#End Region

End Class

''' <summary>
''' One alert recipient: identity, name, address, optional lot number and manager, and the addresses
''' as both a list and a string.
''' </summary>
Public Class EmailAlertRecipientXXX
#Region "Properties"
    Private mRefID As Integer
    Private mRefType As ObjectTypes
    Private mDisplayName As String
    Private mFirstName As String
    Private mLastName As String
    Private mUnitAddress As Address
    Private mLotNumber As String
    Private mClientName As String
    Private mManager As String

    Public Property RefID As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal value As Integer)
            mRefID = value
        End Set
    End Property
    Public Property RefType As ObjectTypes
        Get
            Return mRefType
        End Get
        Set(ByVal value As ObjectTypes)
            mRefType = value
        End Set
    End Property
    Public Property DisplayName As String
        Get
            Return mDisplayName
        End Get
        Set(ByVal value As String)
            mDisplayName = value
        End Set
    End Property
    Public Property FirstName As String
        Get
            Return mFirstName
        End Get
        Set(ByVal value As String)
            mFirstName = value
        End Set
    End Property
    Public Property LastName As String
        Get
            Return mLastName
        End Get
        Set(ByVal value As String)
            mLastName = value
        End Set
    End Property
    Public Property UnitAddress As Address
        Get
            Return mUnitAddress
        End Get
        Set(ByVal value As Address)
            mUnitAddress = value
        End Set
    End Property
    ''' <summary>
    ''' True only when an address object exists and its unit number is non-empty.
    ''' </summary>
    Public ReadOnly Property UsingUnitNumber As Boolean
        Get
            If UnitAddress IsNot Nothing AndAlso Not String.IsNullOrEmpty(UnitAddress.UnitNumber) Then Return True
            Return False
        End Get
    End Property
    Public ReadOnly Property UsingLotNumber As Boolean
        Get
            Return Not String.IsNullOrEmpty(LotNumber)
        End Get
    End Property
    ''' <summary>
    ''' A lot number wins over a unit number. LotNumber "14" with UnitNumber "3B" gives "14"; an
    ''' empty LotNumber gives "3B"; no lot and no address gives "".
    ''' </summary>
    Public ReadOnly Property LotUnitNumber As String
        Get
            If Not String.IsNullOrEmpty(LotNumber) Then Return LotNumber
            If UnitAddress IsNot Nothing Then Return UnitAddress.UnitNumber
            Return ""
        End Get
    End Property
    Public Property LotNumber As String
        Get
            Return mLotNumber
        End Get
        Set(ByVal value As String)
            mLotNumber = value
        End Set
    End Property
    Private mEmailString As String
    ''' <summary>
    ''' The getter may rewrite the stored string before returning it, so reading this property can
    ''' change state.
    ''' </summary>
    Public Property EmailString As String
        Get
            If String.IsNullOrEmpty(mEmailString) And mEmails.Count > 0 Then
                mEmailString = ""
                For Each em As String In mEmails
                    If mEmailString = "" Then
                        mEmailString = em
                    Else
                        mEmailString = mEmailString & ";" & em
                    End If
                Next
            ElseIf mEmailString IsNot Nothing AndAlso (mEmailString.Trim = ";" Or mEmailString.ToLower.Trim = "null;") Then
                mEmailString = ""
            End If

            Return mEmailString
        End Get
        Set(ByVal value As String)
            ' Setting the string does not rebuild Emails; only the DataRow constructor calls
            ' LoadEmails.
            mEmailString = value
        End Set
    End Property
    ''' <summary>
    ''' Starts as an empty list, so the Count check in EmailString works for instances made with the
    ''' parameterless constructor.
    ''' </summary>
    Private mEmails As New List(Of String)
    Public Property Emails() As List(Of String)
        Get
            Return mEmails
        End Get
        Set(value As List(Of String))
            mEmails = value
        End Set
    End Property
    Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal value As String)
            mClientName = value
        End Set
    End Property
    Public Property Manager() As String
        Get
            Return mManager
        End Get
        Set(ByVal value As String)
            mManager = value
        End Set
    End Property
#End Region

#Region "New"

    Public Sub New()

    End Sub

    ''' <summary>
    ''' LotNumber and Manager are optional columns, checked with Columns.Contains; every other
    ''' column must be present. RefType takes the integer column as an ObjectTypes value.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        mRefID = iNull(dr("RefID"), 0, True)
        mRefType = iNull(dr("RefType"), 0, True)
        mDisplayName = sNull(dr("DisplayName"), 0, True)
        mFirstName = sNull(dr("FirstName"), 0, True)
        mLastName = sNull(dr("LastName"), 0, True)

        ' An Address is always created here, so UnitAddress is never Nothing after this
        ' constructor, even when every address column is empty.
        mUnitAddress = New Address
        With mUnitAddress
            .Address1 = sNull(dr("Address1"), 0, True)
            .Address2 = sNull(dr("Address2"), 0, True)
            .City = sNull(dr("City"), 0, True)
            .State = sNull(dr("State"), 0, True)
            .Zip = sNull(dr("ZipCode"), 0, True)
            .UnitNumber = sNull(dr("UnitNumber"), 0, True)
            .Country = sNull(dr("Country"), 0, True)
        End With
        If dr.Table.Columns.Contains("LotNumber") Then
            mLotNumber = sNull(dr("LotNumber"), 0, True)
        End If

        mClientName = sNull(dr("ClientName"), 0, True)
        mEmailString = sNull(dr("Emails"), 0, True)
        If dr.Table.Columns.Contains("Manager") Then
            mManager = sNull(dr("Manager"), 0, True)
        End If

        ' Must run after mEmailString is assigned, because LoadEmails parses that string and then
        ' replaces it.
        LoadEmails()
    End Sub

    Private Sub LoadEmails()
        mEmails = New List(Of String)
        Dim ems() As String = mEmailString.Split(";"c)
        Dim eml As String = ""

        For i As Integer = 0 To ems.Length - 1
            Dim e As String = ems(i).Trim
            ' The duplicate check compares lowercase forms, so addresses that differ only in
            ' letter case count as one. Emails and mEmails are the same list here, so each add is
            ' seen by the next check.
            If e <> "" AndAlso Not mEmails.Contains(e.ToLower) Then
                Emails.Add(e.ToLower)
                If eml = "" Then
                    eml = e.ToLower
                Else
                    eml = eml & "; " & e.ToLower
                End If
            End If
        Next

        mEmailString = eml
    End Sub
#End Region

End Class

''' <summary>
''' Groups an alert's ID and subject with a campaign ID, a flag for whether that ID goes in a
''' header, and a result object of any type.
''' </summary>
Public Class EmailAlertReportDataXXX
    Public Property AlertID As Integer
    Public Property Subject As String
    Public Property CampaignID As String
    Public Property CampaignIdInHeader As Boolean
    ''' <summary>
    ''' ResultData is typed Object, so callers must cast it to the type they stored.
    ''' </summary>
    Private mResultData As Object
    Public Property ResultData() As Object
        Get
            Return mResultData
        End Get
        Set(ByVal value As Object)
            mResultData = value
        End Set
    End Property
    Public Sub New(ByVal alertId As Integer, ByVal subject As String, ByVal campaignId As String, ByVal inHeader As Boolean, ByVal resultData As Object)
        Me.AlertID = alertId
        Me.Subject = subject
        Me.CampaignID = campaignId
        Me.CampaignIdInHeader = inHeader
        Me.ResultData = resultData
    End Sub
End Class
