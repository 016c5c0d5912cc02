' Holds one client contact (name, address, access flags, login credentials, signer roles, images,
' group memberships, phones, emails, notes and documents) and moves it between DataRows and stored
' procedures. A DataRow fills the scalar fields through LoadClientContact. Phones and emails load
' lazily when an accessor finds its list empty, while memberships, signature and photo load only
' on explicit calls. Save writes the main row first and reads the new key from the output
' parameter. Only then does it write images, group links, notes, documents, sync state, phones and
' emails under that key. mUserRefID is fixed at construction and is passed to the main save, the
' group links and Delete.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports SharedObjects
Imports System.Data.OleDb
Imports System.Drawing

''' <summary>
''' One instance per contact row. Scalar state lives in private fields, and child lists are owned by
''' the instance and written back by Save according to each item's State.
''' </summary>
Public Class ClientContactXXX

#Region "Constants"
    Private mClientContactID As Integer
    Private mClientID As Integer
    Private mClientName As String
    Private mRefType As ClientContactTypes
    Private mRefID As Integer
    Private mName As String = ""
    ''' <summary>
    ''' Starts at -1 so an object never loaded from a row is sent to the save procedure as -1 rather
    ''' than 0.
    ''' </summary>
    Private mNameOption As Integer = -1
    Private mCompany As String = ""
    Private mUnitNumber As String = ""
    Private mAddress1 As String = ""
    Private mAddress2 As String = ""
    Private mCity As String = ""
    Private mState As String = ""
    Private mZipCode As String = ""
    Private mCountry As String = ""
    ''' <summary>
    ''' Starts empty. An empty list is the trigger for LoadPhones in PrimaryPhone and
    ''' SecondaryPhone, so a contact with no stored phones is queried again on every access.
    ''' </summary>
    Private mPhones As New List(Of Phone)
    ''' <summary>
    ''' Empty means not loaded yet, the same way as mPhones. The email accessors call
    ''' LoadEmailAddresses whenever the count is zero.
    ''' </summary>
    Private mEmailAddresses As New List(Of EmailAddress)
    Private mAllowAccessWeb As Boolean
    Private mAllowAccessDesktop As Boolean
    Private mAllowAccessMobile As Boolean
    Private mCredentialsType As Integer
    Private mLoginID As Integer
    Private mUsername As String = ""
    ''' <summary>
    ''' Held here as it comes out of DECRYPT64 in LoadClientContact. LoadDBParameters passes it back
    ''' through ENCRYPT64 before it is written.
    ''' </summary>
    Private mPassword As String = ""
    Private mAuthorizedSigner As Boolean
    Private mInvoiceApprover As Boolean
    Private mSignature As Bitmap
    Private mPhoto As Bitmap
    Private mSendLetters As Boolean
    ''' <summary>
    ''' Filled only by LoadMembership or by callers through MemberOf. Save deletes every stored
    ''' group link and re-inserts one per entry, so this list fully replaces the stored links.
    ''' </summary>
    Private mMemberOf As New List(Of ClientContactMembership)
    Private mSync As Boolean
    Private mDefaultSigner As Boolean = False
    Private mDocuments As New List(Of Document)
    Private mNotes As New List(Of Note)
    ''' <summary>
    ''' The user id stamped on writes. It comes from gUsr.RefID when gUsr is set, or from the userid
    ''' argument of the connection-string constructor; otherwise it stays 0.
    ''' </summary>
    Private mUserRefID As Integer = 0

