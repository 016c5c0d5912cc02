''' <summary>
''' Sends one email alert per address to the contacts and client contacts handed to the form, then
''' logs the send and can record notes against the recipients. On load, LoadEmailSettings resolves
''' the server, sender name, reply-to and from address through LocalEmailSetting, which lazily
''' merges per-type settings from GlobalEmailSetting. LoadRecipients then fills the grid from the
''' constructor's list. btnSend_Click validates the form, builds a deduplicated address list from
''' the checked rows and the extra-recipients box, and sends a single reused MailMessage once per
''' address. While sending it fills arSuccess and arFail and checks bCancel after each message.
''' Afterwards it saves a history record, can create notes for recipients with a delivered address,
''' and can show an HTML report built from the two lists; attachments are kept in arAttachments and
''' shown as small owner-painted panels that are rebuilt whenever the list changes.
''' </summary>
Public Class frmEmailAlert

#Region "Member Variables and Constants"
    ''' <summary>
    ''' Objects supplied by the caller; LoadRecipients fills cells only for Contact and
    ''' ClientContact entries, and each entry becomes the Tag of its grid row so later steps can
    ''' read it back.
    ''' </summary>
    Dim arRecipients As ArrayList
    Dim mSMTPServer As String
    Dim mDisplayName As String
    Dim mReplyToAddress As String
    ''' <summary>
    ''' Addresses delivered in the current send, stored exactly as passed to the To list; cleared at
    ''' the start of every send and read by the report, WasSuccess and lblSuccess.
    ''' </summary>
    Dim arSuccess As New ArrayList
    ''' <summary>
    ''' Failures as "address:  message" strings, so entries here never equal a bare address; cleared
    ''' with arSuccess at the start of each send.
    ''' </summary>
    Dim arFail As New ArrayList
    ''' <summary>
    ''' Set by popFileClose while a send is running and checked after each message, so cancelling
    ''' stops before the next address; the send's Finally resets it.
    ''' </summary>
    Dim bCancel As Boolean = False
    Dim arAttachments As New ArrayList
    ''' <summary>
    ''' Panel last clicked in pnlAttachments; it is painted highlighted and is the one
    ''' RemoveToolStripMenuItem removes.
    ''' </summary>
    Private selAttachment As Panel
    ''' <summary>
    ''' Per-run cache of EmailAlertCategory entries keyed by note type, cleared at the start of each
    ''' CreateNotes call.
    ''' </summary>
    Dim arEmailAlertCategoryIDs As New ArrayList
    ''' <summary>
    ''' Value written to every check cell on the next header click; starting False means the first
    ''' click unchecks all rows, matching the initial "Uncheck All" tooltip.
    ''' </summary>
    Dim bSelect As Boolean = False
    ''' <summary>
    ''' Set when any Contact row is loaded; only Contact rows carry first and last names, so the
    ''' Load handler hides those columns otherwise.
    ''' </summary>
    Dim bHasContactRecipients As Boolean = False
    Private fIBox As kwInputBox
    ''' <summary>
    ''' The current user's address is fetched once per form instance and reused; the flag records
    ''' that the lookup already ran.
    ''' </summary>
    Private bUsersEmailAddressSet As Boolean = False, mCurUsersEmailAddress As String = ""
    ''' <summary>
    ''' Both setting objects are filled on first use by LocalEmailSetting and GlobalEmailSetting and
    ''' then kept for the life of the form.
    ''' </summary>
    Private mLocalEmailSetting As EmailFactory.Email = Nothing
    Private mGlobalEmailSetting As EmailFactory.Email = Nothing
#End Region

#Region "Constructor"
    ''' <summary>
    ''' The list is only stored here; the grid is filled later in the Load handler, after the
    ''' settings have loaded.
    ''' </summary>
    Public Sub New(arR As ArrayList)

        ' This call is required by the designer.
        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        arRecipients = arR
    End Sub
#End Region

#Region "Page Behavior Procedures"
    ''' <summary>
    ''' Rebuilds every row from arRecipients, starting each row checked; the type label in the last
    ''' cell only shows which kind of object the row came from.
    ''' </summary>
    Private Sub LoadRecipients()
        dgMain.Rows.Clear()
        For dgRow As Integer = 0 To arRecipients.Count - 1
            Dim dgR As New DataGridViewRow
            Dim addr As String = ""
            dgR.Tag = arRecipients(dgRow)
            If TypeOf arRecipients(dgRow) Is CommonClasses.Contact Then
                Dim contact As CommonClasses.Contact = CType(arRecipients(dgRow), CommonClasses.Contact)
                ' Optional parts add ", part" only when non-blank. Example: Address1 "12 Main",
                ' City "Springfield", other parts blank gives "12 Main, Springfield  ".
                addr = contact.Address1 & IIf(contact.UnitNumber <> "", ", " & contact.UnitNumber, "") & IIf(contact.Address2 <> "", ", " & contact.Address2, "") & ", " & contact.City & IIf(contact.State <> "", ", " & contact.State, "") & "  " & contact.ZipCode

                ' When every part is blank the string is ", " plus two spaces, which trims to ",",
                ' so a contact with no address shows an empty cell instead.
                If addr.Trim = "," Then
                    addr = ""
                End If

                ' Argument order must match the designer column order: check value True, display
                ' name, first name, last name, emails, address, type label.
                dgR.CreateCells(dgMain, True, contact.DisplayName, contact.FirstName1, contact.LastName1, GetMMEmails(contact), addr, "Contact")

                bHasContactRecipients = True

            ElseIf TypeOf arRecipients(dgRow) Is CommonClasses.ClientContact Then
                Dim clientContact As CommonClasses.ClientContact = CType(arRecipients(dgRow), CommonClasses.ClientContact)
                addr = clientContact.Address.Address1 & IIf(clientContact.Address.Address2 <> "", ", " & clientContact.Address.Address2, "") & ", " & clientContact.Address.City & IIf(clientContact.Address.State <> "", ", " & clientContact.Address.State, "") & "  " & clientContact.Address.Zip
                If addr.Trim = "," Then
                    addr = ""
                End If
                ' Client contacts have no separate first or last name, so those two cells are left
                ' blank.
                dgR.CreateCells(dgMain, True, clientContact.Name, "", "", GetMMEmails(clientContact), addr, "Client Contact")

            End If
            dgMain.Rows.Add(dgR)
        Next
        lblCount.Text = "Count:  " & dgMain.Rows.Count
    End Sub

    ''' <summary>
    ''' Joins only the addresses flagged for mail matrix use, separated by "; ". Example: a@x and
    ''' b@x flagged, c@x not, gives "a@x; b@x"; BuildEmailAddressList later splits on ";" and trims
    ''' each part.
    ''' </summary>
    Private Function GetMMEmails(c As CommonClasses.Contact) As String
        ' only load the emails to be used with mail matrix
        Dim sEmail As String = ""
        For Each em As CommonClasses.EmailAddress In c.EmailAddresses
            If em.UseInMailMatrix Then
                If sEmail = "" Then
                    sEmail = em.Email
                Else
                    sEmail &= "; " & em.Email
                End If
            End If
        Next

        Return sEmail
    End Function

    ''' <summary>
    ''' Unlike the Contact overload, this one loads the addresses from the store first; the error
    ''' text from the load is not checked, so a failed load simply yields fewer or no addresses.
    ''' </summary>
    Public Function GetMMEmails(ByVal cc As CommonClasses.ClientContact) As String
        ' only load the emails to be used with mail matrix
        Dim sEmail As String = ""
        Dim err As String = ""
        cc.LoadEmailAddresses(err)
        For Each em As CommonClasses.EmailAddress In cc.EmailAddresses
            If em.UseInMailMatrix Then
                If sEmail = "" Then
                    sEmail = em.Email
                Else
                    sEmail &= "; " & em.Email
                End If
            End If
        Next

        Return sEmail
    End Function

    ''' <summary>
    ''' Builds one HTML page with the subject, the date, one line per delivered address and one line
    ''' per failure entry, then hands it to the report viewer.
    ''' </summary>
    Private Sub RunEmailAlertReport(ByVal subj As String)
        Dim s As String = "", i As Integer = 0

        s = s &
            "<html>" & vbCrLf &
            "<body style=""font-family:Arial; "">" & vbCrLf &
            "  <table border=""0"" width=""100%"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf &
            "    <tr>" & vbCrLf &
            "      <td colspan=""5"" align=""center"" style=""font-size:14pt;"">" & vbCrLf &
            "        Email Alert Report</td>" & vbCrLf &
            "    </tr>" & vbCrLf &
            "    <tr>" & vbCrLf &
            "      <td colspan=""5"" align=""center"">" & vbCrLf &
            "        " & Today & "</td>" & vbCrLf &
            "    </tr>" & vbCrLf &
            "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf &
            "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf &
            "    <tr><td colspan=""5"">Subject:&nbsp;&nbsp;" & subj & "<br /><br /></td></tr>" & vbCrLf &
            "    <tr>" & vbCrLf &
            "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbCrLf &
            "        This email alert was sent successfully to the following email addresses:&nbsp;&nbsp;</td>" & vbCrLf &
            "    </tr>" & vbCrLf &
            "    <tr>" & vbCrLf &
            "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf

        ' Entries appear in send order, because the send loop appends to arSuccess and arFail as
        ' each message completes.
        For i = 0 To arSuccess.Count - 1
            s = s & "        " & arSuccess(i).ToString & "<br />" & vbCrLf
        Next

        s = s &
            "        </td>" & vbCrLf &
            "    </tr>" & vbCrLf &
            "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf &
            "    <tr>" & vbCrLf &
            "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbCrLf &
            "        The following email addresses failed:&nbsp;&nbsp;</td>" & vbCrLf &
            "    </tr>" & vbCrLf &
            "    <tr>" & vbCrLf &
            "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf

        For i = 0 To arFail.Count - 1
            s = s & "        " & arFail(i).ToString & "<br />" & vbCrLf
        Next

        s = s &
            "        </td>" & vbCrLf &
            "    </tr>" & vbCrLf &
            "  </table>" & vbCrLf &
            "</body>" & vbCrLf &
            "</html>" & vbCrLf

        ' The viewer is shown modelessly, so the alert form stays usable while the report is open.
        Dim rpt = New Reports.frmReportViewer(s, AlmeVo.Enums.ReportTypes.EmailAlertReport)
        rpt.Show()
    End Sub

    ''' <summary>
    ''' Creates one note for each row that is still checked in the grid, but saves a note only when
    ''' WasSuccess finds one of that recipient's mail-matrix addresses in arSuccess. The grid is
    ''' read again here, so a row unchecked after the send gets no note.
    ''' </summary>
    Private Sub CreateNotes(ByVal subj As String, ByVal body As String, ByVal author As String, arSuccess As ArrayList)
        Dim n As CommonClasses.Note, err As String = "", success As Boolean
        ' Clearing the cache makes each run look categories up afresh rather than reusing results
        ' from an earlier send.
        arEmailAlertCategoryIDs.Clear()
        For Each dc As DataGridViewRow In dgMain.Rows
            If AlmeVo.xNullFunctions.bNull(dc.Cells(colSelect.Index).Value, 0, True) Then
                n = New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
                success = WasSuccess(dc.Tag, arSuccess)
                With n
                    .Author = author
                    .AuthorID = SharedObjects.Globals.gUsr.RefID
                    .Category = "Email Alert"
                    .CategoryID = GetEmailAlertCategoryID(dc.Tag)
                    .InternalViewOnly = False
                    ' Example: subject "Closure" gives "Sent:  <now>", a line "Subject:  Closure",
                    ' a blank line, then the body as typed, before any [Name] substitution.
                    .NoteText = "Sent:  " & Now & vbCrLf & "Subject:  " & subj & vbCrLf & vbCrLf & body
                    .NoteDate = Now
                    ' Contacts resolve to a unit account id through GetID; client contacts use
                    ' their ClientContactID unless the RefType 0 branch below overrides it.
                    .RefID = GetID(dc.Tag)
                    If TypeOf dc.Tag Is CommonClasses.Contact Then
                        .RefType = AlmeVo.Enums.ObjectTypes.UnitAccount
                        .Type = AlmeVo.Enums.NoteTypes.UnitAccount
                    ElseIf TypeOf dc.Tag Is CommonClasses.ClientContact Then
                        ' A client contact with RefType 0 is filed against the unit account linked
                        ' to its RefID, using the same note types as a Contact.
                        If DirectCast(dc.Tag, CommonClasses.ClientContact).RefType = 0 Then
                            .RefType = AlmeVo.Enums.ObjectTypes.UnitAccount
                            .Type = AlmeVo.Enums.NoteTypes.UnitAccount
                            .RefID = GetUnitAccountIDFromContactID(CType(dc.Tag, CommonClasses.ClientContact).RefID)
                        Else
                            .RefType = AlmeVo.Enums.ObjectTypes.ClientContact
                            .Type = AlmeVo.Enums.NoteTypes.ClientContact
                        End If
                    End If
                    If success Then
                        ' The error text from Save is not checked, so a failed save leaves no
                        ' trace on screen.
                        .Save(err, 0)
                    End If

                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first non-deleted link's unit account id, or 0 whenever SelectScalarInteger
    ''' reports failure.
    ''' </summary>
    Function GetUnitAccountIDFromContactID(ByVal ContactID As Integer) As Integer
        Dim s As String = ""
        Dim i As Integer = 0
        Dim sql As String = ""

        sql = "SELECT TOP 1 UnitAccountID FROM LinkContactToUnitAccount WHERE ContactID = " & AlmeVo.xNullFunctions.iNull(ContactID, 1, True) & " AND IsDeleted = 0"
        If Globals.DT.SelectScalarInteger(sql, i, s) Then
            Return i
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns True when any mail-matrix address of the recipient appears in arSuccess;
    ''' ArrayList.Contains compares strings exactly, so the case must match the text that was sent.
    ''' </summary>
    Private Function WasSuccess(ByVal obj As Object, ByVal arSuccess As ArrayList) As Boolean
        If TypeOf obj Is CommonClasses.Contact Then
            Dim c As CommonClasses.Contact = CType(obj, CommonClasses.Contact)
            For Each em As CommonClasses.EmailAddress In c.EmailAddresses
                If em.UseInMailMatrix And arSuccess.Contains(em.Email) Then
                    Return True
                End If
            Next
            Return False
        ElseIf TypeOf obj Is CommonClasses.ClientContact Then
            Dim cc As CommonClasses.ClientContact = CType(obj, CommonClasses.ClientContact)
            Dim err As String = ""
            ' Addresses are loaded only when the list is empty; LoadRecipients already loaded them
            ' through GetMMEmails, so this normally reuses them.
            If cc.EmailAddresses.Count = 0 Then
                cc.LoadEmailAddresses(err)

            End If
            For Each em As CommonClasses.EmailAddress In cc.EmailAddresses
                If em.UseInMailMatrix And arSuccess.Contains(em.Email) Then
                    Return True
                End If
            Next
            Return False
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Looks in the per-run cache by note type first, and on a miss runs GetEmailAlertCategoryID
    ''' with the object type and id. Example: if the first Contact row's query returns 7, every
    ''' later Contact row in the same run gets 7 without another query.
    ''' </summary>
    Private Function GetEmailAlertCategoryID(ByVal obj As Object) As Integer
        Dim sql As String = ""
        Dim obt As AlmeVo.Enums.ObjectTypes
        Dim nt As AlmeVo.Enums.NoteTypes
        Dim Id As Integer = 0
        Dim CategoryID As Integer = 0

        If TypeOf obj Is CommonClasses.Contact Then
            obt = AlmeVo.Enums.ObjectTypes.Contact
            nt = AlmeVo.Enums.NoteTypes.UnitAccount
            Id = CType(obj, CommonClasses.Contact).ContactID
            CategoryID = FindCategoryID(nt)
        ElseIf TypeOf obj Is CommonClasses.ClientContact Then
            obt = AlmeVo.Enums.ObjectTypes.ClientContact
            nt = AlmeVo.Enums.NoteTypes.ClientContact
            ' Contacts pass their ContactID, while client contacts pass their ClientID rather than
            ' the ClientContactID.
            Id = CType(obj, CommonClasses.ClientContact).ClientID
            CategoryID = FindCategoryID(nt)
        End If
        Dim s As String = ""
        ' The result is cached even when it is 0, but FindCategoryID skips zero entries, so a zero
        ' result is queried again for the next row of that type.
        If CategoryID = 0 Then
            sql = "EXEC GetEmailAlertCategoryID " & AlmeVo.xNullFunctions.iNull(obt, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(Id, 1, True)
            Globals.DT.SelectScalarInteger(sql, CategoryID, s)
            Dim ea As New EmailAlertCategory
            ea.Type = nt
            ea.CategoryID = CategoryID
            arEmailAlertCategoryIDs.Add(ea)
        End If

        Return CategoryID
    End Function

    Private Function FindCategoryID(ByVal nt As AlmeVo.Enums.NoteTypes) As Integer
        'a method that looks in arEmailAlertCategoryIDs and if it finds a match returns the CategoryID else returns zero
        For Each obj As EmailAlertCategory In arEmailAlertCategoryIDs
            ' The first cached entry with this note type and a positive id wins.
            If obj.Type = nt And obj.CategoryID > 0 Then
                Return obj.CategoryID
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Gives the RefID for a note: a Contact maps to the scalar result of
    ''' GetUnitAccountIDFromContactID, a ClientContact to its ClientContactID, and any other object
    ''' to 0.
    ''' </summary>
    Private Function GetID(ByVal obj As Object) As Integer
        If TypeOf obj Is CommonClasses.Contact Then
            Dim Id As Integer = 0
            Dim s, sql As String
            s = ""
            sql = "EXEC GetUnitAccountIDFromContactID " & AlmeVo.xNullFunctions.iNull(CType(obj, CommonClasses.Contact).ContactID, 1, True)
            Globals.DT.SelectScalarInteger(sql, Id, s)
            Return Id
        ElseIf TypeOf obj Is CommonClasses.ClientContact Then
            Return CType(obj, CommonClasses.ClientContact).ClientContactID
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Replaces every "[Name]" token with the name of the first checked row whose email cell
    ''' contains the address as a substring. Example: "Dear [Name]," sent to bob@x from a row named
    ''' "Bob Smith" becomes "Dear Bob Smith,". Addresses typed into Other Recipients that match no
    ''' row leave the text unchanged.
    ''' </summary>
    Private Function Parse(ByVal text As String, ByVal email As String) As String
        For Each r As DataGridViewRow In dgMain.Rows
            If AlmeVo.xNullFunctions.bNull(r.Cells(colSelect.Index).Value, 0, True) Then
                If r.Cells(colEmail.Index).Value.ToString.Contains(email) Then
                    If TypeOf r.Tag Is CommonClasses.Contact Then
                        Dim c As CommonClasses.Contact = CType(r.Tag, CommonClasses.Contact)
                        text = text.Replace("[Name]", c.DisplayName)
                        Exit For
                    ElseIf TypeOf r.Tag Is CommonClasses.ClientContact Then
                        Dim c As CommonClasses.ClientContact = CType(r.Tag, CommonClasses.ClientContact)
                        text = text.Replace("[Name]", c.Name)
                        Exit For
                    Else
                        ' A checked row holding any other object type ends the search without a
                        ' replacement.
                        Exit For
                    End If
                End If
            End If
        Next
        Return text
    End Function

    ''' <summary>
    ''' Collects addresses from checked rows in grid order, then from Other Recipients, trimming
    ''' each one and dropping blanks and exact duplicates. Example: a row with "a@x; b@x" plus Other
    ''' "b@x;c@x" gives a@x, b@x, c@x.
    ''' </summary>
    Private Function BuildEmailAddressList() As ArrayList
        Dim ary As New ArrayList
        For Each r As DataGridViewRow In dgMain.Rows
            If AlmeVo.xNullFunctions.bNull(r.Cells(colSelect.Index).Value, 0, True) Then
                Dim emlAddrs As String() = r.Cells(colEmail.Index).Value.split(";")
                For i As Integer = 0 To emlAddrs.Length - 1
                    If emlAddrs(i).Trim <> "" AndAlso Not ary.Contains(emlAddrs(i).Trim) Then ary.Add(emlAddrs(i).Trim)
                Next
            End If
        Next
        Dim ar As String() = txtOtherRecipients.Text.Split(";"c)
        For i As Integer = 0 To ar.Length - 1
            If ar(i).Trim <> "" AndAlso Not ary.Contains(ar(i).Trim) Then ary.Add(ar(i).Trim)
        Next
        Return ary
    End Function

    ''' <summary>
    ''' Prompts with the current server pre-filled; cancelling returns that same value, so the
    ''' setting is written only when the text actually changed.
    ''' </summary>
    Private Sub OutgoingEmailServer()
        Dim s As String
        s = mSMTPServer
        mSMTPServer = iBox("Please enter the Out-going Email Server Address.", "Out-going Email Server", mSMTPServer)
        If s <> mSMTPServer Then
            UpdateSetting("Email_SMTPServer", mSMTPServer)
        End If
    End Sub

    ''' <summary>
    ''' Checks run in order: server (which may prompt), From, Subject, Body; the first failure
    ''' focuses its field and stops. Only emptiness is checked here, while address format is checked
    ''' later when btnSend_Click builds MailAddress objects.
    ''' </summary>
    Private Function IsValidated() As Boolean
        If mSMTPServer = "" Then
            OutgoingEmailServer()
            If mSMTPServer = "" Then
                MsgBox("You must have a valid Out-going Email Server address.  Please try again.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Validation Error")
                Return False
            End If
        End If
        If txtFrom.Text = "" Then
            MsgBox("You must have a valid email address in the 'From' field.  Please try again.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Validation Error")
            txtFrom.Focus()
            Return False
        ElseIf txtSubject.Text = "" Then
            MsgBox("You must have a something in the 'Subject' field.  Please try again.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Validation Error")
            txtSubject.Focus()
            Return False
        ElseIf txtBody.Text = "" Then
            MsgBox("You must have a something in the 'Body' field.  Please try again.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Validation Error")
            txtBody.Focus()
            Return False
        Else
            Return True

        End If
    End Function

    ''' <summary>
    ''' Shows a modal prompt and returns the entered text on OK or DefaultValue otherwise; the
    ''' Finally disposes the dialog after the return value has been read.
    ''' </summary>
    Function iBox(ByVal Message As String, ByVal Title As String, Optional ByVal DefaultValue As String = "") As String
        fIBox = New kwInputBox
        With fIBox
            Try
            .lblMessage.Text = Message
            .Text = Title
            .txtValue.Text = DefaultValue
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Return .txtValue.Text
            Else
                Return DefaultValue
            End If
            Finally
                .Dispose()
            End Try
        End With
    End Function

    ''' <summary>
    ''' Any exception while resolving the setting yields "", which btnSend_Click treats as no
    ''' separate Reply-To.
    ''' </summary>
    Function GetLocalEmailReplyToAddress(ByVal est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Return GetEmailSettingByType(est).ReplyToAddress

        Catch ex As Exception
            Return ""

        End Try
    End Function

    ''' <summary>
    ''' Fills the server, display name, reply-to and From box from the Alert settings. If the server
    ''' is blank the user must enter one, and it is saved with UpdateSetting; returning False makes
    ''' the Load handler close the form.
    ''' </summary>
    Private Function LoadEmailSettings() As Boolean
        mSMTPServer = GetLocalSMTPServer()
        mDisplayName = GetLocalEmailFromName(EmailFactory.Email.Setting.EmailSettingTypes.Alert)
        mReplyToAddress = GetLocalEmailReplyToAddress(EmailFactory.Email.Setting.EmailSettingTypes.Alert)
        txtFrom.Text = GetLocalEmailAddress(EmailFactory.Email.Setting.EmailSettingTypes.Alert)
        If mSMTPServer = "" Then
            ' InputBox returns "" when cancelled, so cancelling takes the unavailable branch
            ' below.
            mSMTPServer = InputBox("The Out-going Email Server Address is blank and must be entered before the Email Alert System can be used.  Please enter the appropriate address now.", "Enter Out-going Email Server Address")
            If mSMTPServer = "" Then
                MsgBox("You cannot use the Email Alert System until the Out-going Email Server Address is defined.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Email Alert System Unavailable")
                Return False
            Else
                UpdateSetting("Email_SMTPServer", mSMTPServer)
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' When the setting says to use the user's own address, the user's display name is used instead
    ''' of the configured From name; any failure returns "".
    ''' </summary>
    Public Function GetLocalEmailFromName(ByVal est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try
            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)
            If eml.UseUsersEmailAddress Then
                Return SharedObjects.Globals.gUsr.DisplayFL
            Else
                Return eml.FromDisplayName

            End If
        Catch ex As Exception
            Return ""

        End Try
    End Function

    ''' <summary>
    ''' Picks the local setting of the requested type and falls back to the global one when the
    ''' local setting is missing or all six of its text fields are blank. Example: a local Alert
    ''' setting with only Subject filled is used as is. If neither exists, a new Setting is
    ''' returned, so callers never receive Nothing.
    ''' </summary>
    Private Function GetEmailSettingByType(ByVal est As EmailFactory.Email.Setting.EmailSettingTypes) As EmailFactory.Email.Setting
        Dim eml As EmailFactory.Email.Setting = Nothing
        For Each em As EmailFactory.Email.Setting In LocalEmailSetting.Settings
            If em.Type = est Then
                eml = em
                Exit For
            End If
        Next
        Dim usingGlobal As Boolean = False
        If eml Is Nothing Then
            usingGlobal = True
        Else
            If eml.Body = "" And eml.CCAddresses = "" And eml.FromAddress = "" And eml.FromDisplayName = "" And eml.ReplyToAddress = "" And eml.Subject = "" Then
                usingGlobal = True
            End If
        End If

        If usingGlobal Then
            For Each em As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                If em.Type = est Then
                    eml = em
                    Exit For
                End If
            Next
        End If
        If eml Is Nothing Then eml = New EmailFactory.Email.Setting
        Return eml

    End Function

    ''' <summary>
    ''' Returns the user's own address when the setting asks for it, fetched once per form through
    ''' GetEmployeeEmailAddress; otherwise it returns the setting's FromAddress, and any exception
    ''' gives "".
    ''' </summary>
    Public Function GetLocalEmailAddress(ByVal est As EmailFactory.Email.Setting.EmailSettingTypes) As String
        Try

            Dim eml As EmailFactory.Email.Setting = GetEmailSettingByType(est)

            If eml.UseUsersEmailAddress Then
                If Not bUsersEmailAddressSet Then
                    Globals.DT.SelectScalarString("EXEC [GetEmployeeEmailAddress] " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), mCurUsersEmailAddress, "")
                    bUsersEmailAddressSet = True
                End If
                Return mCurUsersEmailAddress
            ElseIf eml.UseManagerEmailAddress Then

            End If
            Return eml.FromAddress
        Catch ex As Exception
            Return ""

        End Try
    End Function

    ''' <summary>
    ''' These accessors fall back to blank or False when LocalEmailSetting is Nothing; as written,
    ''' LocalEmailSetting always creates an instance.
    ''' </summary>
    Public Function GetLocalSMTPServer() As String
        Return If(LocalEmailSetting() IsNot Nothing, LocalEmailSetting.SMTPServer, "")
    End Function

    Public Function GetLocalEmailUserName() As String
        Return If(LocalEmailSetting() IsNot Nothing, LocalEmailSetting.UserName, "")
    End Function

    Public Function GetLocalEmailSMTPSSL() As Boolean
        Return If(LocalEmailSetting() IsNot Nothing, LocalEmailSetting.SSLSetting, False)
    End Function

    Public Function GetLocalEmailSMTPTSL() As Boolean
        Return If(LocalEmailSetting() IsNot Nothing, LocalEmailSetting.TLS, False)
    End Function

    Public Function GetLocalEmailRequiresAuth() As Boolean
        Return If(LocalEmailSetting() IsNot Nothing, LocalEmailSetting.RequiresAuth, "")
    End Function

    ''' <summary>
    ''' The port stays a string; btnSend_Click compares it with "" and "25" before converting it.
    ''' </summary>
    Public Function GetLocalEmailPortNumber() As String
        Return If(LocalEmailSetting() IsNot Nothing, LocalEmailSetting.PortNumber, "")
    End Function

    Public Function GetLocalEmailPassword() As String
        Return If(LocalEmailSetting() IsNot Nothing, LocalEmailSetting.Password, "")
    End Function

    ''' <summary>
    ''' Loads on first call and then caches: the SMTP host comes from GetEmailSMTPHost, and the
    ''' settings blob comes from the GlobalEmailSettings row with the highest ID.
    ''' </summary>
    Public Function GlobalEmailSetting() As EmailFactory.Email
        If mGlobalEmailSetting Is Nothing Then
            Dim smtpHost As String = ""
            Globals.DT.SelectScalarString("EXEC GetEmailSMTPHost", smtpHost, "")

            mGlobalEmailSetting = New EmailFactory.Email(False)
            Dim Sql As String = "", Err As String = "", Id As Integer = 0

            Sql = "SELECT Max(ID) FROM GlobalEmailSettings"

            Globals.DT.SelectScalarInteger(Sql, Id, Err)
            Dim arr() As Byte = Nothing
            ' With no rows Max(ID) leaves Id at 0, nothing is downloaded, and LoadGlobal receives
            ' Nothing instead of a stream.
            If Id > 0 Then
                Globals.DT.DownloadObject(arr, "GlobalEmailSettings", "ID", "SettingBlob", Id, Err)
            End If
            Dim ms As IO.MemoryStream = Nothing
            If arr IsNot Nothing Then
                ms = New IO.MemoryStream(arr)
                ' The stream is rewound to the start so LoadGlobal reads the blob from its first
                ' byte.
                ms.Position = 0
            End If
            mGlobalEmailSetting.LoadGlobal(smtpHost, ms)
            ms = Nothing
        End If
        Return mGlobalEmailSetting
    End Function

    ''' <summary>
    ''' Loads the local settings once. An empty local set receives a Copy of every global setting; a
    ''' smaller set receives copies of only the global types it lacks. Example: local Alert plus
    ''' global Alert and X adds X. When the local set has as many settings as the global one,
    ''' nothing is merged, even if the types differ.
    ''' </summary>
    Public Function LocalEmailSetting() As EmailFactory.Email
        If mLocalEmailSetting Is Nothing Then
            Dim smtpHost As String = ""
            Globals.DT.SelectScalarString("EXEC GetEmailSMTPHost", smtpHost, "")
            mLocalEmailSetting = New EmailFactory.Email(False)
            mLocalEmailSetting.Load(smtpHost)
            If mLocalEmailSetting.Settings.Count = 0 Then
                For Each se As EmailFactory.Email.Setting In GlobalEmailSetting.Settings
                    mLocalEmailSetting.Settings.Add(se.Copy)
                Next
            Else
                If mLocalEmailSetting.Settings.Count < GlobalEmailSetting().Settings.Count Then
                    For Each se As EmailFactory.Email.Setting In GlobalEmailSetting().Settings
                        Dim add As Boolean = True
                        For Each ex As EmailFactory.Email.Setting In mLocalEmailSetting.Settings
                            If ex.Type = se.Type Then
                                add = False
                            End If
                        Next
                        If add Then
                            mLocalEmailSetting.Settings.Add(se.Copy)
                        End If
                    Next
                End If
            End If
        End If

        Return mLocalEmailSetting
    End Function

    ''' <summary>
    ''' Deleting before inserting keeps at most one row per setting name; the error text from both
    ''' statements is ignored.
    ''' </summary>
    Private Sub UpdateSetting(ByVal sn As String, ByVal sv As String)
        Dim s As String = ""
        Dim sql As String = ""
        sql = "DELETE FROM Settings WHERE SettingName = " & AlmeVo.xNullFunctions.sNull(sn, 1, True)
        Globals.DT.ExecuteSQL(sql, s, Nothing)
        sql = "INSERT INTO Settings (SettingName, SettingValue) VALUES (" & AlmeVo.xNullFunctions.sNull(sn, 1, True) & ", " & AlmeVo.xNullFunctions.sNull(sv, 1, True) & ")"
        Globals.DT.ExecuteSQL(sql, s, Nothing)
    End Sub

    ''' <summary>
    ''' Public entry point for adding a file; the whole panel strip is rebuilt so that separators
    ''' and wrapping stay consistent.
    ''' </summary>
    Public Sub AddAttachment(ByVal filename As String)
        arAttachments.Add(New Attachment(filename))
        ClearAttachmentPanel()
        LoadAttachments()
    End Sub

    Private Sub LoadAttachments()
        Dim x As Integer = 0, y As Integer = 0
        Dim f As New Font("Tahoma", 7, FontStyle.Regular)
        For Each a As Attachment In arAttachments
            Dim p As New Panel
            Dim g As Graphics = p.CreateGraphics
            ' A ";" separator is added to every name whenever there is more than one attachment;
            ' AttachmentPanels_Paint builds the same string, so both places must stay in step.
            Dim s As String = a.ToString & IIf(arAttachments.Count > 1, ";", "")
            Dim textSize As SizeF = g.MeasureString(s, f)
            g.Dispose()

            AddHandler p.Paint, AddressOf AttachmentPanels_Paint
            AddHandler p.Click, AddressOf AttachmentPanels_Click
            p.BackColor = Color.Transparent
            ' The measured SizeF is converted to whole pixels, and the panel shows exactly that
            ' area when painted.
            p.Size = New Size(textSize.Width, textSize.Height)
            p.Tag = a
            p.ContextMenuStrip = cmnuAttachments
            If x + p.Width > pnlAttachments.Width Then
                y += 12
                x = 0
            End If
            p.Location = New Point(x, y)
            pnlAttachments.Controls.Add(p)
            x += p.Width
        Next
        pnlAttachments.Refresh()
    End Sub

    ''' <summary>
    ''' Unhooks the handlers first, then copies the controls to an array before clearing the
    ''' collection, so disposing each panel does not change the collection being walked.
    ''' </summary>
    Private Sub ClearAttachmentPanel()
        For Each p As Panel In pnlAttachments.Controls
            RemoveHandler p.Paint, AddressOf AttachmentPanels_Paint
            RemoveHandler p.Click, AddressOf AttachmentPanels_Click
        Next
        Dim panels(pnlAttachments.Controls.Count - 1) As Control
        pnlAttachments.Controls.CopyTo(panels, 0)
        pnlAttachments.Controls.Clear()
        For Each p As Control In panels
            p.Dispose()
        Next
    End Sub
#End Region

#Region "Control Events"

    ''' <summary>
    ''' Column 0's header is a single character in a symbol font, and its tooltip names what the
    ''' next header click will do; dgMain_ColumnHeaderMouseClick swaps both.
    ''' </summary>
    Private Sub frmEmailAlert_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
        dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        dgMain.Columns(0).HeaderText = "£"
        dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"

        ' Settings must load before the recipients; a False result closes the form before the grid
        ' is filled.
        If LoadEmailSettings() Then
            LoadRecipients()
            ' The selected index is later cast straight to MailPriority (Normal 0, Low 1, High 2),
            ' so the combo items must follow that order.
            If cboPriority.Items.Count > 0 Then cboPriority.SelectedIndex = 0
            If bHasContactRecipients Then
                colFirstName.Visible = True
                colLastName.Visible = True
            Else
                colFirstName.Visible = False
                colLastName.Visible = False
            End If
        Else
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Runs the whole send: validation, building the address list, confirmation, configuring the
    ''' client and message, the per-address loop, the history record and the optional notes. The
    ''' outer Finally restores the UI on every path, including the early Exit Sub returns.
    ''' </summary>
    Private Sub btnSend_Click(sender As System.Object, e As System.EventArgs) Handles btnSend.Click
        Dim bRes As Boolean = False
        ' Only this run's results go into the report and notes.
        arSuccess.Clear()
        arFail.Clear()
        Application.DoEvents()

        Try
            If IsValidated() Then
                Dim arEmails As ArrayList = BuildEmailAddressList()

                Dim iFailureCount As Integer = 0
                ' popFileClose decides between closing and cancelling by comparing this text with
                ' " Close", including the leading space, so both strings must match exactly.
                btnClose.Text = " Cancel"
                btnClose.ImageIndex = 1
                btnClose.Refresh()
                btnSend.Enabled = False
                If arEmails.Count > 0 Then
                    If MsgBox("You are about to send an email alert out to " & arEmails.Count & " recipient" & IIf(arEmails.Count = 1, "", "s") & ".  Do you want to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Email Alert") = MsgBoxResult.Yes Then

                        ' One client and one message are reused for every address; only To,
                        ' Subject and Body change per recipient, and both objects are disposed in
                        ' the inner Finally.
                        Dim mail As New System.Net.Mail.SmtpClient
                        Dim c As New System.Net.Mail.MailMessage
                        Dim iSuccessCount As Integer = 0
                        Try

                            Try
                                mail.Host = mSMTPServer
                            Catch ex As Exception
                                MsgBox("The Out-going Email Server address is invalid.  Please try again.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "Validation Error")
                                ' Leaving here skips the history and notes, and bRes stays False,
                                ' so no report is offered.
                                Exit Sub
                            End Try

                            Try
                                If GetLocalEmailSMTPSSL() = True Then
                                    mail.EnableSsl = True
                                End If

                                ' The port is set only when it is non-blank and not "25";
                                ' otherwise SmtpClient keeps its default. Example: "587" sets Port
                                ' to 587.
                                If GetLocalEmailPortNumber() <> "" AndAlso GetLocalEmailPortNumber() <> "25" Then
                                    mail.Port = AlmeVo.xNullFunctions.iNull(GetLocalEmailPortNumber(), 0, True)

                                End If
                                If GetLocalEmailRequiresAuth() Then
                                    Dim networkCredentials As New System.Net.NetworkCredential
                                    mail.UseDefaultCredentials = False
                                    mail.Credentials = New System.Net.NetworkCredential(GetLocalEmailUserName, GetLocalEmailPassword)
                                End If
                            Catch ex As Exception
                                MsgBox(ex.Message, MsgBoxStyle.Exclamation, Globals.gBrandName)
                                Exit Sub

                            End Try

                            Try
                                ' The display name falls back to the From address itself when no
                                ' name is configured.
                                c.From = New System.Net.Mail.MailAddress(txtFrom.Text, IIf(mDisplayName <> "", mDisplayName, txtFrom.Text))

                            Catch ex As Exception
                                MsgBox("The 'From' address is not a valid email address.  Please try again.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation Error")
                                Exit Sub

                            End Try

                            ' CC and BCC are set once on the shared message, so every CC or BCC
                            ' address receives one copy per recipient. Example: three recipients
                            ' and one CC address send three copies to the CC address.
                            Dim ccAddresses As String() = txtCC.Text.Split(";"c)
                            Dim bccAddresses As String() = txtBCC.Text.Split(";"c)

                            Try
                                For i As Integer = 0 To ccAddresses.Length - 1
                                    If ccAddresses(i).Trim <> "" Then
                                        c.CC.Add(New System.Net.Mail.MailAddress(ccAddresses(i).Trim, ccAddresses(i).Trim))
                                    End If
                                Next
                                For i As Integer = 0 To bccAddresses.Length - 1
                                    If bccAddresses(i).Trim <> "" Then
                                        c.Bcc.Add(New System.Net.Mail.MailAddress(bccAddresses(i).Trim, bccAddresses(i).Trim))
                                    End If
                                Next
                            Catch ex As Exception
                                MsgBox("The 'CC' or 'BCC' field contains an address that is not a valid email address.  Please try again.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation Error")
                                Exit Sub

                            End Try

                            c.IsBodyHtml = rHTML.Checked
                            c.Priority = cboPriority.SelectedIndex
                            c.Sender = c.From
                            For Each a As Attachment In arAttachments
                                ' Each file is opened once here and the same attachments go with
                                ' every message.
                                Dim newAttachment As New System.Net.Mail.Attachment(a.Filename)
                                c.Attachments.Add(newAttachment)
                            Next
                            If mReplyToAddress <> "" Then
                                Try
                                    c.ReplyToList.Add(New System.Net.Mail.MailAddress(mReplyToAddress))

                                Catch ex As Exception
                                    MsgBox("The 'Reply-To' address is not a valid email address.  Please try again.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Validation Error")
                                    Exit Sub

                                End Try
                            Else
                                ' Without a configured Reply-To address, replies go to the From
                                ' address.
                                c.ReplyToList.Add(c.From)
                            End If
                            If chkReturnReceipt.Checked Then
                                ' The read-receipt header always uses the first Reply-To entry,
                                ' which the branch above guarantees exists.
                                If c.ReplyToList.Count > 0 Then
                                    Dim DNT As System.Net.Mail.MailAddress = c.ReplyToList(0)
                                    c.Headers.Add("Disposition-Notification-To", DNT.Address)
                                End If
                            End If

                            For i As Integer = 0 To arEmails.Count - 1
                                lblMain.Caption = "Sending email (" & i + 1 & " of " & arEmails.Count & ")"
                                ' Example: with 4 addresses the bar shows 25 after the first
                                ' message and 100 after the fourth.
                                pbStatus.EditValue = ((i + 1) * 100) / arEmails.Count
                                ' Parsing starts from the original box text each time, so the
                                ' [Name] token is replaced per recipient and not carried over
                                ' between messages.
                                c.Body = Parse(txtBody.Text, arEmails(i))
                                c.Subject = Parse(txtSubject.Text, arEmails(i))
                                ' Clearing To ensures each message goes to exactly one address,
                                ' with the rest seen only through CC or BCC.
                                c.To.Clear()
                                Try
                                    c.To.Add(arEmails(i))
                                    mail.Send(c)
                                    arSuccess.Add(arEmails(i))
                                    iSuccessCount += 1

                                Catch ex As Exception
                                    ' The inner exception's message is preferred because it
                                    ' usually carries the server's reason; the entry always begins
                                    ' with the address.
                                    If ex.InnerException IsNot Nothing Then
                                        If ex.InnerException.Message IsNot Nothing Then
                                            arFail.Add(arEmails(i) & ":  " & ex.InnerException.Message)
                                        Else
                                            arFail.Add(arEmails(i) & ":  " & ex.Message)
                                        End If
                                    Else
                                        arFail.Add(arEmails(i) & ":  " & ex.Message)
                                    End If

                                    iFailureCount += 1
                                End Try
                                lblSuccess.Caption = "Success: " & iSuccessCount
                                lblFailure.Caption = "Failed: " & iFailureCount
                                ' DoEvents lets a pending Cancel click set bCancel; addresses
                                ' after the cancelled point appear in neither list.
                                Application.DoEvents()
                                If bCancel Then
                                    Exit For
                                End If
                            Next

                            ' History is saved even after a cancel, with the lists joined by "|"
                            ' and the subject and body stored before [Name] substitution.
                            Dim eh As New EmailLibrary.Classes.EmailAlertHistory
                            Dim err As String = ""

                            eh.AuthorName = Globals.gUser.DisplayFL
                            eh.Body = txtBody.Text
                            eh.DisplayName = mDisplayName
                            eh.Priority = cboPriority.SelectedIndex
                            eh.ReplyTo = mReplyToAddress
                            eh.ReturnReceipt = chkReturnReceipt.Checked
                            eh.HTML = rHTML.Checked
                            eh.Sender = txtFrom.Text
                            eh.SMTPServer = mSMTPServer
                            eh.Subject = txtSubject.Text
                            eh.ToSuccess = Join(arSuccess.ToArray, "|")
                            eh.ToFailed = Join(arFail.ToArray, "|")
                            eh.Cancelled = bCancel
                            eh.Save(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), err)
                            If chkCreateNote.Checked Then
                                ' Notes use the raw subject and body and record the From address
                                ' as the author.
                                CreateNotes(eh.Subject, eh.Body, eh.Sender, arSuccess)
                            End If
                            ' Reached only when the loop and the history save complete inside the
                            ' Yes branch; answering No leaves bRes False.
                            bRes = True
                        Finally
                            c.Dispose()
                            mail.Dispose()
                        End Try

                    End If
                Else
                    MsgBox("There are no recipients selected or entered for this email.  Please try again.", MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "No Recipients")
                End If

            End If
        Finally
            ' Restores the idle state and clears bCancel so the next send starts uncancelled, also
            ' when a send ends early or fails.
            lblMain.Caption = ""
            pbStatus.EditValue = 0
            btnClose.Text = " Close"
            btnClose.ImageIndex = 8
            bCancel = False
            popFileClose.Enabled = True
            btnSend.Enabled = True
        End Try
        ' The report is offered only after the Finally has restored the idle UI.
        If bRes Then If MsgBox("This email alert was sent.  Would you like to see a report?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "View Email Alert Report") = MsgBoxResult.Yes Then RunEmailAlertReport(txtSubject.Text)

    End Sub

    ''' <summary>
    ''' Prompts for the display name and saves it only when it changed; cancelling keeps the old
    ''' value.
    ''' </summary>
    Private Sub SenderDisplayNameToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim s As String
        s = mDisplayName
        mDisplayName = iBox("Please enter the Sender Display Name. Leave blank if it is the same as the Sender Address.", "Sender Display Name", mDisplayName)
        If s <> mDisplayName Then
            UpdateSetting("Email_DisplayName", mDisplayName)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the Reply-To address; a blank value makes btnSend_Click reply to the From
    ''' address.
    ''' </summary>
    Private Sub ReplyToAddressifDifferentThanFromAddressToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim s As String
        s = mReplyToAddress
        mReplyToAddress = iBox("Please enter the Reply-To Address.  Leave blank if it is the same as the Sender Address.", "Reply-To Address", mReplyToAddress)
        If s <> mReplyToAddress Then
            UpdateSetting("Email_ReplyToAddress", mReplyToAddress)
        End If
    End Sub

    Private Sub btnAttach_Click(sender As Object, e As System.EventArgs) Handles btnAttach.Click
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Every file picked in a multi-select is appended, and duplicates are not filtered.
            For i As Integer = 0 To ofd.FileNames.Length - 1
                arAttachments.Add(New Attachment(ofd.FileNames(i)))
            Next
            ClearAttachmentPanel()
            LoadAttachments()
        End If
    End Sub

    Private Sub AttachmentPanels_Click(sender As Object, e As System.EventArgs)
        Dim p As Panel = sender
        ' Refreshing the container repaints all child panels, so the old selection loses its
        ' highlight and the new one gains it.
        selAttachment = p
        pnlAttachments.Refresh()
    End Sub

    ''' <summary>
    ''' The selected panel is filled with the system highlight color and gets highlight text; other
    ''' panels get black text. The font is created and disposed on every paint.
    ''' </summary>
    Private Sub AttachmentPanels_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)
        Dim f As New Font("Tahoma", 7, FontStyle.Regular)
        If TypeOf sender Is Panel Then
            If TypeOf DirectCast(sender, Panel).Tag Is Attachment Then
                Dim p As Panel = sender
                Dim s As String = DirectCast(DirectCast(sender, Panel).Tag, Attachment).ToString & IIf(arAttachments.Count > 1, ";", "")
                If sender Is selAttachment Then
                    e.Graphics.FillRectangle(SystemBrushes.Highlight, p.ClientRectangle)
                    e.Graphics.DrawString(s, f, SystemBrushes.HighlightText, 0, 0)
                Else
                    e.Graphics.DrawString(s, f, Brushes.Black, 0, 0)
                End If
            End If
        End If
        f.Dispose()
    End Sub

    Private Sub RemoveToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveToolStripMenuItem.Click
        ' Acts on selAttachment, the panel last clicked, and removes its Attachment from the list
        ' before the strip is rebuilt.
        arAttachments.Remove(selAttachment.Tag)
        RemoveHandler selAttachment.Paint, AddressOf AttachmentPanels_Paint
        RemoveHandler selAttachment.Click, AddressOf AttachmentPanels_Click
        pnlAttachments.Controls.Remove(selAttachment)
        selAttachment.Dispose()
        ClearAttachmentPanel()
        LoadAttachments()
        ' The rebuilt panels are new objects, so the old selection reference is cleared.
        selAttachment = Nothing
        pnlAttachments.Refresh()

    End Sub

    Private Sub RemoveAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveAllToolStripMenuItem.Click
        ' Clears both the list and the panels.
        arAttachments.Clear()
        ClearAttachmentPanel()
    End Sub

    Private Sub dgMain_ColumnHeaderMouseClick(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        If e.ColumnIndex = 0 Then
            dgMain.ClearSelection()
            ' Committing any pending edit first stops an open cell from writing its old value back
            ' over the bulk change.
            dgMain.EndEdit()
            For Each r As DataGridViewRow In dgMain.Rows

                ' Writes the current bSelect to every row and then flips it, so the header text
                ' and tooltip describe the next click. Example: the first click unchecks all rows,
                ' and the tooltip becomes "Check All".
                r.Cells(0).Value = bSelect
            Next
            bSelect = Not bSelect
            If bSelect Then
                dgMain.Columns(0).HeaderText = "R"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
            Else
                dgMain.Columns(0).HeaderText = "£"
                dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
            End If
        End If
    End Sub

    Private Sub frmEmailAlert_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub popFileClose_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popFileClose.ItemClick
        ' The same menu item closes the form when idle and requests a cancel while a send is
        ' running.
        If btnClose.Text = " Close" Then
            Me.Close()
            Me.Dispose()
        Else
            ' Cancel is noticed only after the current message finishes, at the check in the send
            ' loop.
            bCancel = True
        End If
    End Sub

    Private Sub msMainSettings_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles msMainSettings.ItemClick
        MsgBox("Email settings are now maintained in the 'Tools' menu, 'Email Settings' screen.", MsgBoxStyle.Information, "Feature Change")
    End Sub

    Private Sub lblSuccess_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles lblSuccess.ItemClick
        ' Shows a message only when nothing was delivered; the non-empty case does nothing here.
        If arSuccess.Count <= 0 Then MsgBox("There are no email addresses that were successfully sent.", MsgBoxStyle.Exclamation, "Success:  0")
    End Sub

    Private Sub lblFailure_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles lblFailure.ItemClick
        ' Likewise, it reports only when there were no failures.
        If arFail.Count <= 0 Then MsgBox("There are no email addresses that failed.", MsgBoxStyle.Exclamation, "Failed:  0")
    End Sub
#End Region

End Class
