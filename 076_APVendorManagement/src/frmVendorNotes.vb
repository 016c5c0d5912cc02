' Edits one vendor note in a dialog. The note comes either from a VendorNote passed to the
' constructor or from the LoadVendorNote procedure by ID. The public LoadForm, which neither
' constructor calls, then copies the note into the controls and fills the category list. Edits
' stay in the controls and in the form's fields (ratings, reminder and alert settings) until Save
' copies them into curNote and closes with OK, and the result is read back through Note. Adding or
' deleting a category goes straight to the database, while bIsReadOnly decides which controls show
' and bIsLoading holds back the permission message until the Load event.
Imports System.Data
Imports System.Data.OleDb
Imports AlmeVo
Imports AlmeVo.Enums
Imports Common_Objects
Imports CommonClasses
Imports CaliberData
Public Class frmVendorNotes
    ''' <summary>
    ''' Set from e.Control on KeyDown in the category combo, and cleared on KeyUp and after every
    ''' category action, so a later dropdown close cannot trigger a delete by itself.
    ''' </summary>
    Private bCTRLPressed As Boolean = False
    Private curNote As VendorNote
    ''' <summary>
    ''' Starts as the inverse of the constructor's bIsEditable; SetReadOnly overwrites it whenever
    ''' it runs.
    ''' </summary>
    Private bIsReadOnly As Boolean = False
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Stays True until the form's Load event, so ValueChanged events raised while controls are
    ''' filled do not show the read-only message.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' Ratings run 0 to 5 and are what Save writes into the note; the star image index is always
    ''' the rating times two.
    ''' </summary>
    Public JobRating As Integer
    Public AdminRating As Integer

    'Reminder variables
    Private bReminder As Boolean = False
    ''' <summary>
    ''' Only copied into the note at Save when bReminder has been set by the reminder dialog.
    ''' </summary>
    Private mReminderDate As Date = xNullFunctions.dNull(Nothing, 0, True)
    Private bUseNotifyDate As Boolean = False
    Private mNotifyDate As Date = xNullFunctions.dNull(Nothing, 0, True)


    Public ReadOnly Property Note() As VendorNote
        Get
            Return curNote
        End Get
    End Property

    ''' <summary>
    ''' Takes the supplied note as curNote without any database read; the administrator role alone
    ''' decides whether the category delete button shows.
    ''' </summary>
    Public Sub New(ByRef n As VendorNote, bIsEditable As Boolean)
        MyBase.New()

        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        Me.InitializeSpellChecker()

        bIsReadOnly = Not bIsEditable

        curNote = n
        btnDEL.Visible = SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator")

    End Sub

    ''' <summary>
    ''' Reads the note from the database right away, so curNote is never Nothing once this
    ''' constructor returns.
    ''' </summary>
    Public Sub New(ByVal nID As Integer, bIsEditable As Boolean)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        Me.InitializeSpellChecker()

        bIsReadOnly = Not bIsEditable
        btnDEL.Visible = SharedObjects.Globals.gUsr.CheckRoleProperty("Administrator")

        ' Add any initialization after the InitializeComponent() call.
        Me.LoadNote(nID)
    End Sub

    ''' <summary>
    ''' Attaches the spell checker to this form and starts checking txtNote.
    ''' </summary>
    Private Sub InitializeSpellChecker()
        spNote.ParentContainer = Me
        spNote.CheckAsYouTypeOptions.CheckControlsInParentContainer = True
        spNote.ParentContainer = Me
        spNote.Check(txtNote)
    End Sub

    ''' <summary>
    ''' If the procedure returns several rows the last one wins; if it returns none, a blank
    ''' VendorNote is made, so LoadForm always takes its existing-note branch after this.
    ''' </summary>
    Private Sub LoadNote(nID As Integer)
        Dim sSQL As String = ""
        Dim DS As New DataSet
        Dim sEr As String = ""

        sSQL = "EXEC LoadVendorNote " & xNullFunctions.iNull(nID, 1, True)
        Globals.DT.SelectFill(sSQL, "N", DS, sEr)
        For Each row As DataRow In DS.Tables("N").Rows
            curNote = New VendorNote(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr),
                                 row)
        Next

        If curNote Is Nothing Then
            curNote = New VendorNote(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
        End If
    End Sub

    Public Sub LoadForm(Optional docID As Integer = 0)
        ' New-note defaults: internal-only is on, board access is off, and the current user is
        ' shown as author. SetReadOnly is not called here, so control visibility stays as
        ' designed.
        If curNote Is Nothing Then
            curNote = New VendorNote(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
            curNote.Type = NoteTypes.Vendor
            Me.dpDate.Value = Now()
            Me.dpTime.Value = Now()
            Me.cboCategories.SelectedIndex = -1
            Me.txtNote.Text = ""
            Me.chkInternal.Checked = True
            Me.chkBoardOK.Checked = False
            Me.txtAuthor.Text = SharedObjects.Globals.gUsr.DisplayFL
            curNote.GroupID = 0
        Else
            Me.dpDate.Value = curNote.NoteDate
            Me.dpTime.Value = curNote.NoteDate

            Me.txtDate.Text = curNote.NoteDate.ToShortDateString
            Me.txtTime.Text = curNote.NoteDate.ToShortTimeString
            Me.txtNote.Text = curNote.NoteText
            Me.chkInternal.Checked = curNote.InternalViewOnly
            Me.chkBoardOK.Checked = curNote.BoardMembersOK
            Me.txtAuthor.Text = curNote.Author
            chkJobRating.Checked = curNote.IsJobRated
            chkAdminRating.Checked = curNote.IsAdminRated
            ' A rating of 3, for example, shows image 6, the same index the star click handlers
            ' use.
            pbStarJob.Image = imgStars.Images(curNote.JobRating * 2)
            pbStarAdmin.Image = imgStars.Images(curNote.AdminRating * 2)
            JobRating = curNote.JobRating
            AdminRating = curNote.AdminRating
            ' SetReadOnly takes "can edit", hence the negation; it swaps the editable pickers and
            ' combo for the plain text boxes when read-only.
            Me.SetReadOnly(Not bIsReadOnly)
        End If

        ' Must run after curNote exists, because the category list is filtered by curNote.Type.
        Me.LoadCategories()

        ' Matches on the category ID, not the name; txtCategory copies the chosen text for the
        ' read-only view.
        If curNote.CategoryID > 0 Then
            For Each l As ListItem In Me.cboCategories.Items
                If l.Value = curNote.CategoryID Then
                    Me.cboCategories.SelectedItem = l
                    Exit For
                End If
            Next
            Me.txtCategory.Text = Me.cboCategories.Text
        End If

        ' The documents control gets the note's ID and the same read-only flag.
        uDocs.LoadControl(curNote.Documents, 0, ObjectTypes.VendorNote, curNote.NoteID, bIsReadOnly, curNote.Type, SharedObjects.Globals.gUsr)
    End Sub


    ''' <summary>
    ''' Rebuilds the category list for the note's type and always ends it with "&lt;Add New&gt;"
    ''' (value 0); the insert loop in SelectedIndexChanged relies on that entry staying last.
    ''' </summary>
    Private Sub LoadCategories()
        Dim DS As New DataSet
        Dim sSQL As String = ""
        Dim sEr As String = ""
        Dim o As ListItem

        sSQL = "EXEC LoadNoteCategories " & xNullFunctions.iNull(curNote.Type, 1, True)
        Globals.DT.SelectFill(sSQL, "NC", DS, sEr)

        'Clear the combo box to prevent duplicates appearing when switching between claims or pages
        Me.cboCategories.Items.Clear()
        For Each row As DataRow In DS.Tables("NC").Rows
            o = New ListItem(xNullFunctions.sNull(row("CategoryName"), 0, True), xNullFunctions.iNull(row("CategoryID"), 0, True))
            Me.cboCategories.Items.Add(o)
        Next

        'Add entry to allow for new value
        o = New ListItem("<Add New>", 0)
        Me.cboCategories.Items.Add(o)
    End Sub


    ''' <summary>
    ''' Editable controls and their read-only text boxes are shown as mutually exclusive pairs.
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
    End Sub


    ''' <summary>
    ''' Copies every control and rating field into curNote and closes the dialog with OK; nothing is
    ''' written to the database here.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        With curNote
            .AuthorID = SharedObjects.Globals.gUsr.RefID
            ' Date and time come from separate pickers and are joined through their short string
            ' forms, so seconds are dropped.
            .NoteDate = CDate(dpDate.Value.ToShortDateString & " " & dpTime.Value.ToShortTimeString)
            ' With nothing selected, the note keeps its previous category.
            If Not (cboCategories.SelectedItem Is Nothing) Then
                .CategoryID = CType(cboCategories.SelectedItem, ListItem).Value
                .Category = CType(cboCategories.SelectedItem, ListItem).Text
            End If
            .NoteText = txtNote.Text
            .InternalViewOnly = chkInternal.Checked
            .BoardMembersOK = chkBoardOK.Checked
            .IsJobRated = chkJobRating.Checked
            .IsAdminRated = chkAdminRating.Checked
            .JobRating = JobRating
            .AdminRating = AdminRating
            .Author = SharedObjects.Globals.gUsr.DisplayFL
            ' Reminder and alert flags are only ever switched on here, never cleared.
            If Me.bReminder Then
                curNote.Reminder = True
                curNote.ReminderDate = mReminderDate
            End If
            If Me.bUseNotifyDate Then
                curNote.UseAlertDate = True
                curNote.AlertDate = mNotifyDate
            End If
            ' Only Unchanged is promoted to Modified, so a note in any other state keeps it.
            If .State = ObjectStates.Unchanged Then .State = ObjectStates.Modified
        End With
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub cboCategories_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCategories.DropDownClosed
        ' Closing the dropdown with Ctrl held offers to delete the selected category.
        If (bCTRLPressed And Not (cboCategories.SelectedItem Is Nothing)) Then
            DeleteListItem()
        End If
    End Sub

    Private Sub cboCategories_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCategories.KeyDown
        bCTRLPressed = e.Control
    End Sub

    Private Sub cboCategories_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboCategories.KeyUp
        bCTRLPressed = False
    End Sub

    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged

        If bIsReadOnly Then
            DisplayReadOnlyMessage()
            Exit Sub
        End If

        Dim sSQL As String = ""

        ' Choosing "<Add New>" asks for a name, saves it, and inserts it into the list in sorted
        ' order.
        If cboCategories.SelectedItem IsNot Nothing AndAlso DirectCast(cboCategories.SelectedItem, ListItem).Text = "<Add New>" Then
            Dim newText As String = InputBox("What is the new note category?", "Enter New Note Category")
            ' An empty entry, or one matching "<add new>" in any case, clears the selection
            ' instead.
            If newText <> "" And newText.Trim.ToLower <> "<add new>" Then
                'Verify the value is not already there
                For i As Integer = 0 To Me.cboCategories.Items.Count - 1
                    ' Both sides are trimmed, but the comparison is case-sensitive, so names that
                    ' differ only in case are accepted.
                    If newText.Trim = CType(Me.cboCategories.Items(i), ListItem).Text.Trim Then
                        MsgBox("This category already exists.  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Duplicate Entry")
                        Exit Sub
                    End If
                Next i

                Dim e2 As String = ""
                Dim o As New ListItem
                o.Text = newText

                sSQL = "EXEC SaveNoteCategory " & xNullFunctions.iNull(curNote.Type, 1, True) & ", " & xNullFunctions.sNull(newText, 1, True)
                ' o.Value is passed to receive the new category's ID, and e2 any error text.
                Globals.DT.SelectScalarInteger(sSQL, o.Value, e2)
                If e2 <> "" Then
                    MsgBox(e2, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
                    Me.cboCategories.SelectedIndex = -1
                    bCTRLPressed = False
                    Exit Sub
                End If

                ' Stops before "<Add New>" and inserts ahead of the first name that sorts after
                ' the new one. With Alpha, Delta and "<Add New>", a new "Beta" fails the test
                ' against Alpha at 0, passes against Delta at 1, and goes in at 1. Selecting it
                ' raises this handler again, which does nothing more because its text is not "<Add
                ' New>".
                For n As Integer = 0 To Me.cboCategories.Items.Count - 2
                    If CType(Me.cboCategories.Items(n), ListItem).Text > newText Then
                        Me.cboCategories.Items.Insert(n, o)
                        Me.cboCategories.SelectedItem = o
                        bCTRLPressed = False
                        Exit Sub
                    End If
                Next
                ' No existing name sorts after the new one, so it goes just before "<Add New>".
                Me.cboCategories.Items.Insert(Me.cboCategories.Items.Count - 1, o)
                Me.cboCategories.SelectedItem = o
            Else
                Me.cboCategories.SelectedIndex = -1
            End If
        End If
        bCTRLPressed = False
    End Sub

    Private Sub btnDEL_Click(sender As Object, e As EventArgs) Handles btnDEL.Click
        If Not (cboCategories.SelectedItem Is Nothing) Then
            DeleteListItem()
        End If
    End Sub

    ''' <summary>
    ''' "&lt;Add New&gt;" can never be deleted. Others are deleted through DeleteObject with the
    ''' category type, its ID and the user's RefID, and are removed from the list only when no error
    ''' text comes back.
    ''' </summary>
    Private Sub DeleteListItem()
        Dim o As ListItem = cboCategories.SelectedItem
        Dim sSQL As String = ""
        Dim sEr As String = ""

        If o.Text <> "<Add New>" Then
            If MsgBox("Are you sure you want to delete '" & CType(Me.cboCategories.SelectedItem, ListItem).Text & "' from this list?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, _
            "Confirm Delete") = MsgBoxResult.Yes Then
                sSQL = "EXEC DeleteObject " & xNullFunctions.iNull(ObjectTypes.NoteCategory, 1, True) & ", " & xNullFunctions.iNull(o.Value, 1, True) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
                Globals.DT.ExecuteSQL(sSQL, sEr, Nothing)
                If sEr = "" Then
                    cboCategories.Items.Remove(o)
                Else
                    MsgBox(sEr, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Error")
                End If
            End If
        End If
        bCTRLPressed = False
    End Sub

    ''' <summary>
    ''' Only warns; the changed value is not reverted.
    ''' </summary>
    Private Sub dpDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpDate.ValueChanged
        If bIsReadOnly Then
            Me.DisplayReadOnlyMessage()
        End If
    End Sub

    ''' <summary>
    ''' Silent until the form has finished loading.
    ''' </summary>
    Private Sub DisplayReadOnlyMessage()
        If Not bIsLoading Then
            MsgBox("This note is read-only.  You do not have permission to make changes.  Contact your administrator for assistance.",
               MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Permission Denied")
        End If
    End Sub

    Private Sub dpTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dpTime.ValueChanged
        If bIsReadOnly Then
            Me.DisplayReadOnlyMessage()
        End If
    End Sub

    ''' <summary>
    ''' Board access can only be toggled while the note is internal-only.
    ''' </summary>
    Private Sub chkInternal_CheckedChanged(sender As Object, e As EventArgs) Handles chkInternal.CheckedChanged
        chkBoardOK.Enabled = chkInternal.Checked
    End Sub

    Private Sub frmNote_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.bIsLoading = False
    End Sub

    Private Sub pbStarJob_Click(sender As Object, e As EventArgs) Handles pbStarJob.Click
        ' The click's x position as a fraction of the width picks the rating. On a 100-pixel box,
        ' x = 45 gives 0.45, which is below 0.6, so rating 3 and image 6. The first band (0.1 to
        ' 0.2) is half as wide as the others.
        Dim p As Point = pbStarJob.PointToClient(MousePosition)
        Dim decVal As Decimal = p.X / pbStarJob.Width

        If decVal < 0.1 Then
            pbStarJob.Image = imgStars.Images(0)
            JobRating = 0
        ElseIf decVal < 0.2 Then
            pbStarJob.Image = imgStars.Images(2)
            JobRating = 1
        ElseIf decVal < 0.4 Then
            pbStarJob.Image = imgStars.Images(4)
            JobRating = 2
        ElseIf decVal < 0.6 Then
            pbStarJob.Image = imgStars.Images(6)
            JobRating = 3
        ElseIf decVal < 0.8 Then
            pbStarJob.Image = imgStars.Images(8)
            JobRating = 4
        Else
            pbStarJob.Image = imgStars.Images(10)
            JobRating = 5
        End If
    End Sub

    Private Sub pbStarAdmin_Click(sender As Object, e As EventArgs) Handles pbStarAdmin.Click
        Dim p As Point = pbStarAdmin.PointToClient(MousePosition)
        ' Uses the same position-to-rating bands as the job rating.
        Dim decVal As Decimal = p.X / pbStarAdmin.Width

        If decVal < 0.1 Then
            pbStarAdmin.Image = imgStars.Images(0)
            AdminRating = 0
        ElseIf decVal < 0.2 Then
            pbStarAdmin.Image = imgStars.Images(2)
            AdminRating = 1
        ElseIf decVal < 0.4 Then
            pbStarAdmin.Image = imgStars.Images(4)
            AdminRating = 2
        ElseIf decVal < 0.6 Then
            pbStarAdmin.Image = imgStars.Images(6)
            AdminRating = 3
        ElseIf decVal < 0.8 Then
            pbStarAdmin.Image = imgStars.Images(8)
            AdminRating = 4
        Else
            pbStarAdmin.Image = imgStars.Images(10)
            AdminRating = 5
        End If
    End Sub

    ''' <summary>
    ''' Unchecking resets the rating to 0 and blocks clicks; checking again does not bring back the
    ''' earlier rating.
    ''' </summary>
    Private Sub chkJobRating_CheckedChanged(sender As Object, e As EventArgs) Handles chkJobRating.CheckedChanged
        If chkJobRating.Checked Then
            Me.pbStarJob.Enabled = True
        Else
            Me.pbStarJob.Enabled = False
            Me.pbStarJob.Image = imgStars.Images(0)
            JobRating = 0
        End If
    End Sub

    Private Sub chkAdminRating_CheckedChanged(sender As Object, e As EventArgs) Handles chkAdminRating.CheckedChanged
        If chkAdminRating.Checked Then
            Me.pbStarAdmin.Enabled = True
        Else
            Me.pbStarAdmin.Enabled = False
            Me.pbStarAdmin.Image = imgStars.Images(0)
            AdminRating = 0
        End If
    End Sub

    ''' <summary>
    ''' Paints the gradient background over the whole client area.
    ''' </summary>
    Private Sub frmVendorNotes_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Recipient lists are replaced only when the alert dialog returns a non-empty list, with
    ''' duplicates skipped; Cancel leaves everything unchanged.
    ''' </summary>
    Private Sub btnSendAlert_Click(sender As Object, e As EventArgs) Handles btnSendAlert.Click
        Dim frm As New Notes.frmSendAlert
        If frm.ShowDialog <> DialogResult.Cancel Then
            If frm.UserIDs.Count > 0 Then
                curNote.UserIDs = New List(Of Integer)
                For Each i As Integer In frm.UserIDs
                    If Not curNote.UserIDs.Contains(i) Then
                        curNote.UserIDs.Add(i)
                    End If
                Next
            End If
            If frm.RoleIDs.Count > 0 Then
                curNote.RoleIDs = New List(Of Integer)
                For Each i As Integer In frm.RoleIDs
                    If Not curNote.RoleIDs.Contains(i) Then
                        curNote.RoleIDs.Add(i)
                    End If
                Next
            End If
            ' Kept in form fields and copied into the note only at Save.
            If frm.UseAlertDate Then
                bUseNotifyDate = True
                mNotifyDate = frm.AlertDate
            End If
        End If
    End Sub

    ''' <summary>
    ''' The reminder is recorded only when the calendar dialog returns OK.
    ''' </summary>
    Private Sub btnSetReminder_Click(sender As Object, e As EventArgs) Handles btnSetReminder.Click
        Dim frm As New Common_Objects.frmCalendarClock

        If frm.ShowDialog = DialogResult.OK Then
            bReminder = True
            mReminderDate = frm.Reminder
        End If
    End Sub

    ''' <summary>
    ''' Shows help text only; nothing on the note changes.
    ''' </summary>
    Private Sub btnHelpNotify_Click(sender As Object, e As EventArgs) Handles btnHelpNotify.Click
        Dim frmH As New Notes.frmTTMsg("Send an alert to notify other users that this note has been placed on an item. An alert will " &
                                "only be displayed to the other user if they have permission to view the client this note is regarding.")
        frmH.ShowDialog()
    End Sub

    Private Sub btnHelpReminder_Click(sender As Object, e As EventArgs) Handles btnHelpReminder.Click
        Dim frmH As New Notes.frmTTMsg("This will allow you to set a reminder for yourself so that you will remember to " &
                                       "come back and view this item again at a specified time.")
        frmH.ShowDialog()

    End Sub
End Class
