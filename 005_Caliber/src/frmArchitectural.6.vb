' Manages the notes on an architectural request: adding, editing, deleting and printing them
' through the notes grid, and emailing reviewers or homeowners after a note is saved. NewNote and
' EditNote save the note from a dialog, then call CreateNoteEmailNotification. That method looks
' up the unit address, builds one shared payload, and sends one message per recipient through
' SendEmailNotification, with recipients coming from two stored procedures. Every configuration
' value passes through LoadSetting, which keeps successful reads in a Shared dictionary used by
' all instances of the form. Each grid row's Tag holds its Note object, which EditNote and
' DeleteNote read back.
Imports CaliberData
Imports Common_Objects
Imports ControlsLib
Imports AlmeVo.Enums
Imports SharedObjects
Imports Hydra

Partial Public Class frmArchitectural
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Keyed by setting name only, so once a key is cached its value is returned whatever data
    ''' source is later passed to LoadSetting.
    ''' </summary>
    Private Shared cachedSettings As Dictionary(Of String, String)

    Private Sub NewNote()
        Dim NewR As ControlsLib.DJDataGridViewRow

        Dim n As CommonClasses.Note
        Dim NoteDlg As Notes.frmNote

        Try

            n = New CommonClasses.Note(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))

            n.Type = NoteTypes.Architectural

            NoteDlg = New Notes.frmNote(n, True, NoteTypes.Architectural, IsRentalClient())
            Select Case NoteDlg.ShowDialog()
                Case DialogResult.OK

                    NewR = New ControlsLib.DJDataGridViewRow

                    ' The dialog's Note replaces the local one, so what is stored and shown is
                    ' whatever object the dialog hands back.
                    n = NoteDlg.Note
                    mArcItem.Notes.Add(n)
                    n.Type = NoteTypes.Architectural

                    ' Links the note to the current arc request; CreateNoteEmailNotification later
                    ' uses RefID for the arc id and the deep link.
                    n.RefID = mArcItem.ID
                    n.RefType = ObjectTypes.ArcRequest
                    n.Type = NoteTypes.Architectural
                    ' Saving comes before the email step, so a failed notification does not undo
                    ' the stored note.
                    n.Save("", mArcItem.ClientID)

                    'EMAIL NOTIFICATION FOR ARCHITECTURAL NOTE
                    CreateNoteEmailNotification(n)

                    With NewR
                        .Tag = n
                        ' Cells go in the order date, text, author, category, which matches the
                        ' column indexes 1 to 3 that EditNote updates; the Tag keeps the Note for
                        ' edit and delete.
                        .CreateCells(Me.dgNotes, n.NoteDate.ToShortDateString, n.NoteText, n.Author, n.Category)
                    End With

                    Me.dgNotes.SetProperties()

            End Select

        Catch ex As Exception
            ' Rethrows with the original stack and shows nothing here, unlike PrintNotes, which
            ' reports its own errors.
            Throw
        End Try
    End Sub

    Private Sub EditNote()
        Dim R As DataGridViewRow
        Dim n As CommonClasses.Note
        Dim NoteDlg As Notes.frmNote

        Try

            If Me.dgNotes.SelectedRows.Count > 0 Then

                R = Me.dgNotes.SelectedRows(0)
                ' The Tag holds the Note that was attached when the row was built.
                n = R.Tag

                NoteDlg = New Notes.frmNote(n, True, NoteTypes.Architectural, IsRentalClient())
                Select Case NoteDlg.ShowDialog()
                    Case DialogResult.OK

                        n = NoteDlg.Note

                        n.Save("", mArcItem.ClientID)

                        'EMAIL NOTIFICATION FOR ARCHITECTURAL NOTE EDITED
                        CreateNoteEmailNotification(n)

                        ' Only text, author and category are refreshed; the date in column 0 keeps
                        ' its old value.
                        Me.dgNotes.SetCellValue(R, 1, n.NoteText)
                        Me.dgNotes.SetCellValue(R, 2, n.Author)
                        Me.dgNotes.SetCellValue(R, 3, n.Category)

                End Select
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The address lookup and payload are built even when neither email flag is set on the note.
    ''' </summary>
    Private Sub CreateNoteEmailNotification(ByVal n As CommonClasses.Note)

        Try

            Dim filteredAddress As String = ""
            Dim filteredNum As String = ""
            '' Get Address for mCurrentUnit
            Dim pArList As New ArrayList
            Dim returnMsg As String
            Dim addressDS As New DataSet
            pArList.Add(BuildParam(OleDb.OleDbType.Integer, mCurUnit.UnitID, "@UnitID"))
            returnMsg = Nothing
            ' Only the first returned row is used; if the call fails, the address stays empty and
            ' the email goes out without it.
            If DT.ExecuteSPFill("[GetUnitAddressForAlertNotification]", CType(pArList.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "Address", addressDS, returnMsg) Then
                For Each dr As DataRow In addressDS.Tables("Address").Rows
                    filteredAddress = sNull(dr("Address1"))
                    filteredNum = sNull(dr("Number"))
                    Exit For
                Next
            End If

            ' For example, Address1 "Main St" and Number "12" give "Main St, 12"; with no number,
            ' only the street is used.
            If Not String.IsNullOrEmpty(filteredNum) Then
                filteredAddress = filteredAddress & ", " & filteredNum
            End If

            Dim mgmtCoSetting = GetMgmtCoSetting(DT)

            ' Properties of a VB anonymous type without Key are writable, so the same payload
            ' object is reused and only user_name is overwritten for each recipient.
            Dim payload = New With {.subject = "Architectural Request Update", .community_name = curClient.Name, .user_name = "", .arc_id = n.RefID.ToString, .unit_address = filteredAddress, .cta_link = ArchitecturalProcessing.GetDeepLinkUrl(mgmtCoSetting.CustomerId, curClient.ClientID, n.RefID), .company_name = mgmtCoSetting.Name}

            'EMAIL NOTIFICATION FOR ARCHITECTURAL NOTE
            If n.EmailReviewers OrElse n.EmailHomeowners Then

                'Get Hydra API address
                Dim hydraApiUrl As String = LoadSetting(DT, "Hydra:HydraApiUrl", String.Empty)
                Dim hydraApiKey As String = LoadSetting(DT, "Hydra:HydraApiKey", String.Empty)

                'Instantiate the hydra API to send emails.
                Dim hydraClient = New HydraAPI(hydraApiUrl, hydraApiKey)

                ' A failure for any recipient jumps straight to the message box. It skips the
                ' remaining recipients, the status entry and, when it happens in the reviewer
                ' round, the whole homeowner round.
                Try

                    If n.EmailReviewers Then
                        For Each recipient In GetReviewersEmailAddresses()
                            payload.user_name = recipient.DisplayName
                            SendEmailNotification(hydraClient, recipient, payload)
                        Next
                        'Status update
                        Dim asa = New ArcClasses.ArcStepAction
                        ' Logs an EmailSent step with stage and step 0 under the current user; it
                        ' is written even when the recipient list came back empty.
                        asa.ArcID = n.RefID
                        asa.StepType = ArcStepActions.EmailSent
                        asa.ActionDate = Now
                        asa.StageID = 0
                        asa.StepID = 0
                        asa.StepText = "ARC Committee was notified that a new note was added."
                        asa.Save(returnMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    End If
                    'EMAIL HOMEOWNER ABOUT NOTE UPDATE
                    If n.EmailHomeowners Then
                        For Each recipient In GetHomeownerEmailAddresses()
                            payload.user_name = recipient.DisplayName
                            SendEmailNotification(hydraClient, recipient, payload)
                        Next
                        'Status update
                        Dim asa = New ArcClasses.ArcStepAction
                        asa.ArcID = n.RefID
                        asa.StepType = ArcStepActions.EmailSent
                        asa.ActionDate = Now
                        asa.StageID = 0
                        asa.StepID = 0
                        asa.StepText = "Homeowner was notified that a new note was added."
                        asa.Save(returnMsg, DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    End If

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End Try

            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Contacts come by unit account. Emails holds semicolon-separated addresses, but only the
    ''' first non-blank one per row is kept, so " ;first;second" yields just "first".
    ''' </summary>
    Private Function GetHomeownerEmailAddresses() As List(Of EmailAddress)

        Try

            Dim ds As New DataSet
            Dim pArList As New ArrayList
            Dim disList As New List(Of EmailAddress)

            pArList.Add(BuildParam(OleDb.OleDbType.Integer, Me.mCurUnitAccountID, "@UnitAccountID"))

            Dim me_arr() As OleDb.OleDbParameter
            Dim me_eReturn As String

            Dim dr As DataRow
            me_arr = CType(pArList.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
            me_eReturn = ""
            If DT.ExecuteSPFill("[SM_GetArcNotificationContacts]", me_arr, "CNT", ds, me_eReturn) Then

                For Each dr In ds.Tables("CNT").Rows 'GetHomeowner from DS
                    If sNull(dr("Emails")) <> "" Then 'Send Email to All Homeowners
                        Dim emails As String = sNull(dr("Emails")).Trim()
                        Dim displayName As String = sNull(dr("DisplayName")).Trim()
                        Dim emailList As String() = emails.Split(";"c)

                        For Each em In emailList
                            Dim currentEmail As String = em.Trim()
                            If Not String.IsNullOrEmpty(currentEmail) Then
                                Dim eDispInfo As New EmailAddress With {.Address = currentEmail, .DisplayName = displayName}
                                disList.Add(eDispInfo)
                                Exit For
                            End If
                        Next
                    End If
                Next
            End If

            Return disList
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Each row can add two entries, Email1 and Email2, both with that row's Name; duplicates
    ''' across rows are not removed, so a repeated address receives repeated emails.
    ''' </summary>
    Private Function GetReviewersEmailAddresses() As List(Of EmailAddress)

        Try

            Dim ds As New DataSet
            Dim pArList As New ArrayList
            Dim disList As New List(Of EmailAddress)

            pArList.Add(BuildParam(OleDb.OleDbType.Integer, 53, "@RefType"))
            pArList.Add(BuildParam(OleDb.OleDbType.Integer, mArcItem.ID, "@RefID"))

            Dim me_arr() As OleDb.OleDbParameter
            Dim me_eReturn As String

            Dim dr As DataRow
            me_arr = CType(pArList.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())
            me_eReturn = ""
            If DT.ExecuteSPFill("[GetClientContactNotificationRecipients]", me_arr, "CNT", ds, me_eReturn) Then

                For Each dr In ds.Tables("CNT").Rows
                    If sNull(dr("Email1")) <> "" Then
                        Dim eDispInfo As New EmailAddress With {.Address = sNull(dr("Email1"))?.Trim(), .DisplayName = sNull(dr("Name"))?.Trim()}
                        disList.Add(eDispInfo)
                    End If
                    If sNull(dr("Email2")) <> "" Then
                        Dim eDispInfo As New EmailAddress With {.Address = sNull(dr("Email2"))?.Trim(), .DisplayName = sNull(dr("Name"))?.Trim()}
                        disList.Add(eDispInfo)
                    End If
                Next
            End If

            Return disList
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns whatever SendNotification returns; both callers ignore it.
    ''' </summary>
    Private Function SendEmailNotification(hydraClient As HydraAPI, toAddr As EmailAddress, emailDynamicData As Object) As String

        Try

            ' All of these are read through LoadSetting, so after the first successful read, later
            ' recipients use the cached values without querying again.
            Dim version = LoadSetting(DT, "Hydra:Version", "1.0")
            Dim systemOrigin = LoadSetting(DT, "Hydra:SystemOrigin", "Caliber")
            Dim hydraFromAddress = LoadSetting(DT, "Hydra:HydraFromAddress", "noreply@mailer.example")
            Dim hydraFromDisplay = LoadSetting(DT, "Hydra:HydraFromDisplay", "noreply@mailer.example")
            Dim emailTemplateId = LoadSetting(DT, "SendGrid:NotificationEmailTemplateId", String.Empty)
            Dim subscriptionGroupId = LoadSetting(DT, "SendGrid:NotificationGroupId", String.Empty)

            Dim n As New NotificationMessage
            Dim from As New EmailAddress With {.Address = hydraFromAddress, .DisplayName = hydraFromDisplay}

            'Notification message
            n.Version = version
            ' Enum.Parse throws ArgumentException when the SystemOrigin setting does not match a
            ' member name of the enum. The exception propagates to the caller's message box.
            n.SystemOrigin = [Enum].Parse(GetType(NotificationMessageSystemOrigin), systemOrigin)
            n.Type = New List(Of Hydra.Type) From {Hydra.Type.System}
            n.FuzzyRecipients = New List(Of String)
            ' The subject is read late-bound from the payload. The body is fixed text, while the
            ' per-recipient content travels in EmailDynamicData together with the template id.
            n.CoreMessage = New CoreMessage With {.FromEmail = from, .Subject = emailDynamicData.subject, .Body = "Dummy Body", .SmsBody = String.Empty, .IsHtml = False, .CreateDate = DateTimeOffset.UtcNow.ToUnixTimeMilliseconds}

            'Email settings
            n.EmailSettings = New EmailSettings With {.SystemOrigin = [Enum].Parse(GetType(EmailSettingsSystemOrigin), systemOrigin), .From = from, .Subject = emailDynamicData.subject, .Body = "Dummy Body", .IsHtml = False, .RecipientsEmail = New List(Of EmailAddress) From {toAddr}, .EmailTemplateId = emailTemplateId, .EmailDynamicData = emailDynamicData, .SubscriptionGroupId = subscriptionGroupId}

            ' Unparseable values count as off: "True" or "true" enables testing, while "yes" or an
            ' empty string leaves it False.
            Dim isHydraTestingEnabled As Boolean = If(Boolean.TryParse(LoadSetting(DT, "Hydra:HydraTesting", "false"), isHydraTestingEnabled), isHydraTestingEnabled, False)

            If isHydraTestingEnabled Then
                Dim hydraTestingEmail = LoadSetting(DT, "Hydra:HydraTestingEmail", String.Empty)
                ' With testing on, SandboxOptions carries the override address taken from
                ' settings.
                n.EmailSettings.SandboxOptions = New SandboxOptions With {.OverrideToEmail = hydraTestingEmail}
            End If

            Return hydraClient.SendNotification(n)

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Cache first, then the data source. With default "1.0" and an empty stored value, the result
    ''' is "1.0", and it is cached when no error message came back, so later calls skip the data
    ''' source.
    ''' </summary>
    Private Shared Function LoadSetting(settingsSource As CaliberData.Data, settingKey As String, Optional defaultValue As String = Nothing) As String

        Try

            Dim value As String

            If cachedSettings.ContainsKey(settingKey) Then
                value = cachedSettings(settingKey)
            Else
                value = defaultValue
                Dim errorMessage As String = Nothing

                settingsSource.GetSettingValue(settingKey, value, errorMessage)

                If String.IsNullOrEmpty(value) Then
                    value = defaultValue
                End If
                ' A Nothing default with an empty result is never cached and is queried again next
                ' time, while a String.Empty default is cached.
                If errorMessage Is Nothing AndAlso value IsNot Nothing Then
                    'only cache when successful 
                    cachedSettings(settingKey) = value
                End If
            End If

            Return value
        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Sub DeleteNote()
        Dim R As DataGridViewRow
        Dim n As CommonClasses.Note

        Try

            If Me.dgNotes.SelectedRows.Count > 0 Then

                R = Me.dgNotes.SelectedRows(0)
                n = R.Tag

                ' Nothing is changed unless the user answers Yes.
                If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                    ' The state is marked Deleted before Delete is called, and the grid row is
                    ' removed only after Delete returns without throwing.
                    n.State = ObjectStates.Deleted
                    n.Delete("")
                    dgNotes.RemoveRow(R)
                    Me.dgNotes.ClearSelection()
                End If

            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other note actions, errors here end in a message box instead of being rethrown.
    ''' </summary>
    Private Sub PrintNotes()
        Dim RepClientName As String
        Dim RepProjectName As String
        Dim me_eReturn As String
        Dim CID As Integer

        Try

            RepClientName = ""
            RepProjectName = ""
            RepClientName = lblClient.Text
            RepProjectName = lblAddress.Text

            CID = 0
            ' Falls back to client id 0 when no client is loaded.
            If curClient IsNot Nothing Then
                CID = curClient.ClientID
            End If

            Dim r As New Reports.DataGridReport(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dgNotes, RepClientName, RepProjectName, 0, CID)
            me_eReturn = ""

            ' The HTML is built from the current grid contents before the viewer opens; the text
            ' returned in me_eReturn is not checked.
            Call r.RunHTMLReport(me_eReturn)

            ReportGenUtility.Functions.ShowReportViewer(r)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

End Class
