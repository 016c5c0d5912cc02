' Shows one note in a dialog for viewing, creating or editing it. The constructors take either a
' ready note object or a note ID to load, plus the edit permission and note type. On Load the form
' fills the visibility list, then LoadForm copies curNote into the controls, then the spell
' checker is set up. Client and PublicHomeowner notes set visibility through a three-choice
' dropdown, and other types use two checkboxes. On save the controls are copied back into curNote,
' and the form then either returns OK for the caller to save, or saves the note and its documents
' itself and closes. The category combo adds categories through a trailing "<Add New>" item and
' deletes them by Ctrl-closing the list or with the delete button.
#Region "IMPORTS"
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals
Imports System.Data.OleDb
Imports System.ComponentModel
Imports Common_Objects
Imports EventFactory
#End Region

Public Class frmNote

#Region "Private Fields"
    ''' <summary>
    ''' KeyDown sets this while Ctrl is held on the category combo. KeyUp, DeleteListItem and the
    ''' end of SelectedIndexChanged clear it, so an old Ctrl press cannot trigger a delete later.
    ''' </summary>
    Dim bCTRLPressed As Boolean = False
    ''' <summary>
    ''' Set from the constructor's edit flag, forced to True when LoadNote fails, and rewritten by
    ''' SetReadOnly so it matches the enabled state of the controls.
    ''' </summary>
    Dim bIsReadOnly As Boolean = False
    Dim bIsFirst As Boolean = True
    ''' <summary>
    ''' Stays True until frmNote_Load finishes, so value-changed events raised while LoadForm fills
    ''' the pickers and combo do not show the read-only warning.
    ''' </summary>
    Dim bIsLoading As Boolean = True
    Dim curNote As CommonClasses.Note
    Dim mNoteType As Enums.NoteTypes
    Dim mRoleIDs As List(Of Integer) = Nothing
    Dim mUserIDs As List(Of Integer) = Nothing
    Dim mDocID As Integer = 0
    '--- 5/22/2011
    Dim bReminder As Boolean = False
    Dim mReminderDate As Date = dNull(Nothing, 0, True)
    ''' <summary>
    ''' Filled from the alert dialog's date option and, like the reminder, applied to the note only
    ''' in btnSave_Click.
    ''' </summary>
    Dim bUseNotifyDate As Boolean = False
    Dim mNotifyDate As Date = dNull(Nothing, 0, True)
    Dim bRental As Boolean = False
    ''' <summary>
    ''' Given by the third constructor, or taken from the GetNoteInfo lookup when none was given. It
    ''' is passed to the note's Save and to the documents control.
    ''' </summary>
    Dim mClientID As Integer = 0
    Dim bDisabled As Boolean = False
    ''' <summary>
    ''' Chosen by SetUIforVisibleTo from the note type. It decides whether the dropdown or the two
    ''' checkboxes are read on load and written on save.
    ''' </summary>
    Dim mUseVisibleToDropdown As Boolean = False
    ''' <summary>
    ''' Base folder for the dictionary files. The trailing backslash lets the relative paths be
    ''' appended directly.
    ''' </summary>
    Dim sAppPath As String = Application.StartupPath & "\"
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Wraps an existing note object without a load query. mNoteType must be assigned before
    ''' SetUIforVisibleTo and SetRecurringVisible, because both read it to choose which controls to
    ''' show.
    ''' </summary>
    Public Sub New(ByRef n As CommonClasses.Note, bIsEditable As Boolean, nType As Enums.NoteTypes, bIsRental As Boolean)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        bIsReadOnly = Not bIsEditable
        curNote = n
        mNoteType = nType
        SetUIforVisibleTo()
        SetRecurringVisible()
        btnDEL.Visible = gUsr.CheckRoleProperty("Administrator")
        bRental = bIsRental
    End Sub
    ''' <summary>
    ''' Loads the note by ID. bIsReadOnly is set before LoadNote so that a failed load can override
    ''' it to True.
    ''' </summary>
    Public Sub New(nID As Integer, bIsEditable As Boolean, nType As Enums.NoteTypes, bIsRental As Boolean, docID As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        bIsReadOnly = Not bIsEditable
        mNoteType = nType
        SetUIforVisibleTo()
        SetRecurringVisible()
        Call LoadNote(nID)
        btnDEL.Visible = gUsr.CheckRoleProperty("Administrator")
        mDocID = docID
        bRental = bIsRental
    End Sub
    ''' <summary>
    ''' Also sets btnOpenSource visibility. That visibility later decides whether LoadForm looks up
    ''' client info and whether btnSave_Click saves directly or only returns OK.
    ''' </summary>
    Public Sub New(nID As Integer, bIsEditable As Boolean, nType As Enums.NoteTypes, bShowButtons As Boolean, bIsRental As Boolean, iClientID As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        bIsReadOnly = Not bIsEditable
        mNoteType = nType
        SetUIforVisibleTo()
        SetRecurringVisible()
        Call LoadNote(nID)
        btnDEL.Visible = gUsr.CheckRoleProperty("Administrator")
        btnOpenSource.Visible = bShowButtons
        mClientID = iClientID
        bRental = bIsRental
    End Sub
#End Region

#Region "Form Methods"

#Region "UI Setup"
    ''' <summary>
    ''' Only Client and PublicHomeowner notes use the dropdown. The function is Shared because the
    ''' answer depends only on the type.
    ''' </summary>
    Private Shared Function UsesVisibleToDropdown(ByVal nType As Enums.NoteTypes) As Boolean
        Return (nType = Enums.NoteTypes.Client OrElse nType = Enums.NoteTypes.PublicHomeowner)
    End Function

    ''' <summary>
    ''' Shows exactly one of the two visibility interfaces and hides the other.
    ''' </summary>
    Private Sub SetUIforVisibleTo()
        mUseVisibleToDropdown = UsesVisibleToDropdown(mNoteType)
        chkInternal.Visible = Not mUseVisibleToDropdown
        chkBoardOK.Visible = Not mUseVisibleToDropdown
        cboVisibleTo.Visible = mUseVisibleToDropdown
        lblVisibleTo.Visible = mUseVisibleToDropdown
    End Sub

    ''' <summary>
    ''' The recurring checkbox is offered only for the two dialer note types.
    ''' </summary>
    Private Sub SetRecurringVisible()
        If mNoteType = Enums.NoteTypes.ClientDialer Or mNoteType = Enums.NoteTypes.Dialer Then
            chkRecurring.Visible = True
        Else
            chkRecurring.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Halves the leftover space on each axis. For example, a 1920-pixel-wide screen and an
    ''' 800-pixel-wide form give a left edge of (1920 - 800) / 2 = 560.
    ''' </summary>
    Private Sub CenterScreen()
        Dim intScreenWidth As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width
        Dim intScreenHeight As Integer = System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height
        Dim intFormLeft As Integer = intScreenWidth - Me.Width
        Dim intFormTop As Integer = intScreenHeight - Me.Height
        Me.Location = New System.Drawing.Point(CInt(intFormLeft / 2), CInt(intFormTop / 2))
    End Sub
#End Region

#Region "Load Note"
    ''' <summary>
    ''' An ID of zero or less skips the query. If the query returns several rows, each row replaces
    ''' curNote, so the last one wins. On an error or a missing table, the message is shown and the
    ''' form is made read-only.
    ''' </summary>
    Private Sub LoadNote(nID As Integer)
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim sErr As String = ""
        If nID > 0 Then
            sSQL = "EXEC LoadNote " & iNull(nID, 1, True)
            DT.SelectFill(sSQL, "N", ds, sErr)
            If sErr <> "" OrElse ds.Tables("N") Is Nothing Then
                MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                bIsReadOnly = True
            Else
                For Each dr As DataRow In ds.Tables("N").Rows
                    curNote = New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dr)
                Next
            End If
        End If
        'Give it a new note if it is nothing.
        If curNote Is Nothing Then
            ' Gives the ID-based constructors a note object to work with when the ID was 0 or the
            ' load failed.
            curNote = New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
        End If
    End Sub
