' Shows the current client's toolbox notes in a grid and lets the user add, view, edit, delete and
' export them to Excel. LoadForm calls LoadNotes, which starts a BackgroundWorker; its DoWork runs
' the LoadNotes procedure and builds one grid row per note through CreateDGRow_THREADSAFE, which
' marshals row creation onto the form's thread. Each row's Tag holds its CommonClasses.Note, and
' every later action reads the note back from the selected row's Tag. Every method is wrapped in
' the same timing and fault logging, which resolves its own MethodInfo by reflection.
Imports System.Reflection
Imports CaliberData
Imports ControlsLib
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.Enums

Public Class frmNotesToolbox
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Every note accepted in tsbNewNote_Click is appended here; the grid itself is rebuilt from
    ''' the database, not from this list.
    ''' </summary>
    Private mNotes As New ArrayList
    ''' <summary>
    ''' True until the first LoadForm call finishes, so saved column settings are applied to the
    ''' grid only once. If LoadNotes throws, the flag stays True and the next LoadForm applies the
    ''' settings again.
    ''' </summary>
    Private bIsLoading As Boolean = True

    ''' <summary>
    ''' WithEvents lets LoadNotes assign a new worker for each load and have the DoWork and
    ''' RunWorkerCompleted handlers follow that new instance.
    ''' </summary>
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker

#Region " BACKGROUND WORKER LOAD "

    ''' <summary>
    ''' Runs on the worker thread and fills the grid with the current client's toolbox notes. A
    ''' cancellation request from LoadNotes is checked before each row, so a reload started mid-fill
    ''' stops this run before it adds more rows.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        ' Each method follows this pattern: it looks up its own MethodInfo for the logger, times
        ' itself with a Stopwatch, logs and rethrows any fault, and logs the elapsed time in
        ' Finally. The type array must match the parameter list, and ByRef parameters need
        ' MakeByRefType. If a signature changes and the array does not, GetMethod returns Nothing.
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(bwLoad_DoWork), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            Dim strErrorCode As String = ""
            Dim Cmd As String = ""

            mDS = New DataSet
            ' The command is built by string concatenation: a literal 1, then the current client
            ' id passed through xNullFunctions.iNull, then the toolbox note type. Because VB's &
            ' converts an enum to its numeric value, the procedure receives a number for the type.
            Cmd = "EXEC LoadNotes " & 1 & ", " & AlmeVo.xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True) & ", " & NoteTypes.Toolbox

            ' SelectFill fills the "Notes" table of mDS. On failure, a non-empty error code is
            ' shown, and an empty one fails silently.
            If Not DT.SelectFill(Cmd, "Notes", mDS, strErrorCode) Then

                If strErrorCode <> "" Then
                    MsgBox(strErrorCode, MsgBoxStyle.Exclamation, "Loading Error")
                End If

                ' This result is not read by the RunWorkerCompleted handler, which finishes the
                ' grid the same way whether the load succeeded or not.
                e.Result = False
                Exit Sub
            Else


                For Each dr As DataRow In mDS.Tables("Notes").Rows

                    If bwLoad.CancellationPending Then
                        ' Leaving here skips both the remaining rows and LoadPermissions. Rows
                        ' already added stay in the grid.
                        Exit Sub
                    Else
                        Application.DoEvents()
                    End If

                    ' Each note is built from its data row together with connection parameters
                    ' taken from DT and the global user, so the note object can later save or
                    ' delete itself.
                    Dim nte As New CommonClasses.Note(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), dr)

                    Dim drg As New ControlsLib.DJDataGridViewRow
                    ' The Tag is the only link from a grid row back to its note.
                    ' OpenNote_THREADSAFE, EditNote_THREADSAFE, DeleteNote_THREADSAFE and
                    ' tsbViewNote_Click all cast it to CommonClasses.Note.
                    drg.Tag = nte

                    ' The value order is date (short date string), text, author and category. It
                    ' must match the grid's column order, because EditNote_THREADSAFE later writes
                    ' to colNote, colAuthor and colCategory by index.
                    CreateDGRow_THREADSAFE(dgNotes, drg, {nte.NoteDate.ToShortDateString, _
                                                          nte.NoteText, _
                                                          nte.Author, _
                                                          nte.Category})
                Next
            End If


            ' Only a run that was not cancelled goes on to LoadPermissions.
            If Not bwLoad.CancellationPending Then
                LoadPermissions()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(bwLoad_DoWork), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(bwLoad_DoWork), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' Raised after DoWork ends, including after a DoWork exception, which arrives here as e.Error
    ''' and is shown to the user. Whatever the outcome, the grid's properties are reapplied, no row
    ''' is left selected, and the progress overlay placed by LoadNotes is hidden.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(bwLoad_RunWorkerCompleted), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If e.Error IsNot Nothing Then
                MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, "Loading Error")
            End If
            dgNotes.SetProperties()
            dgNotes.ClearSelection()
            lblProgress.Visible = False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(bwLoad_RunWorkerCompleted), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(bwLoad_RunWorkerCompleted), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

#End Region

#Region " DATA GRID UTLIITY SUBS "

    Private Delegate Sub DEL_ClearDGRows(ByVal dg As DJDataGridView)
    ''' <summary>
    ''' Clears a grid from any thread. When called off the form's thread, it re-invokes itself
    ''' synchronously through Me.Invoke, so ClearDG always runs on the thread that owns the grid.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As DJDataGridView)
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(ClearDGRows_THREADSAFE), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DJDataGridView)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_ClearDGRows(AddressOf ClearDGRows_THREADSAFE)
                Me.Invoke(d, New System.Object() {dg})
            Else
                dg.ClearDG()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(ClearDGRows_THREADSAFE), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DJDataGridView)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(ClearDGRows_THREADSAFE), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DJDataGridView)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    Private Delegate Sub DEL_CreateDGRow(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj() As Object)
    ''' <summary>
    ''' Builds a row's cells from any thread. It uses the same synchronous re-invoke as
    ''' ClearDGRows_THREADSAFE, so CreateCells always runs on the grid's thread while the worker
    ''' waits for it.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DJDataGridView, ByRef dgvr As DJDataGridViewRow, ByVal obj() As Object)
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(CreateDGRow_THREADSAFE), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DJDataGridView), GetType(DJDataGridViewRow).MakeByRefType(), GetType(Object())}, Nothing), "Dashboard Toolboxes.Notes", New Object() {dg, dgvr, obj}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dg.InvokeRequired Then
                Dim d As New DEL_CreateDGRow(AddressOf CreateDGRow_THREADSAFE)
                Me.Invoke(d, New System.Object() {dg, dgvr, obj})
            Else
                ' The values in obj are applied to the row's cells in the order given.
                dgvr.CreateCells(dg, obj)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(CreateDGRow_THREADSAFE), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DJDataGridView), GetType(DJDataGridViewRow).MakeByRefType(), GetType(Object())}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(CreateDGRow_THREADSAFE), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(DJDataGridView), GetType(DJDataGridViewRow).MakeByRefType(), GetType(Object())}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