#End Region

    ''' <summary>
    '''     An Enumeration of possible Client Contact Reference Types.
    ''' </summary>
    Public Enum ClientContactTypes
        Owner = 0
        Occupant = 1
        Vendor = 2
        Other = 3
    End Enum

#Region "Public Properties"
    ''' <summary>
    ''' Shortcut to GetMembershipString with the same optional flag. It builds the text fresh from
    ''' mMemberOf on every read.
    ''' </summary>
    Public ReadOnly Property MembershipString(Optional ByVal bWithTitles As Boolean = False) As String
        Get
            Return GetMembershipString(bWithTitles)
        End Get
    End Property

    Public Property ClientContactID() As Integer
        Get
            Return mClientContactID
        End Get
        Set(ByVal value As Integer)
            mClientContactID = value
        End Set
    End Property

    Public Property ClientID() As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property

    Public Property ClientName() As String
        Get
            Return mClientName
        End Get
        Set(ByVal Value As String)
            mClientName = Value
        End Set
    End Property

    ''' <summary>
    ''' Exposed as Integer although the field is a ClientContactTypes. Values outside Owner..Other
    ''' are stored unchanged because the enum is not range-checked.
    ''' </summary>
    Public Property RefType() As Integer
        Get
            Return mRefType
        End Get
        Set(ByVal Value As Integer)
            mRefType = Value
        End Set
    End Property

    Public Property RefID() As Integer
        Get
            Return mRefID
        End Get
        Set(ByVal value As Integer)
            mRefID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal value As String)
            mName = value
        End Set
    End Property

    Public Property NameOption() As Integer
        Get
            Return mNameOption
        End Get
        Set(ByVal value As Integer)
            mNameOption = value
        End Set
    End Property

    Public Property Company() As String
        Get
            Return mCompany
        End Get
        Set(ByVal value As String)
            mCompany = value
        End Set
    End Property

    Public Property UnitNumber() As String
        Get
            Return mUnitNumber
        End Get
        Set(ByVal value As String)
            mUnitNumber = value
        End Set
    End Property

    Public Property Address1() As String
        Get
            Return mAddress1
        End Get
        Set(ByVal value As String)
            mAddress1 = value
        End Set
    End Property

    Public Property Address2() As String
        Get
            Return mAddress2
        End Get
        Set(ByVal value As String)
            mAddress2 = value
        End Set
    End Property

    Public Property City() As String
        Get
            Return mCity
        End Get
        Set(ByVal value As String)
            mCity = value
        End Set
    End Property

    Public Property State() As String
        Get
            Return mState
        End Get
        Set(ByVal value As String)
            mState = value
        End Set
    End Property

    Public Property ZipCode() As String
        Get
            Return mZipCode
        End Get
        Set(ByVal value As String)
            mZipCode = value
        End Set
    End Property

    Public Property Country() As String
        Get
            Return mCountry
        End Get
        Set(ByVal value As String)
            mCountry = value
        End Set
    End Property

    Public Property Phones() As List(Of Phone)
        Get
            Return mPhones
        End Get
        Set(ByVal value As List(Of Phone))
            mPhones = value
        End Set
    End Property

    Public Property EmailAddresses() As List(Of EmailAddress)
        Get
            Return mEmailAddresses
        End Get
        Set(ByVal value As List(Of EmailAddress))
            mEmailAddresses = value
        End Set
    End Property

    Public Property AllowAccessWeb() As Boolean
        Get
            Return mAllowAccessWeb
        End Get
        Set(ByVal value As Boolean)
            mAllowAccessWeb = value
        End Set
    End Property

    Public Property AllowAccessDesktop() As Boolean
        Get
            Return mAllowAccessDesktop
        End Get
        Set(ByVal value As Boolean)
            mAllowAccessDesktop = value
        End Set
    End Property

    Public Property AllowAccessMobile() As Boolean
        Get
            Return mAllowAccessMobile
        End Get
        Set(ByVal value As Boolean)
            mAllowAccessMobile = value
        End Set
    End Property

    Public Property CredentialsType() As Integer
        Get
            Return mCredentialsType
        End Get
        Set(ByVal value As Integer)
            mCredentialsType = value
        End Set
    End Property

    Public Property LoginID() As Integer
        Get
            Return mLoginID
        End Get
        Set(ByVal value As Integer)
            mLoginID = value
        End Set
    End Property

    Public Property Username() As String
        Get
            Return mUsername
        End Get
        Set(ByVal value As String)
            mUsername = value
        End Set
    End Property

    Public Property Password() As String
        Get
            Return mPassword
        End Get
        Set(ByVal value As String)
            mPassword = value
        End Set
    End Property

    Public Property AuthorizedSigner() As Boolean
        Get
            Return mAuthorizedSigner
        End Get
        Set(ByVal value As Boolean)
            mAuthorizedSigner = value
        End Set
    End Property

    Public Property InvoiceApprover() As Boolean
        Get
            Return mInvoiceApprover
        End Get
        Set(ByVal value As Boolean)
            mInvoiceApprover = value
        End Set
    End Property

    Public Property Signature() As Bitmap
        Get
            Return mSignature
        End Get
        Set(ByVal value As Bitmap)
            mSignature = value
        End Set
    End Property

    Public Property Photo() As Bitmap
        Get
            Return mPhoto
        End Get
        Set(ByVal value As Bitmap)
            mPhoto = value
        End Set
    End Property

    Public Property SendLetters() As Boolean
        Get
            Return mSendLetters
        End Get
        Set(ByVal value As Boolean)
            mSendLetters = value
        End Set
    End Property

    Public Property MemberOf() As List(Of ClientContactMembership)
        Get
            Return mMemberOf
        End Get
        Set(ByVal value As List(Of ClientContactMembership))
            mMemberOf = value
        End Set
    End Property

    Public Property Sync() As Boolean
        Get
            Return mSync
        End Get
        Set(ByVal Value As Boolean)
            mSync = Value
        End Set
    End Property

    Public Property DefaultSigner() As Boolean
        Get
            Return mDefaultSigner
        End Get
        Set(ByVal Value As Boolean)
            mDefaultSigner = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows the date range of the first membership, in list order, whose StartDate is later than
    ''' dNull(Nothing). For example, a start of 3/1/24 and an end of 2/28/25 give "3/1/24 -
    ''' 2/28/25". An end date not later than both dNull(Nothing) and the start leaves the text as
    ''' "3/1/24 - ". With no qualifying membership the result is "".
    ''' </summary>
    Public ReadOnly Property Term() As String
        Get
            Term = ""
            For Each cm As ClientContactMembership In mMemberOf
                If cm.StartDate > dNull(Nothing) Then
                    Term = Format(cm.StartDate, "M/d/yy") & " - " & IIf(cm.EndDate > dNull(Nothing) And cm.EndDate > cm.StartDate, Format(cm.EndDate, "M/d/yy"), "")
                    Exit For
                End If
            Next
        End Get
    End Property

    ''' <summary>
    ''' Returns the raw name only, so list controls bound to these objects display Name.
    ''' </summary>
    Public Overloads Overrides Function toString() As String
        Return mName
    End Function

    Public Property Documents() As List(Of Document)
        Get
            Return mDocuments
        End Get
        Set(ByVal value As List(Of Document))
            mDocuments = value
        End Set
    End Property

    Public Property Notes() As List(Of Note)
        Get
            Return mNotes
        End Get
        Set(ByVal value As List(Of Note))
            mNotes = value
        End Set
    End Property

    ''' <summary>
    ''' Picks the first phone flagged IsPrimary. Otherwise it falls back to SecondaryPhone, which
    ''' tries IsSecondary, then the first phone, then Nothing. Reading it may run LoadPhones, which
    ''' needs mClientContactID to be set.
    ''' </summary>
    Public ReadOnly Property PrimaryPhone() As Phone
        Get
            If mPhones.Count = 0 Then
                LoadPhones()
            End If

            For Each ph In mPhones
                If ph.IsPrimary Then
                    Return ph
                End If
            Next

            ' Reaching here means no primary flag was found. SecondaryPhone skips its reload
            ' because the list is non-empty, unless the list was empty from the start.
            Return SecondaryPhone
        End Get
    End Property

    ''' <summary>
    ''' The same fallback chain as PrimaryPhone, applied to email addresses: first IsPrimary, then
    ''' first IsSecondary, then the first entry, then Nothing.
    ''' </summary>
    Public ReadOnly Property PrimaryEmail() As EmailAddress
        Get
            If mEmailAddresses.Count = 0 Then
                LoadEmailAddresses()
            End If

            For Each Email In mEmailAddresses
                If Email.IsPrimary Then
                    Return Email
                End If
            Next

            Return SecondaryEmail
        End Get
    End Property

    Public ReadOnly Property SecondaryPhone() As Phone
        Get
            If mPhones.Count = 0 Then
                LoadPhones()
            End If

            For Each ph In mPhones
                If ph.IsSecondary Then
                    Return ph
                End If
            Next


            ' Last resort when no phone is flagged. The earliest entry in load order is used, and
            ' Nothing only when the contact has no phones at all.
            If mPhones.Count > 0 Then
                Return mPhones(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property SecondaryEmail() As EmailAddress
        Get
            If mEmailAddresses.Count = 0 Then
                LoadEmailAddresses()
            End If

            For Each Email In mEmailAddresses
                If Email.IsSecondary Then
                    Return Email
                End If
            Next

            If mEmailAddresses.Count > 0 Then
                Return mEmailAddresses(0)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Chooses the address for mail-matrix output. The first entry with UseInMailMatrix wins;
    ''' otherwise the choice falls through PrimaryEmail, so with three unflagged addresses the first
    ''' one is returned.
    ''' </summary>
    Public ReadOnly Property MailMatrixEmail() As EmailAddress
        Get
            If mEmailAddresses.Count = 0 Then
                LoadEmailAddresses()
            End If

            For Each Email In mEmailAddresses
                If Email.UseInMailMatrix Then
                    Return Email
                End If
            Next

            Return PrimaryEmail
        End Get
    End Property