#End Region

#Region "Load Form UI"
    ''' <summary>
    ''' Categories are loaded first so the note's saved CategoryID can be matched against the combo
    ''' items. A note counts as empty only when it has no ID and no text, and then it gets defaults
    ''' instead of its own values. The method ends by applying the read-only state and filling the
    ''' documents control.
    ''' </summary>
    Private Sub LoadForm()
        Call LoadCategories()
        Dim bEmptyNote As Boolean = False
        If curNote.NoteID = 0 AndAlso curNote.NoteText = "" Then
            bEmptyNote = True
        End If
        '--- this note is coming from a rental service client, change text of Board OK checkbox
        If bRental AndAlso Not mUseVisibleToDropdown Then
            chkBoardOK.Text = "Owner OK"
        End If
        If bEmptyNote Then
            'Basically this is a completely empty note
            dpDate.Value = Now
            dpTime.Value = Now
            cboCategories.SelectedIndex = -1
            txtNote.Text = ""
            ' New ClientDialer notes default to Everyone with both checkboxes cleared. Every other
            ' type defaults to Managers and Reviewers with both checked. The indices follow the
            ' NoteVisibility order.
            If mNoteType = Enums.NoteTypes.ClientDialer Then
                cboVisibleTo.SelectedIndex = 0
            Else
                cboVisibleTo.SelectedIndex = 1
            End If
            chkInternal.Checked = mNoteType <> Enums.NoteTypes.ClientDialer
            chkBoardOK.Checked = mNoteType <> Enums.NoteTypes.ClientDialer
            txtAuthor.Text = gUsr.DisplayFL
            txtModifiedBy.Text = ""
            chkRecurring.Checked = False
        Else
            ' Only the direct-save mode looks up the client and the title. If the lookup fails,
            ' the form is made read-only and the method returns before the fields and the
            ' documents are filled.
            If btnOpenSource.Visible = True Then
                'Pull back open items and get the ClientID
                Dim sSQL As String = ""
                Dim ds As New DataSet
                Dim sErr As String = ""
                ' The GetNoteInfo call takes only the note ID. A False result shows the error and
                ' makes the form read-only before any field is filled.
                Dim cParams() As OleDbParameter =
                    New ArrayList({
                                   BuildParam.BuildParam(OleDbType.Integer, curNote.NoteID, "@NoteID", ParameterDirection.Input, 0)
                                  }).ToArray(GetType(OleDbParameter))
                If Not DT.ExecuteSPFill("[GetNoteInfo]", cParams, "info", ds, sErr) Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Call SetReadOnly(False)
                    Return
                End If
                Dim iClientID As Integer = 0
                Dim sDescr As String = ""
                ' Only the first row is read. Its client ID replaces mClientID only when none was
                ' passed in. For example, a constructor value of 0 and a lookup of 42 gives 42,
                ' while a constructor value of 7 is kept.
                For Each dr As DataRow In ds.Tables("info").Rows
                    iClientID = iNull(dr.Item("ClientID"), 0, True)
                    sDescr = sNull(dr.Item("TextInfo"), 0, True)
                    Exit For
                Next
                If iClientID > 0 And mClientID <= 0 Then
                    mClientID = iClientID
                End If
                Me.Text = " " & sDescr
            End If
            ' Both pickers take the full NoteDate and show only their own part. The text boxes
            ' hold the same values for read-only display, since SetReadOnly swaps which set is
            ' visible.
            dpDate.Value = curNote.NoteDate
            dpTime.Value = curNote.NoteDate
            txtDate.Text = curNote.NoteDate.ToShortDateString
            txtTime.Text = curNote.NoteDate.ToShortTimeString
            ' A CategoryID of zero or less leaves no category selected. Items are matched by
            ' Value. Selecting one raises SelectedIndexChanged, which shows no warning while
            ' bIsLoading is still True.
            If curNote.CategoryID > 0 Then
                'Find the note category in the combo and select it.
                Dim cbIT As Common_Objects.ListItem
                For Each cbIT In cboCategories.Items
                    If cbIT.Value = curNote.CategoryID Then
                        Me.cboCategories.SelectedItem = cbIT
                        txtCategory.Text = cbIT.Text
                        Exit For
                    End If
                Next
                txtCategory.Text = cboCategories.Text
            End If
            txtNote.Text = curNote.NoteText
            ' Maps the two stored flags to a dropdown index. Internal plus board gives 1, internal
            ' alone gives 2, and not internal gives 0 whatever the board flag is. btnSave_Click
            ' applies the reverse mapping.
            If curNote.InternalViewOnly Then
                If curNote.BoardMembersOK Then
                    cboVisibleTo.SelectedIndex = 1 'Managers and reviewers
                Else
                    cboVisibleTo.SelectedIndex = 2 'Managers only
                End If
            Else
                cboVisibleTo.SelectedIndex = 0 'Show everyone
            End If
            chkInternal.Checked = curNote.InternalViewOnly
            chkBoardOK.Checked = curNote.BoardMembersOK
            chkRecurring.Checked = curNote.Recurring
            ' An author ID of -1 with a creator name present shows that creator name instead of
            ' Author.
            If curNote.AuthorID = -1 And curNote.CreatedByName <> "" Then
                txtAuthor.Text = curNote.CreatedByName
            Else
                txtAuthor.Text = curNote.Author
            End If
            txtModifiedBy.Text = curNote.ModifiedByName
        End If
        ' SetReadOnly takes an edit flag, hence the negation. It writes bIsReadOnly back to the
        ' same value it had.
        Call SetReadOnly(Not bIsReadOnly)
        ' Runs after SetReadOnly so the documents control gets the final read-only state and the
        ' resolved client ID.
        uDocs.LoadControl(curNote.Documents, mClientID, Enums.ObjectTypes.Note, curNote.NoteID, bIsReadOnly, curNote.Type, gUsr)
    End Sub

    ''' <summary>
    ''' Lists the categories for the current note type from LoadNoteCategories and appends "&lt;Add
    ''' New&gt;" with value 0 as the last item. The alphabetical insert in SelectedIndexChanged
    ''' relies on that item staying last.
    ''' </summary>
    Private Sub LoadCategories()
        Dim ds As New DataSet
        Dim sErr As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadNoteCategories " & iNull(mNoteType, 1, True)
        DT.SelectFill(sSQL, "NC", ds, sErr)
        cboCategories.Items.Clear()
        For Each dr As DataRow In ds.Tables("NC").Rows
            Dim cbItem As New Common_Objects.ListItem(sNull(dr.Item("CategoryName"), 0, True), iNull(dr.Item("CategoryID"), 0, True))
            cboCategories.Items.Add(cbItem)
        Next
        'Add in the Add New... item
        Dim citem As New Common_Objects.ListItem("<Add New>", 0)
        cboCategories.Items.Add(citem)
    End Sub

    ''' <summary>
    ''' When editing is allowed, the editable combo and pickers are shown. Otherwise the read-only
    ''' text boxes are shown, so exactly one set is visible.
    ''' </summary>
    Private Sub SetReadOnly(ByVal canEdit As Boolean)
        bIsReadOnly = Not canEdit
        txtNote.Enabled = canEdit
        cboCategories.Enabled = canEdit
        btnSave.Enabled = canEdit
        dpDate.Enabled = canEdit
        dpTime.Enabled = canEdit
        cboCategories.Visible = canEdit
        dpDate.Visible = canEdit
        dpTime.Visible = canEdit
        txtCategory.Visible = bIsReadOnly
        txtDate.Visible = bIsReadOnly
        txtTime.Visible = bIsReadOnly
        GroupBox1.Enabled = canEdit
        btnDEL.Enabled = canEdit
    End Sub

#End Region

#Region "Category Control"
    ''' <summary>
    ''' The "&lt;Add New&gt;" item cannot be deleted. After confirmation, DeleteObject runs with the
    ''' category object type, the category ID and the user's RefID. The item is removed from the
    ''' combo only when no error comes back.
    ''' </summary>
    Private Sub DeleteListItem()
        Dim citem As Common_Objects.ListItem = CType(cboCategories.SelectedItem, Common_Objects.ListItem)
        Dim sErr As String = ""
        Dim sSQL As String = ""
        If citem.Text <> "<Add New>" Then
            If MsgBox("Are you sure you want to delete '" & CType(cboCategories.SelectedItem, Common_Objects.ListItem).Text & "' from this list?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                sSQL = "EXEC DeleteObject " & iNull(Enums.ObjectTypes.NoteCategory, 1, True) & ", " & iNull(citem.Value, 1, True) & ", " & iNull(gUsr.RefID, 1, True)
                DT.ExecuteSQL(sSQL, sErr, Nothing)
                If sErr <> "" Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                Else
                    cboCategories.Items.Remove(citem)
                End If
            End If
        End If
        ' Cleared whether or not anything was deleted, so the next list close does not delete
        ' again.
        bCTRLPressed = False
    End Sub
#End Region
#End Region

#Region "Display Warning"
    ''' <summary>
    ''' Stays silent during loading, so programmatic changes made by LoadForm raise no warning.
    ''' </summary>
    Private Sub DisplayReadOnlyMessage()
        If Not bIsLoading Then
            MsgBox("This note is read-only.  You do not have permission to make changes.  Contact your administrator for assistance.", MsgBoxStyle.Critical, "Permission Denied")
        End If
    End Sub
#End Region

#Region "UI events."
    ''' <summary>
    ''' Copies the control values into curNote. A new note gets the current user as author. An
    ''' existing note is marked updated and gets the current user as modifier.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sErr As String = ""
        curNote.EmailReviewers = chkEmailReviewers.Checked
        curNote.EmailHomeowners = chkEmailHomeowners.Checked
        With curNote
            If .State = Enums.ObjectStates.NewObject Then
                .AuthorID = gUsr.RefID
                .Author = gUsr.DisplayFL
            Else
                .State = Enums.ObjectStates.UpdatedObject
                .ModifiedByName = gUsr.DisplayFL
            End If
            ' The date comes from dpDate and the time from dpTime, joined as one string and
            ' converted on assignment. The time part of dpDate and the date part of dpTime are
            ' ignored.
            .NoteDate = dpDate.Value.ToShortDateString & " " & dpTime.Value.ToShortTimeString
            ' With no selection, the note keeps its existing CategoryID.
            If Me.cboCategories.SelectedItem IsNot Nothing Then
                .CategoryID = CType(cboCategories.SelectedItem, Common_Objects.ListItem).Value
            End If
            .NoteText = txtNote.Text
            ' The dropdown mapping: ManagersReviewers sets internal and board OK, while
            ' ManagersOnly and no selection (index -1) set internal without board OK.
            If mUseVisibleToDropdown Then
                Select Case cboVisibleTo.SelectedIndex
                    Case CInt(NoteVisibility.Everyone)
                        .InternalViewOnly = False
                        ' has to be shared with everyone or no one, if someone clicks interact w/ client note dialog they can see your notes on that client
                        .BoardMembersOK = mNoteType = Enums.NoteTypes.PublicHomeowner
                    Case CInt(NoteVisibility.ManagersReviewers)
                        .InternalViewOnly = True
                        .BoardMembersOK = True
                    Case CInt(NoteVisibility.ManagersOnly)
                        .InternalViewOnly = True
                        .BoardMembersOK = False
                    Case Else
                        .InternalViewOnly = True
                        .BoardMembersOK = False
                End Select
            Else
                .InternalViewOnly = chkInternal.Checked
                .BoardMembersOK = chkBoardOK.Checked
            End If
            .Recurring = chkRecurring.Checked
            .Category = cboCategories.Text
            ' The reminder and alert are copied only when they were set in this session. Otherwise
            ' the note's existing values are left as they were.
            If bReminder Then
                curNote.Reminder = True
                curNote.ReminderDate = mReminderDate
            End If
            If bUseNotifyDate Then
                curNote.UseAlertDate = True
                curNote.AlertDate = mNotifyDate
            End If
            ' With the open-source button hidden, setting DialogResult closes the modal dialog,
            ' and the caller reads the Note property and saves it. Otherwise the note is saved
            ' here, each document is then saved, and the form closes even when the note's save
            ' reported an error.
            If btnOpenSource.Visible = False Then
                Me.DialogResult = DialogResult.OK
            Else
                If .Save(sErr, mClientID) Then
                    ' Each document gets its ItemID after the note's Save, so a new note's
                    ' documents point to the ID that the save produced. sErr is reset per document
                    ' so one failure is not reported again for later documents.
                    For Each doc As CommonClasses.Document In curNote.Documents
                        doc.ItemID = .NoteID
                        sErr = ""
                        doc.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), sErr)
                        If sErr <> "" Then MsgBox(sErr, MsgBoxStyle.Exclamation, "Save Error")
                    Next
                Else
                    MsgBox(sErr, MsgBoxStyle.Exclamation, "Save Error")
                End If
                Me.Close()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the modal dialog without changing the note.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cboCategories_DropDownClosed(ByVal sender As Object, ByVal e As EventArgs) Handles cboCategories.DropDownClosed
        ' Holding Ctrl while the category list closes lets an administrator delete the selected
        ' category after confirmation. KeyDown sets the flag and KeyUp clears it.
        If bCTRLPressed AndAlso gUsr.CheckRoleProperty("Administrator") Then
            ' Without a selection there is nothing to delete, and DeleteListItem would have no
            ' item to cast.
            If cboCategories.SelectedItem IsNot Nothing Then
                DeleteListItem()
            End If
        End If
    End Sub

    Private Sub cboCategories_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCategories.KeyDown
        ' e.Control is True whenever Ctrl is part of the key press, so pressing Ctrl alone arms
        ' the delete.
        bCTRLPressed = e.Control
    End Sub

    Private Sub cboCategories_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCategories.KeyUp
        bCTRLPressed = False
    End Sub

    ''' <summary>
    ''' Choosing "&lt;Add New&gt;" asks for a name, saves it through SaveNoteCategory and inserts it
    ''' in alphabetical position. In read-only mode the handler only warns and stops.
    ''' </summary>
    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        'Get the new note category and insert it in the proper place in the dropdown.
        ' take care of page readonly first
        If bIsReadOnly Then
            Call DisplayReadOnlyMessage()
            Exit Sub
        End If
        Dim sSQL As String = ""
        If cboCategories.SelectedItem IsNot Nothing Then
            If CType(cboCategories.SelectedItem, Common_Objects.ListItem).Text = "<Add New>" Then
                'user is requesting we add a note category
                Dim sNewCat As String = InputBox("What is the new note category?", "Enter New Note Category", "")
                'Make sure the string entered isn't "" or "<Add New>"
                If sNewCat <> "" And sNewCat.Trim.ToLower <> "<add new>" Then
                    'Get the new category value from the server and insert it
                    'in the proper location in the category combobox.
                    'The list is maintained in alphabetic order.
                    'Check the list to make sure this is really a new category
                    For i As Integer = 0 To Me.cboCategories.Items.Count - 1
                        ' The duplicate check trims both sides and compares with case. For
                        ' example, "Billing " matches "Billing", while "billing" does not.
                        If sNewCat.Trim = CType(cboCategories.Items(i), Common_Objects.ListItem).Text.Trim Then
                            MsgBox("This category already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Entry")
                            Exit Sub
                        End If
                    Next
                    Dim sErr As String = ""
                    Dim citem As New Common_Objects.ListItem
                    citem.Text = sNewCat
                    sSQL = "EXEC SaveNoteCategory " & iNull(mNoteType, 1, True) & ", " & sNull(sNewCat, 1, True)
                    ' The new category ID is returned into citem.Value. A zero ID or an error
                    ' counts as failure and clears the selection. That re-enters this handler with
                    ' no selected item, which then only resets the Ctrl flag.
                    DT.SelectScalarInteger(sSQL, citem.Value, sErr)
                    If sErr <> "" OrElse citem.Value = 0 Then
                        MsgBox(sErr, MsgBoxStyle.Exclamation, "Save Error")
                        cboCategories.SelectedIndex = -1
                        Exit Sub
                    End If
                    ' Stops before the sentinel and inserts ahead of the first item whose text
                    ' sorts after the new name. For example, with Billing, Repairs and "<Add
                    ' New>", adding "Pool" stops at Repairs and gives Billing, Pool, Repairs.
                    For i As Integer = 0 To Me.cboCategories.Items.Count - 2
                        If (CType(cboCategories.Items(i), Common_Objects.ListItem).Text > sNewCat) Then
                            ' this is the new Item for the drop down and before the next Item in the drop down
                            Me.cboCategories.Items.Insert(i, citem)
                            ' Selecting the new item re-enters this handler, but because it is not
                            ' "<Add New>" nothing more happens.
                            Me.cboCategories.SelectedItem = citem
                            bCTRLPressed = False
                            Return
                        End If
                    Next
                    ' When no existing name sorts after the new one, it goes at Count - 1, just
                    ' before "<Add New>", so the sentinel stays last.
                    Me.cboCategories.Items.Insert(Me.cboCategories.Items.Count - 1, citem)
                    Me.cboCategories.SelectedItem = citem
                Else
                    'Set the selectedindex back to -1 and display the prompt again.
                    cboCategories.SelectedIndex = -1
                End If
            End If
        End If
        bCTRLPressed = False
    End Sub

    ''' <summary>
    ''' The button is shown only to administrators, as set in the constructors.
    ''' </summary>
    Private Sub btnDEL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDEL.Click
        If Me.cboCategories.SelectedItem IsNot Nothing Then
            DeleteListItem()
        End If
    End Sub

    Private Sub dpDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dpDate.ValueChanged
        ' The warning is shown, but the changed value is not reverted.
        If bIsReadOnly Then
            Call DisplayReadOnlyMessage()
        End If
    End Sub

    Private Sub dpTime_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dpTime.ValueChanged
        If bIsReadOnly Then
            Call DisplayReadOnlyMessage()
        End If
    End Sub
    Private Sub chkInternal_CheckedChanged(sender As Object, e As EventArgs) Handles chkInternal.CheckedChanged
        ' Board or Owner OK can be changed only while Internal is checked. Its checked state is
        ' kept while disabled and is still saved from the checkbox.
        chkBoardOK.Enabled = chkInternal.Checked
    End Sub
    Private Sub frmNote_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' InitializeSpellChecker sets spMain to Nothing when spell checking is disabled, so the
        ' null check avoids disposing it a second time.
        If SharedDictionaryStorage1 IsNot Nothing Then
            SharedDictionaryStorage1.Dispose()
        End If
        If spMain IsNot Nothing Then
            spMain.Dispose()
            spMain = Nothing
            GCwrap.Collect()
        End If
    End Sub

    Private Sub frmNote_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The visibility list must exist before LoadForm sets its SelectedIndex. bIsLoading is
        ' cleared last so warnings appear only after loading.
        Call LoadVisibilityComboBox()
        Call LoadForm()
        'Instantiate Spellchecker
        Call InitializeSpellChecker()
        bIsLoading = False
    End Sub

    Private Sub frmNote_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub btnSendAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendAlert.Click
        Dim frm As New frmSendAlert
        Dim i As Integer
        ' Any result other than Cancel is accepted. Each ID list is replaced only when the dialog
        ' returned at least one ID, and duplicates are skipped while copying.
        If frm.ShowDialog <> System.Windows.Forms.DialogResult.Cancel Then
            If frm.UserIDs.Count > 0 Then
                'We have to copy over the list from the class to the Note object.
                curNote.UserIDs = New List(Of Integer)
                For Each i In frm.UserIDs
                    If Not curNote.UserIDs.Contains(i) Then curNote.UserIDs.Add(i)
                Next
            End If
            If frm.RoleIDs.Count > 0 Then
                'We have to copy over the list from the class to the Note object.
                curNote.RoleIDs = New List(Of Integer)
                For Each i In frm.RoleIDs
                    If Not curNote.RoleIDs.Contains(i) Then curNote.RoleIDs.Add(i)
                Next
            End If
            ' The alert date is held in form fields and applied to the note in btnSave_Click.
            If frm.UseAlertDate Then
                bUseNotifyDate = True
                mNotifyDate = frm.AlertDate
            End If
        End If
        frm.Dispose()
    End Sub

    Private Sub btnSetReminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetReminder.Click
        Dim frm As New frmCalendarClock
        ' Only an OK result records the reminder, and a later OK overwrites an earlier choice.
        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            bReminder = True
            mReminderDate = frm.Reminder
        End If
        frm.Dispose()
    End Sub

    Private Sub btnOpenSource_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOpenSource.Click
        If curNote IsNot Nothing Then
            Dim mParams As Integer = 1
            ' Raises the factory event with the note's reference ID and type so the item the note
            ' belongs to can be opened, and then the form closes.
            Factory.RaiseOpenNoteSource(curNote.RefID, curNote.RefType)
            If mParams = 0 Then
                Return
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub ucDXDocuments_DocumentsChanged() Handles uDocs.DocumentsChanged
        ' A documents change on a saved note, one with a nonzero ID, marks it updated. A new note
        ' keeps its new state so the save path still treats it as new.
        If curNote IsNot Nothing AndAlso curNote.NoteID <> 0 Then curNote.State = Enums.ObjectStates.UpdatedObject
    End Sub

    ''' <summary>
    ''' Any non-empty value of the DisableSpellCheckerDevExpress setting disables checking, and the
    ''' component is then disposed and set to Nothing. Otherwise the dictionaries are loaded and
    ''' as-you-type checking starts on txtNote. Exceptions are swallowed so that spell-check setup
    ''' cannot stop the form from loading.
    ''' </summary>
    Private Sub InitializeSpellChecker()
        Try
            Dim bDisableSpellChecker As String = ""
            Dim sErr As String = ""
            DT.SelectScalarString("EXEC [GetSettingValue] 'DisableSpellCheckerDevExpress'", bDisableSpellChecker, sErr)
            If bDisableSpellChecker <> "" Then
                bDisabled = True
                Me.spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
                Me.spMain.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.OnDemand
                spMain.Dispose()
                spMain = Nothing
                GCwrap.Collect()
            Else
                LoadDictionaries()
                Me.spMain.Culture = System.Globalization.CultureInfo.InvariantCulture
                Me.spMain.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
                Me.spMain.Check(txtNote)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clears the shared storage, then adds the en-US and es-ES Hunspell dictionaries and a custom
    ''' dictionary, all with paths under the startup folder. If one file fails, the error is shown
    ''' and the dictionaries after it are not added.
    ''' </summary>
    Private Sub LoadDictionaries()
        Try
            'Add the English and Spanish dictionaries
            Me.SharedDictionaryStorage1.Dictionaries.Clear()
            Dim cDic As New DevExpress.XtraSpellChecker.HunspellDictionary
            Dim sppath As String = sAppPath & "Dictionaries\Hunspell\en_US\en_US.dic"
            Dim sgramPath As String = sAppPath & "Dictionaries\Hunspell\en_US\en_US.aff"
            cDic.DictionaryPath = sppath
            cDic.GrammarPath = sgramPath
            cDic.Culture = New System.Globalization.CultureInfo("en-US")
            Me.SharedDictionaryStorage1.Dictionaries.Add(cDic)
            Dim cDic2 As New DevExpress.XtraSpellChecker.HunspellDictionary
            sppath = sAppPath & "Dictionaries\Hunspell\es_ES\es_ANY.dic"
            sgramPath = sAppPath & "Dictionaries\Hunspell\es_ES\es_ANY.aff"
            cDic2.DictionaryPath = sppath
            cDic2.GrammarPath = sgramPath
            cDic2.Culture = New System.Globalization.CultureInfo("es-ES")
            Me.SharedDictionaryStorage1.Dictionaries.Add(cDic2)
            'Add a custom dictionary
            Dim cisc As New DevExpress.XtraSpellChecker.SpellCheckerCustomDictionary
            sppath = sAppPath & "Dictionaries\CustomEnglish.dic"
            cisc.AlphabetPath = sAppPath & "Dictionaries\EnglishAlphabet.txt"
            cisc.DictionaryPath = sppath
            cisc.Culture = System.Globalization.CultureInfo.InvariantCulture
            Me.SharedDictionaryStorage1.Dictionaries.Add(cisc)
            Me.spMain.UseSharedDictionaries = True
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, gBrandName)
        End Try
    End Sub

    Private Sub btnHelpNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpNotify.Click
        ' Shows a fixed help text in a modal dialog and then disposes it.
        Dim f As New frmTTMsg("Send an alert to notify other users that this note has been placed on an item. An alert will only be displayed to the other user if they have permission to view the client this note is regarding.")
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub btnHelpReminder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelpReminder.Click
        Dim f As New frmTTMsg("This will allow you to set a reminder for yourself so that you will remember to come back and view this item again at a specified time.")
        f.ShowDialog()
        f.Dispose()
    End Sub

    Private Sub cboVisibleTo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVisibleTo.SelectedIndexChanged
        ' Only Client notes offer the email options. Everyone shows both, ManagersReviewers shows
        ' only reviewers, and ManagersOnly shows neither. Index -1 leaves them unchanged.
        If mNoteType <> Enums.NoteTypes.Client Then
            chkEmailHomeowners.Visible = False
            chkEmailReviewers.Visible = False
            Return
        End If
        Select Case cboVisibleTo.SelectedIndex
            Case CInt(NoteVisibility.Everyone)
                chkEmailHomeowners.Visible = True
                chkEmailReviewers.Visible = True
            Case CInt(NoteVisibility.ManagersReviewers)
                chkEmailHomeowners.Visible = False
                chkEmailReviewers.Visible = True
            Case CInt(NoteVisibility.ManagersOnly)
                chkEmailHomeowners.Visible = False
                chkEmailReviewers.Visible = False
        End Select
    End Sub

    Private Sub LoadVisibilityComboBox()
        cboVisibleTo.Items.Clear()
        ' Items are added in declaration order, so each item's index equals its enum value.
        ' Setting the default index below raises SelectedIndexChanged, which sets the email
        ' checkboxes before LoadForm runs.
        For Each nv As NoteVisibility In [Enum].GetValues(GetType(NoteVisibility))
            cboVisibleTo.Items.Add(New Common_Objects.ListItem(GetEnumDescription(nv), nv))
        Next
        If mNoteType = Enums.NoteTypes.ClientDialer Then
            cboVisibleTo.SelectedIndex = CInt(NoteVisibility.Everyone)
        Else
            cboVisibleTo.SelectedIndex = CInt(NoteVisibility.ManagersReviewers)
        End If
    End Sub

    Private Function GetEnumDescription(enumValue As [Enum]) As String
        ' Reads the DescriptionAttribute from the enum field through reflection, and falls back to
        ' the member name when there is none.
        Dim oAttribs As DescriptionAttribute() =
                DirectCast(enumValue.GetType().GetField(enumValue.ToString()).GetCustomAttributes(GetType(DescriptionAttribute), False), DescriptionAttribute())
        If oAttribs.Length > 0 Then Return oAttribs(0).Description

        Return enumValue.ToString()
    End Function

#End Region

#Region "Properties"
    ''' <summary>
    ''' In caller-save mode the caller reads this after the dialog returns OK, to get the note with
    ''' the edited values copied in.
    ''' </summary>
    Public ReadOnly Property Note() As CommonClasses.Note
        Get
            Return curNote
        End Get
    End Property

    ''' <summary>
    ''' The declaration order sets the combo indices 0 to 2. LoadForm and the save mapping rely on
    ''' Everyone, ManagersReviewers and ManagersOnly staying in this order.
    ''' </summary>
    Private Enum NoteVisibility
        <Description("Everyone")> Everyone
        <Description("Managers and Reviewers")> ManagersReviewers
        <Description("Managers Only")> ManagersOnly
    End Enum
#End Region

End Class
