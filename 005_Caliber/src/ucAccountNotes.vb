' Shows the notes for one unit and its account in a grid and lets the user add, view, edit,
' delete, filter by note type and export them to Excel. Rows come from the AccountNotesPresenter
' built in the constructor, which receives this control as its IAccountNotesView for Unit,
' UnitAccount and the GetFilters bitmask. On the account dashboard the six filter menu states are
' kept in a cached NotesHolderSettings object that is binary-serialized to a file under the user
' settings path. Unit and account can be supplied through LoadData or LoadUnitAndAccount before
' LoadForm, but the current ones on gCore take precedence whenever they are set.
Imports Telmevia.AP.BLL
Imports AlmeVo.xNullFunctions
Imports System.IO
Imports Note = CommonClasses.Note
Imports AlmeVo
Imports Common_Objects
Imports CaliberData
Imports ControlsLib
Imports Notes
Imports SharedObjects

Public Class ucAccountNotes
    Implements IAccountNotesView

    ''' <summary>
    ''' Each note created through the New Note button is appended here; the grid itself is refilled
    ''' from the presenter, not from this list.
    ''' </summary>
    Private mNotes As New ArrayList
    ''' <summary>
    ''' Starts True and stays True until LoadForm has filled the grid for the first time.
    ''' </summary>
    Private bIsLoading As Boolean = True
    ''' <summary>
    ''' While True, the filter menu click handlers do nothing, so SetFiltersFromSettings can write
    ''' Checked values without toggles, reloads or FiltersChanged.
    ''' </summary>
    Private mBLoadingSettings As Boolean = False


    ''' <summary>
    ''' Raised after the user toggles a filter menu item and the grid has already been reloaded, so
    ''' the host can react, for example by calling SaveFilterSettings.
    ''' </summary>
    Public Event FiltersChanged()

    ''' <summary>
    ''' Fallback values, read only while gCore has no current unit or account; set by LoadData or
    ''' LoadUnitAndAccount, and _unitAccount can also be filled by the New Note handler.
    ''' </summary>
    Private _unit As Unit = Nothing
    Private _unitAccount As UnitAccount = Nothing
    ''' <summary>
    ''' The global current unit wins over the injected one; the result is Nothing only when both are
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Property Unit As Unit Implements IAccountNotesView.Unit
        Get
            If gCore.CurrentUnit IsNot Nothing Then
                Return gCore.CurrentUnit
            Else
                Return _unit
            End If
        End Get
    End Property

    Public ReadOnly Property UnitAccount As UnitAccount Implements IAccountNotesView.UnitAccount
        Get
            If gCore.CurrentUnitAccount IsNot Nothing Then
                Return gCore.CurrentUnitAccount
            Else
                Return _unitAccount
            End If
        End Get
    End Property

    ''' <summary>
    ''' UnitAccount.ID is read before iNull is called, so a UnitAccount must be available here.
    ''' </summary>
    Public ReadOnly Property UnitAccountId As Integer Implements IAccountNotesView.UnitAccountID
        Get
            Return iNull(UnitAccount.ID, 1, True)
        End Get
    End Property

    Public ReadOnly Property UnitId As Integer Implements IAccountNotesView.UnitId
        Get
            Return iNull(Unit.UnitID, 1, True)
        End Get
    End Property


    ''' <summary>
    ''' Created once in the constructor and reused by every LoadNotes call.
    ''' </summary>
    Dim _accountNotesPresenter As AccountNotesPresenter = Nothing

    ''' <summary>
    ''' Cached after the first LoadSettings; stays Nothing when LoadForm runs outside the dashboard
    ''' or the settings file cannot be read.
    ''' </summary>
    Private mAccountNotesFormSettings As NotesHolderSettings = Nothing

    Private mIsAccountDashboard As Boolean = True

    ''' <summary>
    ''' The presenter receives this view and DT once the designer controls exist.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _accountNotesPresenter = New AccountNotesPresenter(Me, DT)

    End Sub

    ''' <summary>
    ''' On the dashboard the saved filters are applied first; SetFiltersFromSettings then reloads
    ''' the grid itself, so with settings present the notes load twice.
    ''' </summary>
    Public Sub LoadForm(ByVal AccountDashboard As Boolean)
        mIsAccountDashboard = AccountDashboard
        bIsLoading = True

        ' Restores the saved column layout of dgNotes under this fixed key.
        LoadToolboxColumnSettings("frmAccountNotes.dgNotes", dgNotes)

        ' Outside the dashboard no settings are read, and the menu items keep their designer
        ' Checked states.
        If AccountDashboard Then
            LoadSettings()
            SetFiltersFromSettings(mAccountNotesFormSettings)
        End If
        LoadNotes()
        bIsLoading = False
        ' Set after the first fill so the note column keeps the width it has now on later reloads.
        colNote.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
    End Sub


    ''' <summary>
    ''' Returns True only when both Unit and UnitAccount are available and the client found in gCore
    ''' for Unit.ClientID has Rental as its main module; the result is passed to frmNote.
    ''' </summary>
    Private Function IsRentalClient() As Boolean
        Dim _IsRentalClient As Boolean = False
        If Unit IsNot Nothing And UnitAccount IsNot Nothing Then
            Dim currentClient = CType(gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, Unit.ClientID), Common_Objects.Client)
            _IsRentalClient = currentClient.MainModule = Enums.CaliberMainModules.Rental
        End If
        Return _IsRentalClient
    End Function
    ''' <summary>
    ''' Only stores the references; they are used when gCore has no current unit or account.
    ''' </summary>
    Public Sub LoadData(ByRef unit As Unit, ByRef unitAccount As UnitAccount)
        Me._unit = unit
        _unitAccount = unitAccount
    End Sub

    ''' <summary>
    ''' Clears the grid and lets pending UI messages run, then builds one row per presenter entry,
    ''' with the Note in Tag and the object array as cell values. Every button handler and
    ''' PrintNotes read the Note back from Tag.
    ''' </summary>
    Private Sub LoadNotes()
        Dim ds As New DataSet
        dgNotes.ClearDG()
        Application.DoEvents()

        For Each kvp As KeyValuePair(Of CommonClasses.Note, Object()) In _accountNotesPresenter.GetNotes()
            Dim dgr As DJDataGridViewRow = New DJDataGridViewRow()
            dgr.Tag = kvp.Key
            dgr.CreateCells(dgNotes, kvp.Value)
        Next

        ' With no selection, SelectionChanged leaves view, edit and delete disabled until the user
        ' picks a row.
        dgNotes.ClearSelection()
        dgNotes.SetProperties()

        LoadPermissions()
    End Sub

    Private Sub LoadPermissions()

    End Sub

    ''' <summary>
    ''' Lets the user pick a note type, builds a Note bound to either the unit or the account, edits
    ''' it in frmNote, saves it with the client ID, saves its documents, and adds a row for it to
    ''' the grid.
    ''' </summary>
    Private Sub tsbNewNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewNote.Click
        Dim n As CommonClasses.Note
        Dim err As String = "", nt As AlmeVo.Enums.NoteTypes, cID As Integer = 0
        Dim frm As New frmSelectNoteType
        Dim eObjectName As String
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            n = New CommonClasses.Note(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
            eObjectName = ""

            Select Case frm.SelectedNoteType
                Case AlmeVo.Enums.NoteTypes.Unit
                    n.Type = Enums.NoteTypes.Unit
                    n.RefType = Enums.ObjectTypes.Unit
                    n.RefID = Unit.UnitID
                    eObjectName = "Unit"
                    nt = Enums.NoteTypes.Unit
                    cID = Unit.ClientID
                Case Else
                    ' With no account but a unit, the unit's current account is stored as the
                    ' fallback; this only takes effect while gCore has no current account.
                    If UnitAccount Is Nothing And Unit IsNot Nothing Then
                        _unitAccount = Unit.CurrentUnitAccount
                    End If
                    n.Type = Enums.NoteTypes.UnitAccount
                    n.RefType = Enums.ObjectTypes.UnitAccount
                    n.RefID = UnitAccount.ID
                    eObjectName = "Unit Account"
                    nt = Enums.NoteTypes.UnitAccount
                    cID = UnitAccount.ClientID
            End Select

            Dim IsRental As Boolean = False
            IsRental = IsRentalClient()

            Dim f As New frmNote(n, True, nt, IsRental)
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim newRowa As New DJDataGridViewRow()
                n = f.Note
                mNotes.Add(n)
                ' The note is saved before its documents so that NoteID exists and each document's
                ' ItemID can point to it.
                If n.Save(err, iNull(cID, 0, True)) Then
                    For Each d As CommonClasses.Document In n.Documents
                        d.ItemID = n.NoteID
                        d.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), err)
                    Next
                Else
                    MsgBox(err, MsgBoxStyle.Exclamation, "Save Error")
                End If
                newRowa.Tag = n
                ' Cell order is source, date, text, author, category, the same order as the Excel
                ' export columns.
                newRowa.CreateCells(dgNotes, eObjectName, n.NoteDate.ToShortDateString, n.NoteText, n.Author, n.Category)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens the selected note in frmNote with False as the second argument; a RefType other than
    ''' Unit or UnitAccount leaves nt at its default value.
    ''' </summary>
    Private Sub tsbViewNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbViewNote.Click
        If dgNotes.SelectedRows.Count > 0 Then
            Dim n As CommonClasses.Note = dgNotes.SelectedRows(0).Tag
            Dim nt As AlmeVo.Enums.NoteTypes
            Select Case n.RefType
                Case Enums.ObjectTypes.Unit
                    nt = AlmeVo.Enums.NoteTypes.Unit
                Case Enums.ObjectTypes.UnitAccount
                    nt = AlmeVo.Enums.NoteTypes.UnitAccount
            End Select

            Dim IsRental As Boolean = False
            IsRental = IsRentalClient()

            Dim f As New frmNote(n, False, nt, IsRental)
            f.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Same type mapping as the view handler, plus the client ID taken from the matching unit or
    ''' account. After a successful dialog only the text, author and category cells are updated in
    ''' place; source and date stay as they were.
    ''' </summary>
    Private Sub tsbEditNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditNote.Click
        Dim cID As Integer = 0
        If dgNotes.SelectedRows.Count > 0 Then
            Dim dgr As DataGridViewRow = dgNotes.SelectedRows(0)
            Dim n As Note = dgr.Tag
            Dim nt As AlmeVo.Enums.NoteTypes
            Select Case n.RefType
                Case Enums.ObjectTypes.Unit
                    nt = AlmeVo.Enums.NoteTypes.Unit
                    cID = Unit.ClientID
                Case Enums.ObjectTypes.UnitAccount
                    nt = AlmeVo.Enums.NoteTypes.UnitAccount
                    cID = UnitAccount.ClientID
            End Select

            Dim IsRental As Boolean = False
            IsRental = IsRentalClient()

            Dim f As New frmNote(n, True, nt, IsRental)
            Dim err As String = ""
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                n = f.Note

                If n.Save(err, iNull(cID, 0, True)) Then
                    For Each d As CommonClasses.Document In n.Documents
                        d.ItemID = n.NoteID
                        d.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), err)
                    Next
                Else
                    MsgBox(err, MsgBoxStyle.Exclamation, "Save Error")
                End If

                dgNotes.SetCellValue(dgr, colNote.Index, n.NoteText)
                dgNotes.SetCellValue(dgr, colAuthor.Index, n.Author)
                dgNotes.SetCellValue(dgr, colCategory.Index, n.Category)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The note is marked Deleted before Delete is called; an empty err counts as success, and only
    ''' then is the row removed.
    ''' </summary>
    Private Sub tsbDeleteNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteNote.Click
        If dgNotes.SelectedRows.Count > 0 Then
            Dim dgr As DataGridViewRow = dgNotes.SelectedRows(0)
            Dim n As Note = dgr.Tag

            Dim err As String = ""
            If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                n.State = Enums.ObjectStates.Deleted
                n.Delete(err)
                If err <> "" Then
                    MsgBox(err, MsgBoxStyle.Exclamation, "Delete Error")
                Else
                    dgNotes.RemoveRow(dgr)
                    dgNotes.ClearSelection()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-click reuses the edit handler by clicking the edit button.
    ''' </summary>
    Private Sub dgNotes_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        If dgNotes.SelectedRows.Count > 0 Then
            tsbEditNote.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Edit and delete depend on a per-type role property, and "Edit All Notes" grants both for
    ''' every listed type; types not listed are always editable. Example: a Violation note for a
    ''' user with only "Edit Unit Notes" gives False, so view stays enabled but edit and delete are
    ''' disabled.
    ''' </summary>
    Private Sub dgNotes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgNotes.SelectionChanged

        Dim BoolCanEdit As Boolean = False

        If dgNotes.SelectedRows.Count <> 0 Then
            Dim selectedNote As Note = dgNotes.SelectedRows(0).Tag
            Select Case selectedNote.Type
                Case Enums.NoteTypes.Unit, Enums.NoteTypes.UnitAccount
                    If gUsr.CheckRoleProperty("Edit Unit Notes") Or gUsr.CheckRoleProperty("Edit All Notes") Then
                        BoolCanEdit = True
                    Else
                        BoolCanEdit = False
                    End If
                Case Enums.NoteTypes.Violation
                    If gUsr.CheckRoleProperty("Edit Violation Notes") Or gUsr.CheckRoleProperty("Edit All Notes") Then
                        BoolCanEdit = True
                    Else
                        BoolCanEdit = False
                    End If
                Case Enums.NoteTypes.Maintenance
                    If gUsr.CheckRoleProperty("Edit Maintenance Problem Notes") Or gUsr.CheckRoleProperty("Edit All Notes") Then
                        BoolCanEdit = True
                    Else
                        BoolCanEdit = False
                    End If
                Case Enums.NoteTypes.Delinquency
                    If gUsr.CheckRoleProperty("Run Delinquency Process", True) Or gUsr.CheckRoleProperty("Edit All Notes") Then
                        BoolCanEdit = True
                    Else
                        BoolCanEdit = False
                    End If
                Case Enums.NoteTypes.Architectural
                    If gUsr.CheckRoleProperty("Manage Architectural Items") Or gUsr.CheckRoleProperty("Edit All Notes") Then
                        BoolCanEdit = True
                    Else
                        BoolCanEdit = False
                    End If
                Case Else
                    BoolCanEdit = True
            End Select
        End If

        ' View needs only a selection; edit and delete also need BoolCanEdit.
        tsbViewNote.Enabled = dgNotes.SelectedRows.Count > 0
        tsbEditNote.Enabled = dgNotes.SelectedRows.Count > 0 And BoolCanEdit
        tsbDeleteNote.Enabled = dgNotes.SelectedRows.Count > 0 And BoolCanEdit


    End Sub

    Private Sub tsbRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRefresh.Click
        LoadNotes()
    End Sub

    ''' <summary>
    ''' Copies the menu states into the cached settings and writes the file; if settings were never
    ''' loaded (LoadForm outside the dashboard), both steps do nothing.
    ''' </summary>
    Public Sub SaveFilterSettings()

        GetFiltersFromSettings(mAccountNotesFormSettings)
        SaveSettings()
    End Sub

    ''' <summary>
    ''' Each filter handler flips its own Checked state, reloads the grid with the new GetFilters
    ''' value and then raises FiltersChanged; the other five follow the same pattern.
    ''' </summary>
    Private Sub ShowUnitNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowUnitNotesToolStripMenuItem.Click
        If Not mBLoadingSettings Then
            ShowUnitNotesToolStripMenuItem.Checked = Not ShowUnitNotesToolStripMenuItem.Checked

            LoadNotes()

            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub ShowUnitAccountNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowUnitAccountNotesToolStripMenuItem.Click
        If Not mBLoadingSettings Then
            ShowUnitAccountNotesToolStripMenuItem.Checked = Not ShowUnitAccountNotesToolStripMenuItem.Checked

            LoadNotes()

            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub ShowViolationNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowViolationNotesToolStripMenuItem.Click
        If Not mBLoadingSettings Then
            ShowViolationNotesToolStripMenuItem.Checked = Not ShowViolationNotesToolStripMenuItem.Checked

            LoadNotes()

            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub ShowMaintenanceNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowMaintenanceNotesToolStripMenuItem.Click
        If Not mBLoadingSettings Then
            ShowMaintenanceNotesToolStripMenuItem.Checked = Not ShowMaintenanceNotesToolStripMenuItem.Checked

            LoadNotes()

            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub ShowDelinquencyNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowDelinquencyNotesToolStripMenuItem.Click
        If Not mBLoadingSettings Then
            ShowDelinquencyNotesToolStripMenuItem.Checked = Not ShowDelinquencyNotesToolStripMenuItem.Checked

            LoadNotes()

            RaiseEvent FiltersChanged()
        End If
    End Sub

    Private Sub ShowArchitecturalNotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowArchitecturalNotesToolStripMenuItem.Click
        If Not mBLoadingSettings Then
            ShowArchitecturalNotesToolStripMenuItem.Checked = Not ShowArchitecturalNotesToolStripMenuItem.Checked

            LoadNotes()

            RaiseEvent FiltersChanged()
        End If
    End Sub

    ''' <summary>
    ''' Builds a bitmask with unit 1, account 2, violation 4, maintenance 8, delinquency 16 and
    ''' architectural 32. A True Boolean converts to -1 in VB, hence Math.Abs. Example: unit and
    ''' violation checked gives 1 + 4 = 5; all six give 63; none gives 0.
    ''' </summary>
    Private Function GetFilters() As Integer Implements IAccountNotesView.GetFilters

        GetFilters = Math.Abs(CType(ShowUnitNotesToolStripMenuItem.Checked, Integer)) + Math.Abs(CType(ShowUnitAccountNotesToolStripMenuItem.Checked, Integer)) * 2 +
            Math.Abs(CType(ShowViolationNotesToolStripMenuItem.Checked, Integer)) * 4 + Math.Abs(CType(ShowMaintenanceNotesToolStripMenuItem.Checked, Integer)) * 8 +
            Math.Abs(CType(ShowDelinquencyNotesToolStripMenuItem.Checked, Integer)) * 16 + Math.Abs(CType(ShowArchitecturalNotesToolStripMenuItem.Checked, Integer)) * 32
    End Function

    ''' <summary>
    ''' Nothing leaves the menus and grid untouched; otherwise the six states are applied under the
    ''' loading flag and the grid is reloaded once.
    ''' </summary>
    Public Sub SetFiltersFromSettings(ByVal fs As NotesHolderSettings)
        If fs IsNot Nothing Then
            mBLoadingSettings = True

            ShowUnitNotesToolStripMenuItem.Checked = fs.ShowUnitNotes
            ShowUnitAccountNotesToolStripMenuItem.Checked = fs.ShowUnitAccountNotes
            ShowViolationNotesToolStripMenuItem.Checked = fs.ShowViolationNotes
            ShowMaintenanceNotesToolStripMenuItem.Checked = fs.ShowMaintenanceNotes
            ShowDelinquencyNotesToolStripMenuItem.Checked = fs.ShowDelinquencyNotes
            ShowArchitecturalNotesToolStripMenuItem.Checked = fs.ShowArchitecturalNotes

            mBLoadingSettings = False

            LoadNotes()
        End If

    End Sub

    ''' <summary>
    ''' Copies the current menu states into fs, the reverse of SetFiltersFromSettings; Nothing is
    ''' ignored.
    ''' </summary>
    Public Sub GetFiltersFromSettings(ByRef fs As NotesHolderSettings)
        If fs IsNot Nothing Then
            fs.ShowUnitNotes = ShowUnitNotesToolStripMenuItem.Checked
            fs.ShowUnitAccountNotes = ShowUnitAccountNotesToolStripMenuItem.Checked
            fs.ShowViolationNotes = ShowViolationNotesToolStripMenuItem.Checked
            fs.ShowMaintenanceNotes = ShowMaintenanceNotesToolStripMenuItem.Checked
            fs.ShowDelinquencyNotes = ShowDelinquencyNotesToolStripMenuItem.Checked
            fs.ShowArchitecturalNotes = ShowArchitecturalNotesToolStripMenuItem.Checked
        End If
    End Sub

    ''' <summary>
    ''' Replaces the file with a binary serialization of the cached settings; the .ini name does not
    ''' reflect the content. Any exception is caught and ignored, so a failed write shows no
    ''' message.
    ''' </summary>
    Private Sub SaveSettings()
        Try

            Dim ffn As String = gUserSettingsPath & "\accountNotes.ini"

            ' Nothing to write when LoadSettings never ran or failed.
            If mAccountNotesFormSettings Is Nothing Then
                Return
            End If
            If System.IO.File.Exists(ffn) Then
                System.IO.File.Delete(ffn)
            End If
            Using fs As New System.IO.FileStream(ffn, IO.FileMode.Create, IO.FileAccess.ReadWrite)
                Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                formatter.Serialize(fs, mAccountNotesFormSettings)
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads the file only once per control instance. A missing file gives defaults with unit and
    ''' account notes shown and the other four left at False. An exception leaves the settings
    ''' Nothing, so later apply and save calls do nothing.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            If mAccountNotesFormSettings Is Nothing Then

                Dim ffn As String = gUserSettingsPath & "\accountNotes.ini"
                If System.IO.File.Exists(ffn) Then
                    Using fs As New System.IO.FileStream(ffn, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
                        ' The binder restricts which types the stream may create.
                        formatter.Binder = New NotesSettingsBinder()
                        mAccountNotesFormSettings = formatter.Deserialize(fs)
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
    ''' Matches only on full type name and ignores the assembly name, so a file written by another
    ''' build of the assembly still binds. Any other type named in the stream throws, and
    ''' LoadSettings catches the exception.
    ''' </summary>
    Private NotInheritable Class NotesSettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            If typeName = GetType(NotesHolderSettings).FullName Then
                Return GetType(NotesHolderSettings)
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Does nothing on an empty grid; otherwise the user picks which notes to export.
    ''' </summary>
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click

        If dgNotes.RowCount > 0 Then

            Dim frm As New frmSelectNotesToPrint

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                PrintNotes(CType(frm.NotePrintType, frmSelectNotesToPrint.NotePrintTypes))
            End If
        End If

    End Sub

    ''' <summary>
    ''' Opens a new Excel workbook with a title in row 1, headers in row 3 and one row per matching
    ''' note from row 4 on. BoardOK takes public notes plus internal ones with BoardMembersOK set.
    ''' Example: an internal note without BoardMembersOK appears under All and InternalOnly but not
    ''' under BoardOK or PublicOnly. Errors are shown as a message titled with the brand name.
    ''' </summary>
    Private Sub PrintNotes(nType As frmSelectNotesToPrint.NotePrintTypes)
        Try
            Dim excel = New Microsoft.Office.Interop.Excel.Application
            Dim wb As Microsoft.Office.Interop.Excel.Workbook
            Dim ws As Microsoft.Office.Interop.Excel.Worksheet

            wb = excel.Workbooks.Add()
            ws = wb.Worksheets(1)
            ws.Cells(1, 1).Value = "Notes Report"
            ws.Cells(3, 1).Value = "Source"
            ws.Cells(3, 2).Value = "Date"
            ws.Cells(3, 3).Value = "Note"
            ws.Cells(3, 4).Value = "Author"
            ws.Cells(3, 5).Value = "Category"

            Dim y As Integer = 3

            For Each row As DataGridViewRow In dgNotes.AllRows
                Dim bPrint As Boolean = False
                Dim n As CommonClasses.Note = CType(row.Tag, CommonClasses.Note)

                Select Case nType
                    Case frmSelectNotesToPrint.NotePrintTypes.All
                        bPrint = True
                    Case frmSelectNotesToPrint.NotePrintTypes.BoardOK
                        If (n.InternalViewOnly = True And n.BoardMembersOK = True) Or n.InternalViewOnly = False Then
                            bPrint = True
                        End If
                    Case frmSelectNotesToPrint.NotePrintTypes.InternalOnly
                        If n.InternalViewOnly = True Then
                            bPrint = True
                        End If
                    Case frmSelectNotesToPrint.NotePrintTypes.PublicOnly
                        If n.InternalViewOnly = False Then
                            bPrint = True
                        End If
                End Select
                If bPrint Then
                    y += 1
                    Dim oSource As String = ""
                    ' Project and any other RefType leave the source cell blank.
                    Select Case n.RefType
                        Case Enums.ObjectTypes.Unit
                            oSource = "Unit"
                        Case Enums.ObjectTypes.UnitAccount
                            oSource = "Unit Account"
                        Case Enums.ObjectTypes.Violation
                            oSource = "Violation"
                        Case Enums.ObjectTypes.Maintenance
                            oSource = "Maintenance"
                        Case Enums.ObjectTypes.Project
                    End Select

                    ws.Cells(y, 1).Value = oSource
                    ws.Cells(y, 2).Value = n.NoteDate.ToShortDateString
                    ws.Cells(y, 3).Value = n.NoteText
                    ws.Cells(y, 4).Value = n.Author
                    ws.Cells(y, 5).Value = n.Category
                End If
            Next

            ws = Nothing

            ' Excel is shown to the user and the COM reference is then released, with a forced
            ' collection and a wait for pending finalizers.
            excel.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
            excel.Visible = True
            releaseObject(excel)
            excel = Nothing
            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Lets the presenter show warnings through the view interface.
    ''' </summary>
    Public Sub ShowExclamationMessage(title As String, message As String) Implements IAccountNotesView.ShowExclamationMessage
        MsgBox(message, MsgBoxStyle.Exclamation, title)
    End Sub

    ''' <summary>
    ''' Same effect as LoadData, called through the view interface with account first and unit
    ''' second.
    ''' </summary>
    Friend Sub LoadUnitAndAccount(unitAccount As UnitAccount, unit As Unit) Implements IAccountNotesView.LoadUnitAndAccount
        Me._unit = unit
        _unitAccount = unitAccount
    End Sub

End Class