#End Region

#Region "Methods"
#Region "Constructors"
    ''' <summary>
    ''' Parameterless form used when building a new contact. The user id is taken from gUsr only if
    ''' it exists, otherwise it stays 0.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        If Not gUsr Is Nothing Then
            mUserRefID = gUsr.RefID
        End If
    End Sub

    ''' <summary>
    ''' Same user-id rule as the empty constructor, then copies whatever columns the row provides.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow)
        MyBase.New()
        If Not gUsr Is Nothing Then
            mUserRefID = gUsr.RefID
        End If
        LoadClientContact(dr)
    End Sub

    ''' <summary>
    ''' Used where gUsr is not relied on. It assigns DT a new CaliberData.Data built from the given
    ''' connection string, web service URL and connection type before loading the row, so later
    ''' loads and saves go through that connection.
    ''' </summary>
    Public Sub New(ByVal dr As DataRow, ByVal sconnstring As String, ByVal wsurl As String, ByVal cntype As Enums.ConnectionTypes, ByVal userid As Integer)
        MyBase.New()
        ' The explicit userid always wins here, even when gUsr is set.
        mUserRefID = userid
        DT = New CaliberData.Data(sconnstring, wsurl, cntype)
        LoadClientContact(dr)
    End Sub
#End Region

#Region "Subs and Functions"
    ''' <summary>
    ''' Each column is read only if the row's table has it, so partial query results leave the
    ''' remaining fields at their initial values (for example NameOption stays -1). Values go
    ''' through iNull, sNull and bNull before assignment.
    ''' </summary>
    Private Sub LoadClientContact(ByVal dr As DataRow)
        If dr.Table.Columns.Contains("ClientContactID") Then mClientContactID = iNull(dr("ClientContactID"))
        If dr.Table.Columns.Contains("ClientID") Then mClientID = iNull(dr("ClientID"))
        If dr.Table.Columns.Contains("RefType") Then mRefType = iNull(dr("RefType"))
        If dr.Table.Columns.Contains("RefID") Then mRefID = iNull(dr("RefID"))
        If dr.Table.Columns.Contains("Name") Then mName = sNull(dr("Name"))
        If dr.Table.Columns.Contains("NameOption") Then mNameOption = iNull(dr("NameOption"))
        If dr.Table.Columns.Contains("Company") Then mCompany = sNull(dr("Company"))
        If dr.Table.Columns.Contains("UnitNumber") Then mUnitNumber = sNull(dr("UnitNumber"))
        If dr.Table.Columns.Contains("Address1") Then mAddress1 = sNull(dr("Address1"))
        If dr.Table.Columns.Contains("Address2") Then mAddress2 = sNull(dr("Address2"))
        If dr.Table.Columns.Contains("City") Then mCity = sNull(dr("City"))
        If dr.Table.Columns.Contains("State") Then mState = sNull(dr("State"))
        If dr.Table.Columns.Contains("ZipCode") Then mZipCode = sNull(dr("ZipCode"))
        If dr.Table.Columns.Contains("Country") Then mCountry = sNull(dr("Country"))
        If dr.Table.Columns.Contains("AllowAccessWeb") Then mAllowAccessWeb = bNull(dr("AllowAccessWeb"))
        If dr.Table.Columns.Contains("AllowAccessDesktop") Then mAllowAccessDesktop = bNull(dr("AllowAccessDesktop"))
        If dr.Table.Columns.Contains("AllowAccessMobile") Then mAllowAccessMobile = bNull(dr("AllowAccessMobile"))
        If dr.Table.Columns.Contains("CredentialsType") Then mCredentialsType = iNull(dr("CredentialsType"))
        If dr.Table.Columns.Contains("LoginID") Then mLoginID = iNull(dr("LoginID"))
        If dr.Table.Columns.Contains("Username") Then mUsername = sNull(dr("Username"))
        ' Stored values pass through DECRYPT64 on load and ENCRYPT64 in LoadDBParameters, so the
        ' field holds the form the UI edits.
        If dr.Table.Columns.Contains("Password") Then mPassword = DECRYPT64(sNull(dr("Password")))
        If dr.Table.Columns.Contains("AuthorizedSigner") Then mAuthorizedSigner = bNull(dr("AuthorizedSigner"))
        If dr.Table.Columns.Contains("InvoiceApprover") Then mInvoiceApprover = bNull(dr("InvoiceApprover"))
        If dr.Table.Columns.Contains("SendLetters") Then mSendLetters = bNull(dr("SendLetters"))
        If dr.Table.Columns.Contains("Sync") Then mSync = bNull(dr("Sync"))
        If dr.Table.Columns.Contains("DefaultSigner") Then mDefaultSigner = bNull(dr("DefaultSigner"))
        If dr.Table.Columns.Contains("ClientName") Then mClientName = sNull(dr("ClientName"))
    End Sub

#Region "Database Parameters"
    Private Function LoadDBParameters() As OleDbParameter()
        Dim params As ArrayList = New ArrayList
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mClientContactID, "@ClientContactID"))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID"))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mRefType, "@RefType"))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mRefID, "@RefID"))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mName, "@Name", ParameterDirection.Input, 400))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mNameOption, "@NameOption"))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mCompany, "@Company", ParameterDirection.Input, 400))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mUnitNumber, "@UnitNumber", ParameterDirection.Input, 50))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mAddress1, "@Address1", ParameterDirection.Input, 300))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mAddress2, "@Address2", ParameterDirection.Input, 300))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mCity, "@City", ParameterDirection.Input, 200))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mState, "@State", ParameterDirection.Input, 100))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mZipCode, "@ZipCode", ParameterDirection.Input, 40))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mCountry, "@Country", ParameterDirection.Input, 200))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mAllowAccessWeb, "@AllowAccessWeb"))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mAllowAccessDesktop, "@AllowAccessDesktop"))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mAllowAccessMobile, "@AllowAccessMobile"))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mCredentialsType, "@CredentialsType"))
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, mUsername, "@UserName"))
        ' The password is sent through ENCRYPT64, with the length capped at 100, the counterpart
        ' of the DECRYPT64 call in LoadClientContact.
        params.Add(BuildParam.BuildParam(OleDbType.VarChar, ENCRYPT64(mPassword), "@Password", ParameterDirection.Input, 100))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mSendLetters, "@SendLetters"))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mAuthorizedSigner, "@AuthorizedSigner"))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mInvoiceApprover, "@InvoiceApprover"))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mLoginID, "@LoginID"))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mSync, "@Sync"))
        params.Add(BuildParam.BuildParam(OleDbType.Boolean, mDefaultSigner, "@DefaultSigner"))
        params.Add(BuildParam.BuildParam(OleDbType.Integer, mUserRefID, "@UserID"))
        ' Output slot. After a successful ExecuteSP, Save copies its Value into mClientContactID
        ' for contacts whose id was 0 or less.
        params.Add(BuildParam.BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
        LoadDBParameters = params.ToArray(GetType(OleDbParameter))
    End Function

#End Region

    ''' <summary>
    ''' Fetches the Signature column for this contact's key and decodes it into a Bitmap. It returns
    ''' False and leaves mSignature unchanged when DownloadObject fails; the failure text comes back
    ''' in eMsg.
    ''' </summary>
    Public Function LoadSignature(ByRef eMsg As String) As Boolean
        LoadSignature = False
        Dim data() As Byte = Nothing
        If DT.DownloadObject(data, "ClientContacts", "ClientContactID", "Signature", mClientContactID, eMsg) Then
            Dim mstream As New IO.MemoryStream(data.Length)
            mstream.Write(data, 0, data.Length)

            Dim tmpSignature As New Bitmap(mstream)
            ' GDI+ needs the source stream to stay open for the life of a Bitmap built from it.
            ' Copying into a second Bitmap lets the temporary image and the stream be disposed
            ' right away.
            mSignature = New Bitmap(tmpSignature)
            tmpSignature.Dispose()
            mstream.Close()
            mstream.Dispose()

            LoadSignature = True
        End If
    End Function

    ''' <summary>
    ''' Same download-and-copy steps as LoadSignature, applied to the Photo column, with the result
    ''' stored in mPhoto.
    ''' </summary>
    Public Function LoadPhoto(ByRef eMsg As String) As Boolean
        LoadPhoto = False
        Dim data() As Byte = Nothing
        If DT.DownloadObject(data, "ClientContacts", "ClientContactID", "Photo", mClientContactID, eMsg) Then
            Dim mstream As New IO.MemoryStream(data.Length)
            mstream.Write(data, 0, data.Length)

            Dim tmpPhoto As New Bitmap(mstream)
            mPhoto = New Bitmap(tmpPhoto)
            tmpPhoto.Dispose()
            mstream.Close()
            mstream.Dispose()

            LoadPhoto = True
        End If
    End Function


    ''' <summary>
    ''' Uploads the signature as JPEG only when an image exists and the contact is an authorized
    ''' signer. In any other case it runs DeleteClientContactSignature, so clearing AuthorizedSigner
    ''' removes the stored signature on the next save. Exceptions are returned as False with the
    ''' message in eMsg.
    ''' </summary>
    Private Function SaveSignature(ByRef eMsg As String) As Boolean
        SaveSignature = False
        Try
            If Not mSignature Is Nothing And mAuthorizedSigner Then
                Dim data() As Byte = Nothing
                Dim mstream As New IO.MemoryStream()
                ' Re-encodes through a fresh Bitmap so the saved bytes are always JPEG, whatever
                ' format mSignature was loaded from.
                Dim img As New Bitmap(CType(mSignature, System.Drawing.Image))
                img.Save(mstream, System.Drawing.Imaging.ImageFormat.Jpeg)
                img.Dispose()
                data = mstream.ToArray

                If DT.UploadObject(data, "ClientContacts", "ClientContactID", "Signature", mClientContactID, eMsg) Then
                    mstream.Close()
                    mstream.Dispose()
                    SaveSignature = True
                Else
                    mstream.Close()
                    mstream.Dispose()
                End If
            Else
                Dim iSql As String = "EXEC [DeleteClientContactSignature] " & iNull(mClientContactID, 1)
                If DT.ExecuteSQL(iSql, eMsg) Then
                    SaveSignature = True
                End If
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same shape as SaveSignature, but gated only on mPhoto being set. A Nothing photo deletes the
    ''' stored one through DeleteClientContactPhoto.
    ''' </summary>
    Private Function SavePhoto(ByRef eMsg As String) As Boolean
        SavePhoto = False
        Try
            If Not mPhoto Is Nothing Then
                Dim data() As Byte = Nothing
                Dim mstream As New IO.MemoryStream()
                Dim img As New Bitmap(CType(mPhoto, System.Drawing.Image))
                img.Save(mstream, System.Drawing.Imaging.ImageFormat.Jpeg)
                img.Dispose()
                data = mstream.ToArray

                If DT.UploadObject(data, "ClientContacts", "ClientContactID", "Photo", mClientContactID, eMsg) Then
                    mstream.Close()
                    mstream.Dispose()
                    SavePhoto = True
                Else
                    mstream.Close()
                    mstream.Dispose()
                End If
            Else
                Dim iSql As String = "EXEC [DeleteClientContactPhoto] " & iNull(mClientContactID, 1)
                If DT.ExecuteSQL(iSql, eMsg) Then
                    SavePhoto = True
                End If
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Replaces mMemberOf with the rows from LoadMembership. It returns False, leaving the existing
    ''' list untouched, when SelectFill produced no "LM" table, and True otherwise, including for
    ''' zero rows.
    ''' </summary>
    Public Function LoadMembership(ByRef eMsg As String) As Boolean
        Dim ds As New DataSet
        Dim iSql As String = "EXEC LoadMembership " & iNull(mClientContactID, 1)
        Call DT.SelectFill(iSql, "LM", ds, eMsg)
        If ds.Tables("LM") Is Nothing Then
            Return False
        End If

        mMemberOf.Clear()

        For Each drw As DataRow In ds.Tables("LM").Rows
            Dim li As New ClientContactMembership()
            li.ID = iNull(drw("ID"))
            ' The procedure's column is named ContactID, not ClientContactID.
            li.ClientContactID = iNull(drw("ContactID"))
            li.ContactGroupName = sNull(drw("ContactGroupName"))
            li.ContactGroupID = iNull(drw("ContactGroupID"))
            li.Title = sNull(drw("Title"))
            li.StartDate = dNull(drw("StartDate"))
            li.EndDate = dNull(drw("EndDate"))
            mMemberOf.Add(li)
        Next
        LoadMembership = True
    End Function

    ''' <summary>
    ''' Joins the memberships with ", ". Each group name is followed by a bracketed date status: no
    ''' end date gives "1/5/24-[no expiration]", an end before today gives "EXPIRED", and otherwise
    ''' both dates are shown. With bWithTitles and a non-empty title, the title comes first, as in
    ''' "Board (Chair - 1/5/24-12/31/25)"; without titles the same entry reads "Board
    ''' (1/5/24-12/31/25)".
    ''' </summary>
    Function GetMembershipString(Optional ByVal bWithTitles As Boolean = False) As String
        GetMembershipString = ""
        For Each c As ClientContactMembership In mMemberOf
            Dim s As String = ""
            ' Compared against dNull(Nothing) so a missing end date is treated as open-ended
            ' before the expiry test runs.
            If c.EndDate <= dNull(Nothing) Then
                s = Format(c.StartDate, "M/d/yy") & "-[no expiration]"
            ElseIf c.EndDate < Today Then
                s = "EXPIRED"
            Else
                s = Format(c.StartDate, "M/d/yy") & "-" & Format(c.EndDate, "M/d/yy")
            End If

            If GetMembershipString = "" Then
                GetMembershipString = c.ContactGroupName & IIf(bWithTitles And c.Title <> "", " (" & c.Title & IIf(bWithTitles, IIf(c.Title <> "", " - ", " (") & s, "") & ")", IIf(s <> "", " (" & s & ")", ""))
            Else
                GetMembershipString = GetMembershipString & ", " & c.ContactGroupName & IIf(bWithTitles And c.Title <> "", " (" & c.Title & IIf(bWithTitles, IIf(c.Title <> "", " - ", " (") & s, "") & ")", IIf(s <> "", " (" & s & ")", ""))
            End If
        Next
    End Function

