' Saves an email alert as notes against each checked recipient, builds the de-duplicated send
' list, fills name placeholders, and loads and checks the outgoing mail settings. CreateNotes
' walks the checked rows of dgMain, saves one Note with its attachments for the first recipient,
' and copies that note for each later one through a stored procedure. GetID and
' GetEmailAlertCategoryID supply each row's reference and category IDs. arEmailAlertCategoryIDs is
' shared state: CreateNotes clears it, GetEmailAlertCategoryID appends to it and FindCategoryID
' searches it. LoadEmailSettings fills mSMTPServer and txtFrom, which IsValidated later checks,
' and BuildEmailAddressList rebuilds mSendList from the grid and txtOtherRecipients.
Imports CommonClasses
Imports CommonObjects
Imports AlmeVo
Imports AlmeVo.Merge
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports CaliberData
Imports CommonClasses.Shared
Imports SharedObjects.Globals
Imports APClasses
Imports Accordion

Partial Public Class frmEmailAlert
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True once every checked recipient row has a note. The first failure sets erMsg,
    ''' returns False and stops the loop, but notes already saved or copied for earlier rows stay in
    ''' place. Errors come back through erMsg and the return value, not as exceptions.
    ''' </summary>
    Private Function CreateNotes(ByVal subj As String, ByVal body As String, ByVal author As String, ByRef erMsg As String) As Boolean
        ' Every method here follows the same pattern: log entry, log any fault and rethrow it, and
        ' log the elapsed milliseconds in Finally under the same category.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            Dim rv As Boolean
            Try
                ' Zero means no note has been saved yet. After the first save it holds the new
                ' NoteID, which sends every later row down the copy path.
                Dim intNoteID As Integer = 0
                Dim sql As String = ""
                ' A RefType outside the three cases below leaves ot and nt as the previous row set
                ' them, or at their default values on the first row.
                Dim ot As Enums.ObjectTypes
                Dim nt As Enums.NoteTypes
                Dim i As Integer
                Dim j As Integer
                Dim ear As EmailLibrary.Classes.EmailAlertRecipient

                'rebuild the notes category data
                arEmailAlertCategoryIDs.Clear()

                'Add notes dependent on the recipient type in the email's send list.
                For Each r As DataGridViewRow In GetDGRows_THREADSAFE(dgMain)
                    If xNullFunctions.bNull(r.Cells(colSelect.Index).Value, 0, True) Then   'also process only records that are checked off

                        ' Rows tagged with anything other than an EmailAlertRecipient get no note.
                        If TypeOf r.Tag Is EmailLibrary.Classes.EmailAlertRecipient Then
                            ear = DirectCast(r.Tag, EmailLibrary.Classes.EmailAlertRecipient)
                            'get id and category id information
                            i = GetID(ear)
                            ' May query the database and append to arEmailAlertCategoryIDs.
                            ' Because that list was cleared above, categories are resolved afresh
                            ' on each run of CreateNotes.
                            j = GetEmailAlertCategoryID(ear)

                            'get object info
                            Select Case ear.RefType
                                ' A contact's note is filed under the unit account, which matches
                                ' GetID returning the unit account ID for contacts.
                                Case Enums.ObjectTypes.Contact
                                    ot = Enums.ObjectTypes.UnitAccount
                                    nt = Enums.NoteTypes.PrimaryContact
                                Case Enums.ObjectTypes.Vendor
                                    ot = Enums.ObjectTypes.Vendor
                                    nt = Enums.NoteTypes.VendorPrimary
                                Case Enums.ObjectTypes.ClientContact
                                    ot = Enums.ObjectTypes.ClientContact
                                    nt = Enums.NoteTypes.Client
                            End Select

                            'determine if we need to add the note or just copy it
                            If intNoteID = 0 Then

                                'Here we are creating a new note for the first time

                                Dim n As New Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
                                n.Author = author
                                n.AuthorID = gUsr.RefID
                                n.Category = "Email Alert"
                                n.CategoryID = j
                                n.InternalViewOnly = False
                                ' With subject "Late rent" and body "Please pay", the text is
                                ' "Subject:  Late rent", then a blank line, then "Please pay".
                                n.NoteText = "Subject:  " & subj & vbCrLf & vbCrLf & body
                                n.NoteDate = Now
                                ' Calls GetID again rather than reusing i, so for a Contact the
                                ' unit-account lookup runs a second time for the first row.
                                n.RefID = GetID(ear)
                                n.RefType = ot
                                n.Type = nt

                                'add attachment documents
                                Try
                                    ' Each attachment becomes a Document marked for insert in the
                                    ' note's Documents collection, so it is stored by the single
                                    ' n.Save below. Only the first recipient's note is built here;
                                    ' later recipients get theirs through the copy procedure.
                                    For Each att As Attachment In arAttachments
                                        Dim strTitle As String = att.Filename
                                        Dim strPath As String = att.Filename

                                        Dim d As New CommonClasses.Document
                                        d.CreatedBy = gUsr.RefID
                                        d.AddedBy = gUsr.FirstName & " " & gUsr.LastName
                                        d.DocTitle = "Attachment"
                                        ' The file name is used as the stored path, while the
                                        ' title is always the fixed text "Attachment".
                                        d.DocPath = strPath
                                        ' Takes the text after the last dot, e.g. "report.pdf"
                                        ' gives "pdf". With no dot it is empty.
                                        d.Extension = System.IO.Path.GetExtension(strPath).TrimStart("."c)
                                        d.State = Enums.ObjectStates.Insert
                                        n.Documents.Add(d)
                                    Next
                                Catch ex As Exception
                                    ' Any error while building the documents aborts before
                                    ' anything is saved.
                                    erMsg = ex.Message
                                    rv = False
                                    GoTo done
                                End Try

                                'Saves the one note which will be copied for the remaining recipients
                                If Not n.Save(erMsg) Then
                                    rv = False
                                    GoTo done
                                Else
                                    ' Later recipients receive copies of this saved note, so the
                                    ' ID must be set before the loop moves on.
                                    intNoteID = n.NoteID
                                End If
                            Else
                                'Copy the note once for each additional recipient
                                sql = "EXEC CopyNoteForThisRecipient " & iNull(intNoteID, 1, True) & ", " & iNull(i, 1, True) & ", " & iNull(ot, 1, True) & ", " & iNull(j, 1, True) & ", " & iNull(nt, 1, True)
                                ' The procedure receives the note ID, recipient ID, object type,
                                ' category ID and note type, in that order. A failed copy ends the
                                ' loop, and copies already made are not undone.
                                If Not DT.ExecuteSQL(sql, erMsg, Nothing) Then
                                    rv = False

                                    GoTo done
                                End If
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception
                ' Exceptions from GetID, GetEmailAlertCategoryID, Save or the copy call all end up
                ' here, become erMsg and make the function return False.
                erMsg = ex.Message
                rv = False
                GoTo done
            End Try
            ' Reached only when the loop completes; every failure path jumps past this to done
            ' with rv False.
            rv = True
done:
            Return rv
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Function

    ''' <summary>
    ''' Resolves the category for a recipient's note. It first looks in arEmailAlertCategoryIDs by
    ''' note type. On a miss it asks the database, passing the object type and the recipient's own
    ''' RefID (not the unit account ID), and caches the answer under that note type. Example: for
    ''' two Vendor rows, the first queries and caches (VendorPrimary, 7), and the second gets 7 from
    ''' the cache without querying, even if its RefID differs.
    ''' </summary>
    Private Function GetEmailAlertCategoryID(ByVal ear As EmailLibrary.Classes.EmailAlertRecipient) As Integer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            Dim er As String = ""
            Dim nt As Enums.NoteTypes
            Dim ot As Enums.ObjectTypes = ear.RefType
            Dim id As Integer = ear.RefID
            Dim cid As Integer = 0
            Dim c As EmailAlertCategory
            Dim sql As String = ""

            Select Case ear.RefType
                Case Enums.ObjectTypes.Contact
                    nt = Enums.NoteTypes.PrimaryContact
                    cid = FindCategoryID(nt)
                Case Enums.ObjectTypes.Vendor
                    nt = Enums.NoteTypes.VendorPrimary
                    cid = FindCategoryID(nt)
                Case Enums.ObjectTypes.ClientContact
                    nt = Enums.NoteTypes.Client
                    cid = FindCategoryID(nt)
            End Select

            ' Also reached for RefTypes outside the three cases, with nt left at its default. The
            ' query error in er is not examined.
            If cid = 0 Then
                sql = "EXEC GetEmailAlertCategoryID " & iNull(ot, 1, True) & ", " & iNull(id, 1, True)
                DT.SelectScalarInteger(sql, cid, er)

                ' A returned zero is still cached, but FindCategoryID never matches entries with
                ' CategoryID 0. Later rows of that type therefore query again and append another
                ' entry.
                c = New EmailAlertCategory
                c.Type = nt
                c.CategoryID = cid

                arEmailAlertCategoryIDs.Add(c)
            End If

            Return cid
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Function

    ''' <summary>
    ''' Linear search that returns the CategoryID of the first entry with a matching type and a
    ''' positive ID, or 0 when there is none.
    ''' </summary>
    Private Function FindCategoryID(ByVal nt As Enums.NoteTypes) As Integer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            Dim id As Integer
            For Each ac As EmailAlertCategory In arEmailAlertCategoryIDs
                If ac.Type = nt And ac.CategoryID > 0 Then
                    id = ac.CategoryID
                    GoTo done
                End If
            Next
            ' Runs only when no entry matched, because a match jumps straight to done.
            id = 0