#End Region

#Region " SAFE ACTION THREADS "

    Private Delegate Sub DEL_OpenNote(ByVal iNoteID As Integer)
    ''' <summary>
    ''' Opens a note by id, for callers outside this form. It scans every grid row, selects the
    ''' first whose note has the given NoteID, and triggers the Edit button, so the same
    ''' EditNote_THREADSAFE path runs. If no row matches, nothing happens.
    ''' </summary>
    Public Sub OpenNote_THREADSAFE(ByVal iNoteID As Integer)
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(OpenNote_THREADSAFE), {GetType(Integer)}), "Dashboard Toolboxes.Notes", New Object() {iNoteID}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            If dgNotes.InvokeRequired Then
                Dim d As New DEL_OpenNote(AddressOf OpenNote_THREADSAFE)
                Me.Invoke(d, New Object() {iNoteID})
            Else
                For Each dgr As DataGridViewRow In dgNotes.AllRows
                    ' Each row must carry a Note in its Tag, or this cast fails and the exception
                    ' is logged and rethrown.
                    If CType(dgr.Tag, CommonClasses.Note).NoteID = iNoteID Then
                        dgNotes.SelectRow(dgr)
                        Me.tsbEditNote.PerformClick()
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(OpenNote_THREADSAFE), {GetType(Integer)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(OpenNote_THREADSAFE), {GetType(Integer)}), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    Private Delegate Sub DEL_EditNote()
    ''' <summary>
    ''' Edits the first selected note in a dialog, saves it with its attachments, then refreshes
    ''' that row's cells. With no selection it does nothing.
    ''' </summary>
    Private Sub EditNote_THREADSAFE()
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(EditNote_THREADSAFE), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Dashboard Toolboxes.Notes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim strErrMsg As String = ""

            If dgNotes.InvokeRequired Then
                Dim d As New DEL_EditNote(AddressOf EditNote_THREADSAFE)
                Me.Invoke(d)
            Else

                If dgNotes.SelectedRows.Count > 0 Then

                    Dim bIsRentalClient As Boolean = False
                    ' The rental flag is read once, before the dialog opens, and passed to it.
                    bIsRentalClient = IsRentalClient()

                    Dim dgr As DataGridViewRow = dgNotes.SelectedRows(0)
                    Dim curNote As CommonClasses.Note = CType(dgr.Tag, CommonClasses.Note)
                    ' The second argument is True here and False in tsbViewNote_Click, which opens
                    ' the same dialog only to view.
                    Dim frm As New Notes.frmNote(curNote, True, NoteTypes.Toolbox, bIsRentalClient)
                    If frm.ShowDialog() = DialogResult.OK Then

                        ' The note returned by the dialog replaces the local reference before
                        ' saving, so the saved object is whatever frm.Note holds.
                        curNote = frm.Note
                        ' The note's RefID goes through xNullFunctions.iNull with 0 as its second
                        ' argument before being passed to Save. strErrMsg collects the failure
                        ' text shown below.
                        If curNote.Save(strErrMsg, xNullFunctions.iNull(curNote.RefID, 0, True)) Then

                            ' Documents are saved only after the note itself saves, because each
                            ' one is stamped with the note's NoteID as its ItemID first. A
                            ' document that fails shows its own message, and the loop still
                            ' continues with the rest.
                            For Each doc As CommonClasses.Document In curNote.Documents
                                doc.ItemID = curNote.NoteID
                                If Not doc.Save(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), strErrMsg) Then
                                    MsgBox(strErrMsg, MsgBoxStyle.Exclamation, "Save Error")
                                End If
                            Next

                            ' Only the note text, author and category cells are rewritten in
                            ' place. The date cell and the row's position are left as they were
                            ' until the next full reload.
                            dgNotes.SetCellValue(dgr, colNote.Index, curNote.NoteText)
                            dgNotes.SetCellValue(dgr, colAuthor.Index, curNote.Author)
                            dgNotes.SetCellValue(dgr, colCategory.Index, curNote.Category)

                        Else
                            ' When the note save fails, the grid is left unchanged and no document
                            ' is saved.
                            MsgBox(strErrMsg, MsgBoxStyle.Exclamation, "Save Error")
                        End If

                    End If

                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(EditNote_THREADSAFE), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(EditNote_THREADSAFE), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    Private Delegate Sub DEL_DeleteNote(ByRef erMsg As String)
    ''' <summary>
    ''' Deletes the first selected note after a Yes/No confirmation. Failure text comes back through
    ''' erMsg for the caller to show. If there is no selection or the user answers No, erMsg is left
    ''' as passed in.
    ''' </summary>
    Public Sub DeleteNote_THREADSAFE(ByRef erMsg As String)
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(DeleteNote_THREADSAFE), {GetType(String).MakeByRefType()}), "Dashboard Toolboxes.Notes", New Object() {erMsg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            If dgNotes.InvokeRequired Then
                Dim d As New DEL_DeleteNote(AddressOf DeleteNote_THREADSAFE)
                Me.Invoke(d, New Object() {erMsg})
            Else

                If dgNotes.SelectedRows.Count > 0 Then

                    Dim dgr As DataGridViewRow = dgNotes.SelectedRows(0)
                    Dim curNote As CommonClasses.Note = CType(dgr.Tag, CommonClasses.Note)

                    If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                        ' The note's state is set to Deleted before Delete is called.
                        curNote.State = ObjectStates.Deleted
                        If curNote.Delete(erMsg) Then
                            ' The row is removed only when Delete reports success, so a failed
                            ' delete leaves the note visible.
                            dgNotes.RemoveRow(dgr)
                            dgNotes.ClearSelection()
                        End If
                    End If

                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(DeleteNote_THREADSAFE), {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(DeleteNote_THREADSAFE), {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

#End Region

#Region " PRINT NOTES "

    ''' <summary>
    ''' Opens the report-options dialog for the current client. That dialog, not this method,
    ''' decides what gets printed.
    ''' </summary>
    Public Sub PrintNotesReport()
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(PrintNotesReport), New Type() {}), "Dashboard Toolboxes.Notes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim f As New frmSelectNotesReportOptions(gCore.CurrentClient.ClientID)
            f.ShowDialog()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(PrintNotesReport), New Type() {}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(PrintNotesReport), New Type() {}), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the given notes into a new Excel workbook and then shows Excel to the user. Which
    ''' notes appear depends on printType. Each printed note is labelled with its source type and a
    ''' looked-up identifier for the item it belongs to.
    ''' </summary>
    Public Sub PrintNotes(ByVal arNotes As ArrayList, ByVal printType As frmSelectNotesToPrint.NotePrintTypes)
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(PrintNotes), {GetType(ArrayList), GetType(frmSelectNotesToPrint.NotePrintTypes)}), "Dashboard Toolboxes.Notes", New Object() {arNotes, printType}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim xlApp As Microsoft.Office.Interop.Excel.Application
            xlApp = New Microsoft.Office.Interop.Excel.Application
            Dim xlBook As Microsoft.Office.Interop.Excel.Workbook = xlApp.Workbooks.Add()
            ' Worksheets are indexed from 1 in Excel interop, so this is the new workbook's first
            ' sheet.
            Dim xlSheet As Microsoft.Office.Interop.Excel.Worksheet = xlBook.Worksheets(1)
            Dim strErrMsg As String = ""
            Dim Cmd As String = ""


            With xlSheet
                ' The layout is a title in row 1, row 2 left empty, and column headers in row 3
                ' for columns 1 to 6.
                .Cells(1, 1).Value = "Notes Report"
                .Cells(3, 1).Value = "Source"
                .Cells(3, 2).Value = "Item"
                .Cells(3, 3).Value = "Date"
                .Cells(3, 4).Value = "Note"
                .Cells(3, 5).Value = "Author"
                .Cells(3, 6).Value = "Category"

                ' i holds the last row written and is incremented before each note, so the first
                ' printed note lands on row 4.
                Dim i As Integer = 3

                For Each n As CommonClasses.Note In arNotes

                    Dim bDoPrint As Boolean = False
                    ' Reset for every note, so a source type with no lookup, or a lookup that
                    ' writes nothing, leaves the Item column blank instead of repeating the
                    ' previous note's value.
                    Dim strAddress As String = ""

                    ' The filter is chosen by printType. Any value not listed prints nothing.
                    Select Case printType
                        Case frmSelectNotesToPrint.NotePrintTypes.All
                            bDoPrint = True
                        Case frmSelectNotesToPrint.NotePrintTypes.BoardOK
                            ' BoardOK prints public notes, and internal notes only when board
                            ' members may see them. For example, InternalViewOnly=True with
                            ' BoardMembersOK=False is skipped, while InternalViewOnly=False prints
                            ' whatever BoardMembersOK holds.
                            If (n.InternalViewOnly And n.BoardMembersOK) Or Not n.InternalViewOnly Then
                                bDoPrint = True
                            End If
                        Case frmSelectNotesToPrint.NotePrintTypes.InternalOnly
                            If n.InternalViewOnly Then
                                bDoPrint = True
                            End If
                        Case frmSelectNotesToPrint.NotePrintTypes.PublicOnly
                            If Not n.InternalViewOnly Then
                                bDoPrint = True
                            End If
                    End Select

                    If bDoPrint Then
                        i += 1
                        Dim strSource As String = ""
                        ' Each source type gets its own label and a single-value query keyed on
                        ' the note's RefID, which goes through xNullFunctions.iNull with 1 as its
                        ' second argument. A failed lookup is ignored, and the row is still
                        ' written.
                        Select Case n.RefType
                            Case ObjectTypes.CaliberClient

                                strSource = "Client"
                                Cmd = "SELECT ClientName FROM Clients WHERE ClientID = " & xNullFunctions.iNull(n.RefID, 1, True)
                                If Not DT.SelectScalarString(Cmd, strAddress, strErrMsg) Then
                                    'Can't get address
                                End If

                            Case ObjectTypes.Units

                                strSource = "Unit"
                                ' The query returns the first available label. If LotNumber is
                                ' above 0, the result is "Lot " plus the number, so LotNumber 12
                                ' gives "Lot 12". Otherwise a non-empty UnitNumber such as "4B" is
                                ' used, and failing both, Address1.
                                Cmd = "SELECT CASE WHEN ISNULL(LotNumber, 0) > 0 THEN 'Lot ' + CONVERT(nvarchar(10), LotNumber) WHEN ISNULL(UnitNumber, '') <> '' THEN UnitNumber ELSE Address1 END FROM Units WHERE UnitID = " & xNullFunctions.iNull(n.RefID, 1, True)
                                If Not DT.SelectScalarString(Cmd, strAddress, strErrMsg) Then
                                    'Can't get address
                                End If

                            Case ObjectTypes.UnitAccounts
                                strSource = "Unit Account"
                                Cmd = "SELECT AccountNumber FROM UnitAccounts WHERE UnitAccountID = " & xNullFunctions.iNull(n.RefID, 1, True)
                                If Not DT.SelectScalarString(Cmd, strAddress, strErrMsg) Then
                                    'Can't get acct number
                                End If

                            Case ObjectTypes.Violations
                                strSource = "Violation"
                                Cmd = "SELECT ViolationNumber FROM Violations WHERE ViolationID = " & xNullFunctions.iNull(n.RefID, 1, True)
                                If Not DT.SelectScalarString(Cmd, strAddress, strErrMsg) Then
                                    'Can't get Vio Number
                                End If

                            Case ObjectTypes.MaintenanceProblems
                                strSource = "Maintenance"
                                Cmd = "SELECT WorkOrderNumber FROM MaintenanceProblems WHERE ProblemID = " & xNullFunctions.iNull(n.RefID, 1, True)
                                If Not DT.SelectScalarString(Cmd, strAddress, strErrMsg) Then
                                    'Can't get Work Order Number
                                End If

                            ' User notes and Client-typed notes get neither a source label nor an
                            ' item value, so only their date, text, author and category are filled
                            ' in.
                            Case ObjectTypes.CaliberUser

                            Case ObjectTypes.Client

                        End Select

                        .Cells(i, 1).Value = strSource
                        .Cells(i, 2).Value = strAddress
                        ' The date is written as a short date string in the current culture, the
                        ' same format the grid uses.
                        .Cells(i, 3).Value = n.NoteDate.ToShortDateString
                        .Cells(i, 4).Value = n.NoteText
                        .Cells(i, 5).Value = n.Author
                        .Cells(i, 6).Value = n.Category

                    End If
                Next
            End With

            xlSheet = Nothing
            ' Excel is made visible before the interop reference is released, so the filled
            ' workbook stays open for the user rather than going away with the released
            ' application object.
            xlApp.WindowState = Microsoft.Office.Interop.Excel.XlWindowState.xlNormal
            xlApp.Visible = True
            ' The application reference is handed to releaseObject and then dropped, after which a
            ' collection is requested and pending finalizers are awaited.
            Common_Objects.Globals.releaseObject(xlApp)
            xlApp = Nothing
            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(PrintNotes), {GetType(ArrayList), GetType(frmSelectNotesToPrint.NotePrintTypes)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(PrintNotes), {GetType(ArrayList), GetType(frmSelectNotesToPrint.NotePrintTypes)}), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Public entry point for loading the toolbox. It applies the saved column layout on the first
    ''' call only, then always starts a fresh background load of the notes.
    ''' </summary>
    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(LoadForm), New Type() {}), "Dashboard Toolboxes.Notes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If bIsLoading Then
                LoadToolboxColumnSettings("frmNotesToolbox", dgNotes)
            End If

            LoadNotes()

            bIsLoading = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(LoadForm), New Type() {}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(LoadForm), New Type() {}), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

#Region " OVERRIDDEN FUNCTIONS "

    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(LoadPermissions), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Dashboard Toolboxes.Notes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(LoadPermissions), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(LoadPermissions), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' Starts a new background load for the current client. If there is no current client, it does
    ''' nothing, and even the grid is left as it was.
    ''' </summary>
    Private Sub LoadNotes()
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(LoadNotes), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Dashboard Toolboxes.Notes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Not gCore.CurrentClient Is Nothing Then

                ' Any load still running is asked to cancel, and the UI thread keeps pumping
                ' messages until it stops. This lets the old worker finish the rows it is
                ' marshalling through Me.Invoke, and it keeps two workers from filling the grid at
                ' once.
                If Not bwLoad Is Nothing AndAlso bwLoad.IsBusy Then
                    If Not bwLoad.CancellationPending Then
                        bwLoad.CancelAsync()
                    End If
                    While bwLoad.IsBusy
                        Application.DoEvents()
                    End While
                End If
                dgNotes.ClearDG()
                ' The progress label is laid exactly over the grid and brought to the front, and
                ' it is refreshed at once so it paints before the worker starts.
                ' RunWorkerCompleted hides it again.
                With lblProgress
                    .Location = dgNotes.Location
                    .Size = dgNotes.Size
                    .Visible = True
                    .BringToFront()
                End With
                lblProgress.Refresh()
                ' Each load gets a new worker with cancellation enabled. Because bwLoad is
                ' declared WithEvents, this assignment also moves the event handlers to the new
                ' instance.
                bwLoad = New System.ComponentModel.BackgroundWorker
                bwLoad.WorkerSupportsCancellation = True
                bwLoad.RunWorkerAsync()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(LoadNotes), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(LoadNotes), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when a current client exists and its main module is Rental. With no
    ''' current client it returns False.
    ''' </summary>
    Private Function IsRentalClient() As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(IsRentalClient), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Dashboard Toolboxes.Notes", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim bIsRentalClient As Boolean = False
            If Not gCore.CurrentClient Is Nothing Then
                bIsRentalClient = (gCore.CurrentClient.MainModule = CaliberMainModules.Rental)
            End If
            Return bIsRentalClient

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(IsRentalClient), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(IsRentalClient), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Function

#End Region

#Region " TOOLSTRIP BUTTON CLICK EVENTS "

    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(tsbPrint_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            PrintNotesReport()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(tsbPrint_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(tsbPrint_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Shows the form, then clears the grid selection so no note starts selected. That selection
    ''' change also drives the enabling of the View, Edit and Delete buttons.
    ''' </summary>
    Private Sub frmNotesToolbox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(frmNotesToolbox_Load), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.Show()
            dgNotes.ClearSelection()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(frmNotesToolbox_Load), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(frmNotesToolbox_Load), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handles SizeChanged. While the loading overlay is shown, it keeps the
    ''' overlay the same size as the grid, though not its location.
    ''' </summary>
    Private Sub frmNotesToolbox_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(frmNotesToolbox_ResizeEnd), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If lblProgress.Visible Then
                lblProgress.Size = dgNotes.Size
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(frmNotesToolbox_ResizeEnd), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(frmNotesToolbox_ResizeEnd), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' Holds the dataset of the most recent load. bwLoad_DoWork replaces it at the start of every
    ''' run.
    ''' </summary>
    Private mDS As DataSet

#Region " TOOLSTRIP BUTTONS AND GRID DOUBLE CLICK "

    ''' <summary>
    ''' Creates a toolbox note for the current client. On OK, the dialog's note is tagged with the
    ''' client as its reference and saved. The whole grid is then reloaded from the database, so no
    ''' row is added by hand.
    ''' </summary>
    Private Sub tsbNewNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewNote.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(tsbNewNote_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            Dim curNote As New CommonClasses.Note(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
            Dim strErrMsg As String = ""
            curNote.Type = NoteTypes.Toolbox

            Dim bIsRentalClient As Boolean = False
            bIsRentalClient = IsRentalClient()

            ' The note type is set before the dialog opens and again after it closes, so the saved
            ' note is a toolbox note whatever the dialog returned.
            Dim frm As New Notes.frmNote(curNote, True, curNote.Type, bIsRentalClient)
            If frm.ShowDialog() = DialogResult.OK Then

                curNote = frm.Note
                mNotes.Add(curNote)

                curNote.Type = NoteTypes.Toolbox
                ' The reference is taken from gCore.CurrentClient at save time, not when the
                ' dialog opened.
                curNote.RefID = gCore.CurrentClient.ClientID
                curNote.RefType = ObjectTypes.CaliberClient
                ' A failed save only shows its message. LoadNotes still runs, and the unsaved note
                ' will not appear in the reloaded grid.
                If Not curNote.Save(strErrMsg, xNullFunctions.iNull(curNote.RefID, 0, True)) Then
                    MsgBox(strErrMsg, MsgBoxStyle.Exclamation, "Save Error")
                End If

                LoadNotes()

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(tsbNewNote_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(tsbNewNote_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the first selected note in the dialog with its second argument False. The dialog
    ''' result is ignored, and the grid is not touched.
    ''' </summary>
    Private Sub tsbViewNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbViewNote.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(tsbViewNote_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

            If dgNotes.SelectedRows.Count > 0 Then

                Dim bIsRentalClient As Boolean = False
                bIsRentalClient = IsRentalClient()

                Dim curNote As CommonClasses.Note = CType(dgNotes.SelectedRows(0).Tag, CommonClasses.Note)
                Dim frm As New Notes.frmNote(curNote, False, NoteTypes.Toolbox, bIsRentalClient)
                frm.ShowDialog()

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(tsbViewNote_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(tsbViewNote_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' Public so other code can reach it. OpenNote_THREADSAFE and the grid's double-click both
    ''' route through this button's PerformClick, so every edit goes through EditNote_THREADSAFE.
    ''' </summary>
    Public Sub tsbEditNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditNote.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(tsbEditNote_Click), {GetType(Object), GetType(System.EventArgs)}), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            EditNote_THREADSAFE()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(tsbEditNote_Click), {GetType(Object), GetType(System.EventArgs)}), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(tsbEditNote_Click), {GetType(Object), GetType(System.EventArgs)}), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' Shows any failure text returned by DeleteNote_THREADSAFE under the brand name as title. An
    ''' empty message covers success, no selection and a declined confirmation alike.
    ''' </summary>
    Private Sub tsbDeleteNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeleteNote.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(tsbDeleteNote_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim erMsg As String = ""
            DeleteNote_THREADSAFE(erMsg)
            If erMsg <> "" Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(tsbDeleteNote_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(tsbDeleteNote_Click), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' A double-click edits the note only when a row is selected, and it goes through the Edit
    ''' button rather than calling EditNote_THREADSAFE directly.
    ''' </summary>
    Private Sub dgNotes_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(dgNotes_CellDoubleClick), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If dgNotes.SelectedRows.Count > 0 Then
                Me.tsbEditNote.PerformClick()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(dgNotes_CellDoubleClick), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(dgNotes_CellDoubleClick), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

    ''' <summary>
    ''' View, Edit and Delete are enabled exactly when at least one row is selected. Each of those
    ''' actions works on SelectedRows(0).
    ''' </summary>
    Private Sub dgNotes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgNotes.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmNotesToolbox).GetMethod(NameOf(dgNotes_SelectionChanged), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Notes", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.tsbViewNote.Enabled = dgNotes.SelectedRows.Count > 0
            Me.tsbEditNote.Enabled = dgNotes.SelectedRows.Count > 0
            Me.tsbDeleteNote.Enabled = dgNotes.SelectedRows.Count > 0
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmNotesToolbox).GetMethod(NameOf(dgNotes_SelectionChanged), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmNotesToolbox).GetMethod(NameOf(dgNotes_SelectionChanged), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {GetType(Object), GetType(System.EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Notes")
        End Try
    End Sub

#End Region

End Class