#End Region

#Region "Save - Delete"
    ''' <summary>
    ''' Writes the main row, then everything keyed by mClientContactID. A failing main save shows a
    ''' message box and returns False before any child write. After that, child failures only leave
    ''' text in eMsg and the function still returns True. bSyncChanged forces the sync procedure
    ''' even for existing contacts.
    ''' </summary>
    Public Function Save(ByVal bSyncChanged As Boolean, ByRef eMsg As String) As Boolean
        Dim objectlist As New ArrayList

        ' Captured before the save because mClientContactID is replaced with the new key just
        ' below, which would hide that the contact was new.
        Dim bNew As Boolean = (mClientContactID <= 0)
        Dim iSql As String = ""
        Dim params() As OleDbParameter = LoadDBParameters()
        If Not DT.ExecuteSP("SaveClientContact", params, eMsg) Then
            MsgBox(eMsg, MsgBoxStyle.Exclamation, "Save Error")
            Return False
        Else
            If mClientContactID <= 0 Then
                ' The last parameter is @NewID from LoadDBParameters. iNull converts its Value to
                ' the integer key used by every later step.
                mClientContactID = iNull(params(params.Length - 1).Value)
            End If

            SaveSignature(eMsg)
            SavePhoto(eMsg)

            ' Clears all existing group links so the loop below can rebuild them exactly from
            ' mMemberOf. An empty list therefore leaves the contact in no groups.
            iSql = "EXEC DeleteContactToContactGroupLinks " & iNull(mClientContactID, 1)
            Call DT.ExecuteSQL(iSql, eMsg)

            For Each li As ClientContactMembership In mMemberOf
                Dim linkParams As New List(Of OleDbParameter)
                linkParams.Add(BuildParam.BuildParam(OleDbType.VarChar, sNull(li.Title), "@Title"))
                ' Only Title is bound as a parameter, through the "?" placeholder. The ids, dates
                ' and user id are formatted into the SQL text through iNull and dNull.
                iSql = "EXEC SaveContactToContactGroupLink " & iNull(li.ID, 1) & ", " & iNull(mClientContactID, 1) & ", " & iNull(li.ContactGroupID, 1) & ", ?, " & dNull(li.StartDate, 1) & ", " & dNull(li.EndDate, 1) & ", " & iNull(mUserRefID, 1) & ", 0"
                Call DT.ExecuteSQL(iSql, eMsg, linkParams)
            Next

            ' Notes with NoChange are skipped. Every other note is re-pointed at this contact's
            ' key before saving, so notes added to a new contact get the freshly assigned id.
            For Each nt As Note In mNotes
                If nt.State <> Enums.ObjectStates.NoChange Then
                    nt.RefID = mClientContactID
                    nt.Save(eMsg, iNull(mClientID))
                End If
            Next

            For Each doc As Document In mDocuments
                ' New and modified documents are attached to this contact's key and saved; deleted
                ' ones are removed. Both use a ConnectionParameters built from DT and gUsr.
                If doc.State = Enums.ObjectStates.New Or doc.State = Enums.ObjectStates.Modified Then 'document was added or changed
                    doc.ItemID = mClientContactID
                    If Not doc.Save(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), eMsg) Then
                    End If
                ElseIf doc.State = Enums.ObjectStates.Deleted Then
                    doc.Delete(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), eMsg)
                End If
            Next

            ' A new contact created with Sync on triggers the sync procedure even when the caller
            ' did not pass bSyncChanged. For example, bNew True with mSync True runs it, while
            ' bNew True with mSync False does not.
            If bSyncChanged Or (bNew And mSync) Then
                iSql = "EXEC ClientContactSyncChanged " & iNull(mClientContactID, 1) & ", " & iNull(mRefID, 1) & ", " & iNull(mRefType, 1) & ", " & bNull(mSync, 1)
                Call DT.ExecuteSQL(iSql, eMsg)
            End If

            objectlist.Clear()

            ' A single ConnectionParameters is shared by every phone and email call below.
            Dim cn As New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)
            For Each o As Phone In mPhones
                o.RefID = mClientContactID
                o.RefType = Enums.ObjectTypes.ClientContact
                Select Case o.State
                    Case Enums.ObjectStates.New
                        ' New phones keep their PhoneID only when Sync is on; otherwise the id is
                        ' reset to 0 before saving.
                        If Not mSync Then
                            o.PhoneID = 0
                        End If
                        Call o.Save(cn, eMsg)
                    Case Enums.ObjectStates.Modified
                        Call o.Save(cn, eMsg)
                    Case Enums.ObjectStates.Deleted
                        Call o.Delete(cn, eMsg)
                        ' Deleted phones are collected and removed after the loop, because
                        ' removing from mPhones inside its own For Each would throw when the
                        ' enumeration continues.
                        objectlist.Add(o)
                    Case Enums.ObjectStates.NoChange 'unchanged
                End Select
            Next
            For Each o As Phone In objectlist
                Call mPhones.Remove(o)
            Next
            objectlist.Clear()
            ' Same state handling as the phone loop. New emails lose their EmailID when Sync is
            ' off, and deleted ones are removed from the list afterwards.
            For Each o As EmailAddress In mEmailAddresses
                o.RefID = mClientContactID
                o.RefType = Enums.ObjectTypes.ClientContact
                Select Case o.State
                    Case Enums.ObjectStates.New
                        If Not mSync Then
                            o.EmailID = 0
                        End If
                        Call o.Save(cn, eMsg)
                    Case Enums.ObjectStates.Modified
                        Call o.Save(cn, eMsg)
                    Case Enums.ObjectStates.Deleted
                        Call o.Delete(cn, eMsg)
                        objectlist.Add(o)
                    Case Enums.ObjectStates.NoChange 'unchanged
                End Select
            Next
            For Each o As EmailAddress In objectlist
                Call mEmailAddresses.Remove(o)
            Next

            Return True
        End If
    End Function

    ''' <summary>
    ''' Calls DeleteObject with the ClientContact object type, this contact's key and the user id.
    ''' It returns True whatever the SQL call reports; any message is left in eMsg.
    ''' </summary>
    Public Function Delete(ByRef eMsg As String) As Boolean
        Dim iSql As String = ""
        iSql = "EXEC DeleteObject " & iNull(Enums.ObjectTypes.ClientContact, 1) & ", " & iNull(mClientContactID, 1) & ", " & iNull(mUserRefID, 1)
        Call DT.ExecuteSQL(iSql, eMsg)
        Return True
    End Function