done:
            Return id
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Function

    'Contacts are stored against their unit account, so their ID is looked up; all other recipient types use their own ID
    Private Function GetID(ByVal ear As EmailLibrary.Classes.EmailAlertRecipient) As Integer
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            Select Case ear.RefType
                Case Enums.ObjectTypes.Contact
                    Dim uact As Integer = 0
                    Dim er As String = ""
                    Dim sql As String = ""

                    ' The error text in er is not checked, so the caller gets whatever uact holds
                    ' after the call, starting from 0.
                    sql = "EXEC GetUnitAccountIDFromContactID " & iNull(ear.RefID, 1, True)
                    DT.SelectScalarInteger(sql, uact, er)

                    Return uact
                Case Else
                    Return ear.RefID
            End Select
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Function

    Private Function Parse(ByVal text As String, ByVal email As String) As String
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            For Each dgr As DataGridViewRow In dgMain.Rows
                If xNullFunctions.bNull(dgr.Cells(colSelect.Index).Value, 0, True) Then
                    If dgr.Cells(colEmail.Index).Value.ToString.Contains(email) Then
                        If TypeOf dgr.Tag Is EmailLibrary.Classes.EmailAlertRecipient Then
                            Dim ear As EmailLibrary.Classes.EmailAlertRecipient = DirectCast(dgr.Tag, EmailLibrary.Classes.EmailAlertRecipient)
                            ' Only this branch also replaces the lowercase "[name]". Because the
                            ' Else branch below ends the loop, an EmailAlertRecipient tag that is
                            ' none of the three types after it stops the search right after this
                            ' replacement.
                            text = text.Replace("[Name]", ear.DisplayName).Replace("[name]", ear.DisplayName)
                        End If

                        ' Each of these branches replaces "[Name]" from a different property and
                        ' ends the loop, so later rows that match the same address are ignored.
                        If TypeOf dgr.Tag Is Contact Then
                            Dim c As Contact = DirectCast(dgr.Tag, Contact)
                            text = text.Replace("[Name]", c.DisplayName)
                            Exit For
                        ElseIf TypeOf dgr.Tag Is ClientContact Then
                            Dim cc As ClientContact = DirectCast(dgr.Tag, ClientContact)
                            text = text.Replace("[Name]", cc.Name)
                            Exit For
                        ElseIf TypeOf dgr.Tag Is Vendor Then
                            Dim v As Vendor = DirectCast(dgr.Tag, Vendor)
                            text = text.Replace("[Name]", v.CompanyName)
                            Exit For
                        Else
                            Exit For
                        End If
                    End If
                End If
            Next
            Return text
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Function

    Private Sub BuildEmailAddressList()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                'always parse checked rows (send list)
                mSendList = New List(Of EmailLibrary.Classes.EmailAlertHelper)
                ' mSendList is replaced on each call, so the list reflects only the current check
                ' marks and text box.
                For Each Row As DataGridViewRow In dgMain.Rows
                    If xNullFunctions.bNull(Row.Cells(colSelect.Index).Value, 0, True) Then
                        Dim emails() As String = Row.Cells(colEmail.Index).Value.split(";")
                        For i As Integer = 0 To emails.Length - 1
                            ' Duplicates are detected by exact string equality on the trimmed
                            ' address, so addresses that differ only in letter case are both
                            ' added.
                            If emails(i).Trim <> "" And mSendList.Find(Function(EmailAddress As EmailLibrary.Classes.EmailAlertHelper) EmailAddress.Email = emails(i).Trim) Is Nothing Then
                                Dim eah As New EmailLibrary.Classes.EmailAlertHelper(Row.Cells(colName.Index).Value, emails(i).Trim, Nothing, String.Empty, String.Empty)
                                ' Contact rows also carry the client column into ClientName.
                                If xNullFunctions.sNull(Row.Cells(colType.Index).Value, 0, True) = "Contact" Or xNullFunctions.sNull(Row.Cells(colType.Index).Value = "Client Contact", 0, True) Then
                                    eah.ClientName = xNullFunctions.sNull(Row.Cells(colClient.Index).Value, 0, True)
                                End If
                                mSendList.Add(eah)
                            End If
                        Next
                    End If
                Next

                'always parse the other recipients (include list)!!
                Dim xOtherRecipientsList() As String = txtOtherRecipients.Text.Split(";")
                ' Extra addresses are added after all grid rows, with "N/A" as the name, and are
                ' skipped when the same trimmed address is already present.
                If txtOtherRecipients.Text <> "" Then
                    For l As Integer = 0 To xOtherRecipientsList.Length - 1
                        If xOtherRecipientsList(l).Trim <> "" And mSendList.Find(Function(EmailAddress As EmailLibrary.Classes.EmailAlertHelper) EmailAddress.Email = xOtherRecipientsList(l).Trim) Is Nothing Then
                            mSendList.Add(New EmailLibrary.Classes.EmailAlertHelper("N/A", xOtherRecipientsList(l).Trim, Nothing, String.Empty, String.Empty))
                        End If
                    Next
                End If

            Catch ex As Exception
                ' Errors are shown to the user and swallowed, so mSendList may be left partly
                ' built.
                MsgBox(ex.ToString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Sub

    ''' <summary>
    ''' Checks, in order, the SMTP server, then From, Subject and Body. The first failure shows a
    ''' message, focuses the offending field where there is one, and returns False. The text checks
    ''' compare only against "", so whitespace-only entries pass.
    ''' </summary>
    Private Function IsValidated() As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            Dim rv As Boolean

            'Test for a valid SMTP server
            If mSMTPServer = "" Then
                ' Clicks the outgoing-server settings item and then reads mSMTPServer again, so
                ' validation continues only if that click leaves it non-empty.
                popSettingsOutgoingServerAddress.PerformClick()

                If mSMTPServer = "" Then
                    MsgBox("You must have a valid Out-going Email Server address.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                    rv = False
                    GoTo done
                End If
            End If

            If txtFrom.Text = "" Then
                MsgBox("You must have a valid email address in the 'From' field.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtFrom.Focus()
                rv = False
            ElseIf txtSubject.Text = "" Then
                MsgBox("You must have a something in the 'Subject' field.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtSubject.Focus()
                rv = False
            ElseIf txtBody.Text = "" Then
                MsgBox("You must have a something in the 'Body' field.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtBody.Focus()
                rv = False
            Else
                rv = True
            End If
done:
            Return rv
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Function

    ''' <summary>
    ''' Loads the server, display name, reply-to address and From address for the Alert setting
    ''' type. Only the server is required here; the From box is checked later by IsValidated.
    ''' </summary>
    Private Function LoadEmailSettings() As Boolean
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Data Hierarchy.Email Alert", False)
        Dim st As Stopwatch = Stopwatch.StartNew()
        Try
            Dim rv As Boolean
            mSMTPServer = GetLocalSMTPServer()
            mDisplayName = GetLocalEmailFromName(EmailFactory.Email.Setting.EmailSettingTypes.Alert)
            mReplyToAddress = GetLocalEmailReplyToAddress(EmailFactory.Email.Setting.EmailSettingTypes.Alert)
            txtFrom.Text = GetLocalEmailAddress(EmailFactory.Email.Setting.EmailSettingTypes.Alert)

            'Test for valid SMTP server entry
            If mSMTPServer = "" Then
                ' InputBox returns an empty string on Cancel as well as on blank input, so both
                ' cases make the method return False.
                mSMTPServer = InputBox("The Out-going Email Server Address is blank and must be entered before the Email Alert System can be used.  Please enter the appropriate address now.", "Enter Out-going Email Server Address", "")

                If mSMTPServer = "" Then
                    MsgBox("You cannot use the Email Alert System until the Out-going Email Server Address is defined.", MsgBoxStyle.Exclamation, "Email Alert System Unavailable")
                    rv = False
                    GoTo done
                Else
                    ' A non-empty entry is saved as a setting, so the prompt does not appear again
                    ' on later loads once the setting is read back.
                    UpdateSetting("Email_SMTPServer", mSMTPServer)
                End If
            End If

            rv = True
done:
            Return rv
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            st.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), st.ElapsedMilliseconds, "Data Hierarchy.Email Alert")
        End Try
    End Function

End Class
