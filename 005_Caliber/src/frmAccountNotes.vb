' Shows the notes attached to the current unit, unit account or rental group in a grid, and lets
' the user filter, add, view, edit and delete them. LoadForm restores saved filter choices in
' dashboard mode, then LoadNotes runs a stored procedure with a bitmask built from the filter
' checkboxes and fills the grid, tagging each row with its Note object. The add, view, edit and
' delete handlers read that Tag back, pass the note through frmNote, and save or delete it. The
' selection handler enables buttons from the user's role properties. Filter states persist between
' sessions in a binary settings file, and FiltersChanged tells the host when the user changes one.
Imports Caliber.Core
Imports Caliber.Global.AllColor
Imports Caliber.Global.FontStyle
Imports CaliberData
Imports CommonClasses
Imports CommonClasses.CustomDG
Imports CommonObjects
Imports ControlsLib
Imports Notes
Imports AlmeVo.My.Resources

Public Class frmAccountNotes

	''' <summary>
	''' Raised after the user toggles a filter checkbox, but not while saved settings are being
	''' applied.
	''' </summary>
	Public Event FiltersChanged()

	Private mNotes As ArrayList = New ArrayList
	Private bIsLoading As Boolean = True
	''' <summary>
	''' While True, the filter CheckedChanged handlers do nothing. Setting all seven checkboxes from
	''' saved settings therefore does not reload the grid or raise FiltersChanged once per box.
	''' </summary>
	Private mBLoadingSettings As Boolean = False

	''' <summary>
	''' Holds the saved filter choices. It stays Nothing until LoadSettings runs, which happens only
	''' in dashboard mode. While it is Nothing, neither SaveSettings nor GetFiltersFromSettings does
	''' anything.
	''' </summary>
	Private mAccountNotesFormSettings As NotesHolderSettings = Nothing

	''' <summary>
	''' Set by LoadForm. It decides whether saved filter settings are loaded and applied.
	''' </summary>
	Private mIsAccountDashboard As Boolean = True
	''' <summary>
	''' When True, the form works on the current rental group's unit account instead of the current
	''' unit and account. This changes how notes are loaded, added and edited.
	''' </summary>
	Private mIsRentalGroup As Boolean = False


    ''' <summary>
    ''' The host calls this to populate the form. Column layout is restored before any rows exist.
    ''' Saved filters are applied before the final LoadNotes, so the first query already uses them.
    ''' </summary>
    Public Sub LoadForm(ByVal AccountDashboard As Boolean, ByVal bRentalGroup As Boolean)
        mIsRentalGroup = bRentalGroup
        mIsAccountDashboard = AccountDashboard
        bIsLoading = True

        Functions.LoadToolboxColumnSettings("frmAccountNotes.dgNotes", dgNotes)

        If AccountDashboard Then
            LoadSettings()
            SetFiltersFromSettings(mAccountNotesFormSettings)
        End If

        LoadNotes()

        bIsLoading = False
        ' Turns off automatic sizing of the note column once rows are in, so the column keeps its
        ' current width.
        colNote.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
    End Sub


    ''' <summary>
    ''' Rebuilds the grid from the database. The unit ID stays 0 in rental group mode. The account
    ''' ID comes from the current unit account or from the group's rental unit account, which is
    ''' loaded on demand. If no account can be found, the method leaves with an empty grid.
    ''' </summary>
    Private Sub LoadNotes()
        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim sError As String = ""
        dgNotes.ClearDG()

        ' Lets the cleared grid repaint before the query runs.
        Application.DoEvents()

        ' Proceeds only when there is a unit (or the form is in rental group mode) and there is
        ' either a unit account or a group to read from.
        If (Not Globals.gCore.CurrentUnit Is Nothing Or mIsRentalGroup = True) And (Not Globals.gCore.CurrentUnitAccount Is Nothing Or Not Globals.gCore.CurrentGroup Is Nothing) Then
            Dim nFilters As Integer = GetFilters()
            Dim iUnitID As Integer = 0
            If mIsRentalGroup = False Then
                iUnitID = Globals.gCore.CurrentUnit.UnitID
            End If
            Dim iUnitAccountID As Integer = 0
            If mIsRentalGroup = False And Not Globals.gCore.CurrentUnitAccount Is Nothing Then
                iUnitAccountID = Globals.gCore.CurrentUnitAccount.ID
            ElseIf mIsRentalGroup And Not Globals.gCore.CurrentGroup Is Nothing Then
                If Not Globals.gCore.CurrentGroup Is Nothing Then
                    If Globals.gCore.CurrentGroup.RentalGroupUnitAccount Is Nothing Then
                        ' Loads the group's rental unit account if it has not been loaded yet. On
                        ' failure the error is shown and nothing is listed.
                        If Not Globals.gCore.CurrentGroup.LoadRentalGroupUnit(sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                    End If
                End If
                If Not Globals.gCore.CurrentGroup.RentalGroupUnitAccount Is Nothing Then
                    iUnitAccountID = Globals.gCore.CurrentGroup.RentalGroupUnitAccount.UnitAccountID
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
            ' The procedure receives the account ID, the unit ID and the filter mask from
            ' GetFilters, with each ID passed through iNull first.
            sSQL = "EXEC LoadCombinedNotes " & AlmeVo.xNullFunctions.iNull(iUnitAccountID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(iUnitID, 1, True) & ", " & nFilters
            If Globals.DT.SelectFill(sSQL, "Notes", ds, sError) = True Then
                If Not ds.Tables("Notes") Is Nothing Then
                    ' When the result has no Active column, one is added with every row set
                    ' active, so the closed-items filter below keeps every row.
                    If Not ds.Tables("Notes").Columns.Contains("Active") Then
                        ds.Tables("Notes").Columns.Add("Active", GetType(Boolean))
                        For Each dRow As DataRow In ds.Tables("Notes").Rows
                            dRow("Active") = 1
                        Next
                    End If

                    ' With the closed-items checkbox on, the filter string is empty and Select
                    ' returns all rows; otherwise only active rows are shown. This flag is applied
                    ' here on the client, not through the mask sent to the procedure.
                    Dim dRows() As DataRow = ds.Tables("Notes").Select(IIf(bbiNotesForClosedItems.Checked = True, "", "Active = " & AlmeVo.xNullFunctions.bNull(True, 1, True)))
                    For Each dRow As DataRow In dRows
                        ' Each row becomes a Note bound to the current connection and user. The
                        ' note is kept on the grid row's Tag, which every other handler reads
                        ' back.
                        Dim nNote As New CommonClasses.Note(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dRow)
                        Dim dgRow As New ControlsLib.DJDataGridViewRow
                        Dim sSource As String = ""
                        ' The Source column text comes from the note's reference type, and types
                        ' not listed show UNKNOWN.
                        Select Case nNote.RefType
                            Case AlmeVo.Enums.ObjectTypes.Unit
                                sSource = "Unit"
                            Case AlmeVo.Enums.ObjectTypes.UnitAccount
                                sSource = "Unit Account"
                            Case AlmeVo.Enums.ObjectTypes.CaseInfo
                                sSource = "Violation"
                            Case AlmeVo.Enums.ObjectTypes.Maintenance
                                sSource = "Maintenance"
                            Case AlmeVo.Enums.ObjectTypes.ArchArb
                                sSource = "Architectural"
                            Case AlmeVo.Enums.ObjectTypes.DelqInfo
                                sSource = "Delinquency"
                            Case Else
                                sSource = "UNKNOWN"
                        End Select
                        dgRow.Tag = nNote
                        ' Cells are given in column order: source, date with a 12-hour time and
                        ' AM/PM marker, text, author, category.
                        dgRow.CreateCells(dgNotes, sSource, nNote.NoteDate.ToString("MM/dd/yyyy hh:mm tt"), nNote.NoteText, nNote.Author, nNote.Category)
                        dgNotes.Rows.Add(dgRow)
                    Next
                    ' Nothing starts selected, so SelectionChanged disables edit and delete until
                    ' the user picks a row.
                    dgNotes.ClearSelection()
                End If
            Else
                ' A failed query that returns no error text shows no message.
                If sError <> "" Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, "Loading Error")
                End If
                Exit Sub
            End If
        End If

        LoadPermissions()
    End Sub

    Private Sub LoadPermissions()
    End Sub


    ''' <summary>
    ''' Tells frmNote whether the client behind the current record runs the rentals main module.
    ''' Outside rental group mode, the client is looked up from the current unit's ClientID; in
    ''' group mode, the current client is used. Returns False when there is no unit or client, or
    ''' when the lookup does not return a Client.
    ''' </summary>
    Private Function IsRentalClient() As Boolean
        Dim mIsRental As Boolean = False
        If mIsRentalGroup = False Then
            If Not Globals.gCore.CurrentUnit Is Nothing Then
                Dim cClient As Common_Objects.Client = TryCast(Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, Globals.gCore.CurrentUnit.ClientID), Common_Objects.Client)
                If Not cClient Is Nothing Then
                    mIsRental = cClient.MainModule = AlmeVo.Enums.CaliberMainModules.Rentals
                End If
            End If
        Else
            If Not Globals.gCore.CurrentClient Is Nothing Then
                mIsRental = Globals.gCore.CurrentClient.MainModule = AlmeVo.Enums.CaliberMainModules.Rentals
            End If

        End If
        Return mIsRental
    End Function

    ''' <summary>
    ''' Creates a note. In rental group mode the type dialog is skipped and the note is bound to the
    ''' group's rental unit account. Otherwise frmSelectNoteType picks the type, and the note is
    ''' bound below to the current unit or unit account. The client ID passed to Save comes from the
    ''' same object the note is bound to.
    ''' </summary>
    Private Sub bbiAddNote_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAddNote.ItemClick
        Dim iClientID As Integer = 0
        Dim iNoteType As AlmeVo.Enums.NoteTypes
        Dim sError As String = ""
        Dim bOK As Boolean = False
        Dim nNote As New CommonClasses.Note(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
        Dim NoteSource As String = ""
        If mIsRentalGroup = False Then
            Dim f As New frmSelectNoteType
            With f
                If .ShowDialog = DialogResult.OK Then
                    bOK = True
                    iNoteType = .SelectedNoteType
                End If
            End With
        Else
            iNoteType = AlmeVo.Enums.NoteTypes.UnitAccountRental
            iClientID = Globals.gCore.CurrentClient.ClientID
            nNote.Type = AlmeVo.Enums.NoteTypes.UnitAccountRental
            nNote.RefID = Globals.gCore.CurrentGroup.RentalGroupUnitAccount.UnitAccountID
            nNote.RefType = AlmeVo.Enums.ObjectTypes.UnitAccount
            NoteSource = "Unit Account"
            bOK = True
        End If

        If bOK = True Then
            ' Unit notes are attached to the current unit and use its client.
            If iNoteType = AlmeVo.Enums.NoteTypes.UnitGeneral And mIsRentalGroup = False Then
                nNote.Type = AlmeVo.Enums.NoteTypes.UnitGeneral
                nNote.RefType = AlmeVo.Enums.ObjectTypes.Unit
                nNote.RefID = Globals.gCore.CurrentUnit.UnitID
                NoteSource = "Unit"
                iNoteType = AlmeVo.Enums.NoteTypes.UnitGeneral
                iClientID = Globals.gCore.CurrentUnit.ClientID
            ElseIf iNoteType = AlmeVo.Enums.NoteTypes.UnitAccountRental And mIsRentalGroup = False Then
                If mIsRentalGroup = False Then
                    ' If no unit account is current yet, the unit's own current account becomes
                    ' the global current account before the note is bound to it. This changes
                    ' shared state seen by the rest of the application.
                    If Globals.gCore.CurrentUnitAccount Is Nothing And Not Globals.gCore.CurrentUnit Is Nothing Then
                        Globals.gCore.CurrentUnitAccount = Globals.gCore.CurrentUnit.CurrentUnitAccount
                    End If
                End If
                nNote.Type = AlmeVo.Enums.NoteTypes.UnitAccountRental
                nNote.RefType = AlmeVo.Enums.ObjectTypes.UnitAccount
                nNote.RefID = Globals.gCore.CurrentUnitAccount.ID
                NoteSource = "Unit Account"
                iNoteType = AlmeVo.Enums.NoteTypes.UnitAccountRental
                iClientID = Globals.gCore.CurrentUnitAccount.ClientID
            End If

            Dim bIsRentalClient As Boolean = False


            bIsRentalClient = IsRentalClient()

            ' True opens frmNote in editable mode, as the edit handler does; the view handler
            ' passes False. The dialog's Note replaces nNote on OK.
            Dim f As New frmNote(nNote, True, iNoteType, bIsRentalClient)
            With f
                If .ShowDialog = DialogResult.OK Then
                    Dim dgRow As New DJDataGridViewRow
                    nNote = f.Note
                    mNotes.Add(nNote)
                    ' Attached documents are saved after the note, and each gets the note's NoteID
                    ' as its ItemID.
                    If nNote.Save(sError, CInt(AlmeVo.xNullFunctions.iNull(iClientID, 0, True))) Then
                        For Each d As CommonClasses.Document In nNote.Documents
                            d.ItemID = nNote.NoteID
                            d.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), sError)
                        Next
                    Else
                        MsgBox(sError, MsgBoxStyle.Exclamation, "Save Error")
                    End If
                    dgRow.Tag = nNote
                    dgRow.CreateCells(dgNotes, NoteSource, nNote.NoteDate.ToShortDateString, nNote.NoteText, nNote.Author, nNote.Category)
                    dgNotes.Rows.Add(dgRow)
                End If

            End With
        End If
    End Sub


    ''' <summary>
    ''' Opens the selected note read-only. Only unit and unit account notes get a specific type
    ''' here; for other reference types, iType keeps its default enum value.
    ''' </summary>
    Private Sub bbiViewNote_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiViewNote.ItemClick
        If dgNotes.SelectedRows.Count > 0 Then
            Dim nNote As CommonClasses.Note = dgNotes.SelectedRows(0).Tag
            Dim iType As AlmeVo.Enums.NoteTypes
            Select Case nNote.RefType
                Case AlmeVo.Enums.ObjectTypes.Unit
                    iType = AlmeVo.Enums.NoteTypes.UnitGeneral
                Case AlmeVo.Enums.ObjectTypes.UnitAccount
                    iType = AlmeVo.Enums.NoteTypes.UnitAccountRental
            End Select
            Dim bIsRentalClient As Boolean = False
            bIsRentalClient = IsRentalClient()
            Dim f As New frmNote(nNote, False, iType, bIsRentalClient)
            f.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Edits the selected note in place. The client ID for Save comes from the current unit, or
    ''' from the current group in rental group mode, and stays 0 if neither exists. frmNote receives
    ''' the note's stored type rather than one chosen by the user.
    ''' </summary>
    Private Sub bbiEditNote_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiEditNote.ItemClick
        Dim iClientID As Integer = 0
        If dgNotes.SelectedRows.Count > 0 Then
            Dim dgRow As DataGridViewRow = dgNotes.SelectedRows(0)
            Dim nNote As CommonClasses.Note = dgRow.Tag
            Dim bIsRentalClient As Boolean = False
            bIsRentalClient = IsRentalClient()
            If mIsRentalGroup = False Then
                If Not Globals.gCore.CurrentUnit Is Nothing Then
                    iClientID = Globals.gCore.CurrentUnit.ClientID
                End If
            Else
                If Not Globals.gCore.CurrentGroup Is Nothing Then
                    iClientID = Globals.gCore.CurrentGroup.ClientID
                End If
            End If


            Dim f As New frmNote(nNote, True, nNote.Type, bIsRentalClient)
            Dim sError As String = ""
            If f.ShowDialog = DialogResult.OK Then
                nNote = f.Note
                If nNote.Save(sError, CInt(AlmeVo.xNullFunctions.iNull(iClientID, 0, True))) Then
                    For Each d As CommonClasses.Document In nNote.Documents
                        d.ItemID = nNote.NoteID
                        d.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), sError)
                    Next
                Else
                    MsgBox(sError, MsgBoxStyle.Exclamation, "Save Error")
                End If

                ' Only text, author and category are refreshed. The source and date cells keep the
                ' values from when the row was built.
                dgNotes.SetCellValue(dgRow, colNote.Index, nNote.NoteText)
                dgNotes.SetCellValue(dgRow, colAuthor.Index, nNote.Author)
                dgNotes.SetCellValue(dgRow, colCategory.Index, nNote.Category)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Deletes the selected note after confirmation. Success is judged by sError staying empty
    ''' rather than by a return value, and the row leaves the grid only on success.
    ''' </summary>
    Private Sub bbiDeleteNOte_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiDeleteNOte.ItemClick
        If dgNotes.SelectedRows.Count > 0 Then
            Dim dgRow As DataGridViewRow = dgNotes.SelectedRows(0)
            Dim nNote As CommonClasses.Note = dgRow.Tag
            Dim sError As String = ""
            If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                nNote.State = AlmeVo.Enums.ObjectStates.Deleted
                nNote.Delete(sError)
                If sError <> "" Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, "Delete Error")
                Else
                    dgNotes.RemoveRow(dgRow)
                    dgNotes.ClearSelection()
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Double-clicking a row goes through the edit button, so it follows the same path as clicking
    ''' Edit.
    ''' </summary>
    Private Sub dgNotes_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        If dgNotes.SelectedRows.Count > 0 Then
            bbiEditNote.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Enables buttons for the selected note. Each listed note type maps to its own role property,
    ''' and Edit All Notes grants every listed type; unlisted types are editable. View needs only a
    ''' selection, while edit and delete also need the role check.
    ''' </summary>
    Private Sub dgNotes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgNotes.SelectionChanged
        Dim bCanEdit As Boolean = False

        If dgNotes.SelectedRows.Count <> 0 Then
            Dim nNote As CommonClasses.Note = dgNotes.SelectedRows(0).Tag
            Select Case nNote.Type
                Case AlmeVo.Enums.NoteTypes.UnitGeneral
                    If SharedObjects.Globals.gUsr.CheckRoleProperty("Edit Unit Notes") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit All Notes") Then
                        bCanEdit = True
                    Else
                        bCanEdit = False
                    End If
                Case AlmeVo.Enums.NoteTypes.UnitAccountRental
                    If SharedObjects.Globals.gUsr.CheckRoleProperty("Edit Unit Notes") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit All Notes") Then
                        bCanEdit = True
                    Else
                        bCanEdit = False
                    End If
                Case AlmeVo.Enums.NoteTypes.Violation
                    If SharedObjects.Globals.gUsr.CheckRoleProperty("Edit Violation Notes") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit All Notes") Then
                        bCanEdit = True
                    Else
                        bCanEdit = False
                    End If
                Case AlmeVo.Enums.NoteTypes.MaintenanceProblem
                    If SharedObjects.Globals.gUsr.CheckRoleProperty("Edit Maintenance Problem Notes") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit All Notes") Then
                        bCanEdit = True
                    Else
                        bCanEdit = False
                    End If
                Case AlmeVo.Enums.NoteTypes.Delinquency
                    If SharedObjects.Globals.gUsr.CheckRoleProperty("Run Delinquency Process", True) Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit All Notes") Then
                        bCanEdit = True
                    Else
                        bCanEdit = False
                    End If
                Case AlmeVo.Enums.NoteTypes.ArchitecturalArbitration
                    If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Architectural Items") Or SharedObjects.Globals.gUsr.CheckRoleProperty("Edit All Notes") Then
                        bCanEdit = True
                    Else
                        bCanEdit = False
                    End If
                Case Else
                    bCanEdit = True
            End Select

        End If

        bbiViewNote.Enabled = dgNotes.SelectedRows.Count > 0
        bbiEditNote.Enabled = dgNotes.SelectedRows.Count > 0 And bCanEdit
        bbiDeleteNOte.Enabled = dgNotes.SelectedRows.Count > 0 And bCanEdit
    End Sub

    Private Sub bbiRefresh_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiRefresh.ItemClick
        LoadNotes()

    End Sub

    ''' <summary>
    ''' The host calls this to persist filters. It copies the checkbox states into the settings
    ''' object, then writes it to disk, and does nothing when no settings object was loaded.
    ''' </summary>
    Public Sub SaveFilterSettings()
        GetFiltersFromSettings(mAccountNotesFormSettings)
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Each filter checkbox handler reloads the grid and notifies the host, unless settings are
    ''' being applied.
    ''' </summary>
    Private Sub bbiUnitNotes_Click(sender As Object, e As EventArgs) Handles bbiUnitNotes.CheckedChanged
        If Not mBLoadingSettings Then
            LoadNotes()
            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub bbiShowUnitAccountNotes_Click(sender As Object, e As EventArgs) Handles bbiShowUnitAccountNotes.CheckedChanged
        If Not mBLoadingSettings Then
            LoadNotes()
            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub bbiShowViolationNotes_Click(sender As Object, e As EventArgs) Handles bbiShowViolationNotes.CheckedChanged
        If Not mBLoadingSettings Then
            LoadNotes()
            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub bbiShowMaintNotes_Click(sender As Object, e As EventArgs) Handles bbiShowMaintNotes.CheckedChanged
        If Not mBLoadingSettings Then
            LoadNotes()
            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub bbiShowDelNotes_Click(sender As Object, e As EventArgs) Handles bbiShowDelNotes.CheckedChanged
        If Not mBLoadingSettings Then
            LoadNotes()
            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub bbiShowARcNOtes_Click(sender As Object, e As EventArgs) Handles bbiShowARcNOtes.CheckedChanged
        If Not mBLoadingSettings Then
            LoadNotes()
            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub bbiNotesForClosedItems_Click(sender As Object, e As EventArgs) Handles bbiNotesForClosedItems.CheckedChanged
        If Not mBLoadingSettings Then
            LoadNotes()
            RaiseEvent FiltersChanged()
        End If
    End Sub

    ''' <summary>
    ''' Packs the six source checkboxes into a bitmask with one bit each: unit 1, unit account 2,
    ''' violation 4, maintenance 8, delinquency 16, architectural 32. CInt(True) is -1 in Visual
    ''' Basic, so Math.Abs turns each checked box into 1. With unit and violation checked, the
    ''' result is 1 + 4 = 5. The closed-items checkbox is not part of the mask.
    ''' </summary>
    Private Function GetFilters() As Integer
        Return Math.Abs(CInt(bbiUnitNotes.Checked)) + (2 * Math.Abs(CInt(bbiShowUnitAccountNotes.Checked))) + (4 * Math.Abs(CInt(bbiShowViolationNotes.Checked))) + (8 * Math.Abs(CInt(bbiShowMaintNotes.Checked))) + (16 * Math.Abs(CInt(bbiShowDelNotes.Checked))) + (32 * Math.Abs(CInt(bbiShowARcNOtes.Checked)))
    End Function

    ''' <summary>
    ''' Applies saved filters with the handlers muted, then reloads the grid once. A Nothing
    ''' argument changes nothing and does not reload.
    ''' </summary>
    Public Sub SetFiltersFromSettings(ByVal fs As NotesHolderSettings)
        If Not fs Is Nothing Then
            mBLoadingSettings = True
            bbiUnitNotes.Checked = fs.ShowUnitNotes
            bbiShowUnitAccountNotes.Checked = fs.ShowUnitAccountNotes
            bbiShowViolationNotes.Checked = fs.ShowViolationNotes
            bbiShowMaintNotes.Checked = fs.ShowMaintenanceNotes
            bbiShowDelNotes.Checked = fs.ShowDelinquencyNotes
            bbiShowARcNOtes.Checked = fs.ShowArchitecturalNotes
            bbiNotesForClosedItems.Checked = fs.ShowNotesForClosedItems
            mBLoadingSettings = False
            LoadNotes()
        End If
    End Sub

    ''' <summary>
    ''' Copies the current checkbox states into the given settings object, ignoring Nothing.
    ''' </summary>
    Public Sub GetFiltersFromSettings(ByRef fs As NotesHolderSettings)
        If Not fs Is Nothing Then
            fs.ShowUnitNotes = bbiUnitNotes.Checked
            fs.ShowUnitAccountNotes = bbiShowUnitAccountNotes.Checked
            fs.ShowViolationNotes = bbiShowViolationNotes.Checked
            fs.ShowMaintenanceNotes = bbiShowMaintNotes.Checked
            fs.ShowDelinquencyNotes = bbiShowDelNotes.Checked
            fs.ShowArchitecturalNotes = bbiShowARcNOtes.Checked
            fs.ShowNotesForClosedItems = bbiNotesForClosedItems.Checked
        End If
    End Sub

    ''' <summary>
    ''' Serialises the settings object with BinaryFormatter to accountNotes.ini under the user
    ''' settings path, deleting any old file first. Any exception is caught and discarded, so a
    ''' failed save shows no message.
    ''' </summary>
    Private Sub SaveSettings()
        Dim sf As String = Globals.gUserSettingsPath & "\accountNotes.ini"

        Try
            If mAccountNotesFormSettings Is Nothing Then
                Return
            End If
            If System.IO.File.Exists(sf) = True Then
                System.IO.File.Delete(sf)
            End If
            Using fs As New System.IO.FileStream(sf, IO.FileMode.Create, System.IO.FileAccess.ReadWrite)
                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                bf.Serialize(fs, mAccountNotesFormSettings)
                fs.Flush()
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads saved settings only if none are held yet, so repeated LoadForm calls keep the
    ''' in-memory object. Without a file, the defaults show unit and unit account notes, and the
    ''' other flags keep the type's own defaults. Any exception is discarded and leaves the field as
    ''' it was, possibly Nothing.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            If mAccountNotesFormSettings Is Nothing Then
                Dim sf As String = Globals.gUserSettingsPath & "\accountNotes.ini"

                If System.IO.File.Exists(sf) Then
                    Using fs As New System.IO.FileStream(sf, IO.FileMode.Open, System.IO.FileAccess.ReadWrite)
                        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                        ' The custom binder decides which types the file's contents can be turned
                        ' into.
                        bf.Binder = New SettingsBinder
                        mAccountNotesFormSettings = bf.Deserialize(fs)
                        fs.Flush()
                    End Using
                Else
                    mAccountNotesFormSettings = New NotesHolderSettings
                    mAccountNotesFormSettings.ShowUnitNotes = True
                    mAccountNotesFormSettings.ShowUnitAccountNotes = True
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Resolves every type name in the settings file against the assembly that defines
    ''' NotesHolderSettings, ignoring the recorded assembly name. A name not found there throws
    ''' SerializationException, which LoadSettings catches, so no settings are loaded.
    ''' </summary>
    Private NotInheritable Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim t As Type = GetType(NotesHolderSettings).Assembly.GetType(typeName, False)
            If t Is Nothing Then
                Throw New System.Runtime.Serialization.SerializationException(typeName)
            End If
            Return t
        End Function
    End Class

    ''' <summary>
    ''' Opens the report options dialog for the current group's rental group.
    ''' </summary>
    Private Sub bbiPrint_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiPrint.ItemClick
        Dim f As New frmSelectAccountNotesReportOptions(Globals.gCore.CurrentGroup.RentalGroup)
        f.ShowDialog()
    End Sub

    Private Sub PrintNotes(ByVal nType As frmSelectNotesToPrint.NotePrintTypes)
        Dim excel As Microsoft.Office.Interop.Excel.Application
        Dim wsheet As Microsoft.Office.Interop.Excel.Worksheet
        excel = New Microsoft.Office.Interop.Excel.Application
        wsheet = excel.Workbooks.Add.Worksheets(1)

        wsheet.Cells(1, 1).Value = "Notes Report"
        wsheet.Cells(3, 1).Value = "Source"
        wsheet.Cells(3, 2).Value = "Date"
        wsheet.Cells(3, 3).Value = "Note"
        wsheet.Cells(3, 4).Value = "Author"
        wsheet.Cells(3, 5).Value = "Category"

        Dim i As Integer = 3

        For Each r As DataGridViewRow In dgNotes.Rows
            Dim bGood As Boolean = False
            Dim nNote As CommonClasses.Note = r.Tag

            Select Case nType
                Case frmSelectNotesToPrint.NotePrintTypes.All
                    bGood = True
                Case frmSelectNotesToPrint.NotePrintTypes.BoardOK
                    If (nNote.InternalViewOnly = True And nNote.BoardMembersOK = True) Or nNote.InternalViewOnly = False Then
                        bGood = True
                    End If
                Case frmSelectNotesToPrint.NotePrintTypes.InternalOnly
                    If nNote.InternalViewOnly = True Then
                        bGood = True
                    End If
                Case frmSelectNotesToPrint.NotePrintTypes.PublicOnly
                    If nNote.InternalViewOnly = False Then
                        bGood = True
                    End If
            End Select
            If bGood = True Then
                i = i + 1
                Dim sSource As String = ""
                Select Case nNote.RefType
                    Case AlmeVo.Enums.ObjectTypes.Unit
                        sSource = "Unit"
                    Case AlmeVo.Enums.ObjectTypes.UnitAccount
                        sSource = "Unit Account"
                    Case AlmeVo.Enums.ObjectTypes.CaseInfo
                        sSource = "Violation"
                    Case AlmeVo.Enums.ObjectTypes.Maintenance
                        sSource = "Maintenance"
                    Case AlmeVo.Enums.ObjectTypes.Client
                End Select
                wsheet.Cells(i, 1).Value = sSource
                wsheet.Cells(i, 2).Value = nNote.NoteDate.ToShortDateString
                wsheet.Cells(i, 3).Value = nNote.NoteText
                wsheet.Cells(i, 4).Value = nNote.Author
                wsheet.Cells(i, 5).Value = nNote.Category
            End If
        Next

        wsheet = Nothing
        excel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
        excel.Visible = True
        Common_Objects.Globals.releaseObject(excel)
        excel = Nothing
        GCwrap.Collect()
        GCwrap.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Undocking, letting pending messages run, then docking again makes the grid lay itself out
    ''' again at the form's new size.
    ''' </summary>
    Private Sub frmAccountNotes_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        dgNotes.Dock = DockStyle.None
        Application.DoEvents()
        dgNotes.Dock = DockStyle.Fill
    End Sub
End Class