#End Region

#Region "Load Phones, EmailAddresses for ServiceProvider"
    ''' <summary>
    ''' Reloads phones for this contact from the LoadPhones procedure, clearing the current list
    ''' first, so unsaved in-memory changes are discarded. The fourth SelectFill argument is lwhere
    ''' rather than a caller's eMsg, so any error text stays inside this method.
    ''' </summary>
    Sub LoadPhones()
        Dim ds As New DataSet
        Dim lwhere As String = ""
        mPhones.Clear()
        Dim iSql As String
        iSql = "EXEC LoadPhones " & iNull(Enums.ObjectTypes.ClientContact, 1) & ", " & iNull(mClientContactID, 1)
        Call DT.SelectFill(iSql, "P", ds, lwhere)
        ' Unlike LoadEmailAddresses, there is no check that table "P" was produced before its rows
        ' are read.
        For Each drw As DataRow In ds.Tables("P").Rows
            Dim li As New Phone(drw)
            mPhones.Add(li)
        Next
    End Sub

    ''' <summary>
    ''' Same reload pattern as LoadPhones for email addresses. It returns early with an empty list
    ''' when SelectFill produced no "E" table.
    ''' </summary>
    Sub LoadEmailAddresses()
        Dim ds As New DataSet
        Dim lwhere As String = ""
        mEmailAddresses.Clear()
        Dim iSql As String
        iSql = "EXEC LoadEmails " & iNull(Enums.ObjectTypes.ClientContact, 1) & ", " & iNull(mClientContactID, 1)
        Call DT.SelectFill(iSql, "E", ds, lwhere)
        If ds.Tables("E") Is Nothing Then
            Return
        End If
        For Each drw As DataRow In ds.Tables("E").Rows
            Dim li As New EmailAddress(drw)
            mEmailAddresses.Add(li)
        Next
    End Sub
#End Region

#End Region

End Class
