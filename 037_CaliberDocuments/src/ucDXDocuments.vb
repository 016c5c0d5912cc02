' A user control that lists the documents attached to one item. Users can view, add, paste, drag
' in, edit, copy and mark documents for deletion, and the changes reach the database only when
' Save is called. LoadControl must run first: it stores the item context and the shared list, and
' a BackgroundWorker fills that list from the database if it arrived empty. The completion handler
' then binds the list to the grid and lays out the columns. Every edit works on the in-memory
' Document objects and their State, so the grid filter hides Deleted rows while Save later
' inserts, updates or deletes them. Downloaded files go under the settings path's Documents
' folder, pasted or dropped files are copied into its temp folder, and drops whose file names
' arrive late are polled on a timer.
Imports DevExpress.Data.Export
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils
Imports AlmeVo.xNullFunctions

Public Class ucDXDocuments

    ''' <summary>
    ''' Recreated on every LoadControl call; because the field is WithEvents, the Handles clauses
    ''' below attach to each new instance when it is assigned.
    ''' </summary>
    Private WithEvents _bwLoad As ComponentModel.BackgroundWorker

    ''' <summary>
    ''' The same list object the caller passed to LoadControl, so added documents and state changes
    ''' made here are visible through the caller's reference too; Deleted entries stay in it until
    ''' saved.
    ''' </summary>
    Private _Documents As New List(Of Document)
    ''' <summary>
    ''' When True, the New and Paste buttons, the Edit and Delete buttons and drag-enter acceptance
    ''' are all turned off.
    ''' </summary>
    Private _ReadOnly As Boolean = False
    ''' <summary>
    ''' Only passed on to frmEditDocument, and only when the item type is Client.
    ''' </summary>
    Private _ClientID As Integer
    ''' <summary>
    ''' Not used for any logic here; it is only handed back out through DisplayNote.
    ''' </summary>
    Private _SourceType As AlmeVo.Enums.NoteTypes

    ''' <summary>
    ''' An ID of 0 or less skips the database load; the value is also stamped onto every new
    ''' Document created by New, Paste or drop.
    ''' </summary>
    Private _ItemID As Integer
    Private _ItemType As AlmeVo.Enums.ObjectTypes
    Private _User As SharedObjects.Usr

    ''' <summary>
    ''' True from LoadControl until the grid is bound and laid out, so RowCountChanged does not
    ''' raise DocumentsChanged for the initial fill.
    ''' </summary>
    Private _Loading As Boolean = False

    ''' <summary>
    ''' Lets SetGridControlDataSource_THREADSAFE re-invoke itself on the grid's owning thread.
    ''' </summary>
    Delegate Sub DEL_SetGridControlDataSource(ByVal gc As DevExpress.XtraGrid.GridControl, ByVal datasource As Object)


    ''' <summary>
    ''' Raised by View for Repairs and HUD5Claim documents outside frmNote and frmVendorNotes,
    ''' passing the document's ItemID, this control's source type and the document ID.
    ''' </summary>
    Public Delegate Sub DisplayNoteEventHandler(ByVal NoteID As Integer, ByVal srcType As AlmeVo.Enums.NoteTypes, ByVal docId As Integer)
    Public Event DisplayNote As DisplayNoteEventHandler

    ''' <summary>
    ''' Raised whenever the grid's row count changes once loading has finished.
    ''' </summary>
    Public Delegate Sub DocumentsChangedEventHandler()
    Public Event DocumentsChanged As DocumentsChangedEventHandler

    ''' <summary>
    ''' Stores the context and enables New and Paste by the read-only flag, then starts the
    ''' background load. The grid is bound later in RunWorkerCompleted, so there are no rows yet
    ''' when this returns.
    ''' </summary>
    Public Sub LoadControl(ByRef docs As List(Of Document), ByVal clientId As Integer, ByVal itmType As AlmeVo.Enums.ObjectTypes, ByVal itmId As Integer, ByVal bReadOnly As Boolean, ByVal ntSourceType As Enums.NoteTypes, ByRef User As SharedObjects.Usr)

        _Loading = True

        _Documents = docs
        _ReadOnly = bReadOnly
        _ClientID = clientId

        _SourceType = ntSourceType

        _ItemID = itmId
        _ItemType = itmType
        _User = User

        tsbNew.Enabled = Not _ReadOnly
        tsbPaste.Enabled = Not _ReadOnly

        _bwLoad = New ComponentModel.BackgroundWorker

        _bwLoad.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Runs on a worker thread. A non-empty list from the caller is shown as is, and only an empty
    ''' or missing list triggers a database load.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _bwLoad.DoWork

        If _Documents Is Nothing Then _Documents = New List(Of Document)

        If _Documents.Count = 0 Then LoadDocuments()

    End Sub

    Private Sub bwLoad_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _bwLoad.RunWorkerCompleted
        ' Binds the shared list itself, so later Add, Remove and state changes appear after
        ' RefreshData without needing a rebind.
        Me.SetGridControlDataSource_THREADSAFE(gcMain, _Documents)

        Dim ColOrder As String() = {"DocTitle", "DocType", "DocSize", "UploadDateString", "AddedBy"}

        Dim centeredCols = {"DocSize", "UploadDateString"}

        For Each gc As GridColumn In Me.gvMain.Columns

            ' IndexOf gives each listed field its position, for example DocSize gives 2, and any
            ' unlisted field gives -1, which hides that column.
            gc.VisibleIndex = ColOrder.ToList.IndexOf(gc.FieldName)

            gc.Visible = ColOrder.Contains(gc.FieldName)

            gc.Caption = FixColumnHeader(gc.FieldName)

            ' Hidden columns are kept out of the customization form, so users cannot bring back
            ' Document's other fields.
            gc.OptionsColumn.ShowInCustomizationForm = gc.Visible

            If centeredCols.Contains(gc.FieldName) Then
                gc.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                gc.AppearanceCell.TextOptions.HAlignment = HorzAlignment.Center
            End If

            ' Caps the date column's width so best fit cannot widen it past 90 pixels.
            If gc.FieldName = "UploadDateString" Then
                gc.MaxWidth = 90
            End If

        Next

        ' The enum concatenates as its numeric value, forming a filter expression; deleted
        ' documents stay in the list for Save but vanish from the grid.
        Me.gvMain.ActiveFilterString = "State <> " & AlmeVo.Enums.ObjectStates.Deleted

        Me.gvMain.BestFitColumns()

        Me.gvMain.ClearSelection()

        ' Decides whether the columns stretch to fill the view or keep their best-fit widths.
        Me.AdjustColumnBestFit(gvMain)

        _Loading = False

    End Sub

    ''' <summary>
    ''' Replaces the list contents with rows from the LoadDocuments procedure for this item type and
    ''' ID. A failed SelectFill leaves the list empty and shows the user nothing.
    ''' </summary>
    Private Sub LoadDocuments()

        Dim ds As New DataSet

        Dim mno As String = ""

        Dim cmd As String = ""

        _Documents.Clear()

        If _ItemID > 0 Then

            ' Both arguments pass through iNull and are concatenated straight into the command
            ' text.
            cmd = "EXEC LoadDocuments " & AlmeVo.xNullFunctions.iNull(_ItemType, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(_ItemID, 1, True)

            If Common_Objects.Globals.DT.SelectFill(cmd, "D", ds, mno) Then

                For Each row As DataRow In ds.Tables("D").Rows

                    _Documents.Add(New Document(row))

                Next

            End If

        End If

    End Sub

    ''' <summary>
    ''' When called off the grid's thread, it calls itself again through Invoke, so the DataSource
    ''' assignment always runs on the thread that owns the grid.
    ''' </summary>
    Private Sub SetGridControlDataSource_THREADSAFE(ByVal gc As DevExpress.XtraGrid.GridControl, ByVal datasource As Object)
        If gc.InvokeRequired Then
            Dim MyDelegate As New DEL_SetGridControlDataSource(AddressOf SetGridControlDataSource_THREADSAFE)
            gc.Invoke(MyDelegate, New Object() {gc, datasource})
        Else
            gc.DataSource = datasource
        End If
    End Sub

    Private Sub gvMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.DoubleClick
        ' Negative row handles are not data rows, so a double-click elsewhere in the grid does
        ' nothing.
        If gvMain.FocusedRowHandle >= 0 Then tsbView.PerformClick()
    End Sub

    Private Sub gvMain_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        ' View needs only a focused data row; Edit and Delete also require the list not to be
        ' read-only.
        tsbView.Enabled = e.FocusedRowHandle >= 0
        tsbEdit.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
        tsbDelete.Enabled = e.FocusedRowHandle >= 0 And Not _ReadOnly
    End Sub

    Private Sub gvMain_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.RowCountChanged
        Dim ct As Integer = gvMain.RowCount
        ' For example, a count of 1 gives "1 document" and a count of 3 gives "3 documents".
        sbMain.Caption = ct & " document" & IIf(ct = 1, "", "s")
        If Not _Loading Then RaiseEvent DocumentsChanged()
    End Sub

    ''' <summary>
    ''' Saved documents are downloaded to a per-ID file and opened through Explorer. Unsaved
    ''' documents open from their original DocPath. Repairs and HUD5Claim documents outside the two
    ''' note forms raise DisplayNote instead.
    ''' </summary>
    Private Sub tsbView_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick

        If gvMain.FocusedRowHandle >= 0 Then

            Dim doc As Document = gvMain.GetRow(gvMain.FocusedRowHandle)

            Dim DocPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

            Dim errmsg As String = ""

            ' For ID 42 and extension pdf this gives DocPath followed by Documents\Doc_42.pdf.
            Dim Dest As String = DocPath & "Documents\Doc_" & doc.ID & "." & doc.Extension

            If System.IO.Directory.Exists(DocPath & "Documents") Then

                ' Clean up unused docs.

                Try

                    ' Empties the folder of earlier downloads before writing a new one. Each
                    ' failed delete, such as a file still open in another program, is ignored.
                    Dim dirInf As New System.IO.DirectoryInfo(AlmeVo.Globals.gUserSettingsPath & "Documents")

                    Dim FileList As New ArrayList

                    For Each fi As System.IO.FileInfo In dirInf.GetFiles

                        FileList.Add(fi.FullName)

                    Next

                    For Each filname As String In FileList

                        Try

                            System.IO.File.Delete(filname)

                        Catch ex As Exception

                        End Try


                    Next

                Catch ex As Exception

                End Try

            Else

                ' The first use creates the folder so the download below has somewhere to be
                ' written.
                System.IO.Directory.CreateDirectory(DocPath & "Documents")

            End If

            ' ID 0 marks a document added in this session and not yet saved, so its only content
            ' is the local file at DocPath.
            If doc.ID = 0 Then

                Dim DocFound As Boolean = True

                If doc.DocPath IsNot Nothing Then

                    If doc.DocPath IsNot "" Then

                        If System.IO.File.Exists(doc.DocPath) Then

                            ' Handing the path to Explorer opens it in the program associated with
                            ' the file; the quotes keep paths with spaces intact.
                            Shell("Explorer.exe " & Chr(34) & doc.DocPath & Chr(34), AppWinStyle.NormalFocus, False, -1)

                        Else

                            DocFound = False

                        End If

                    Else

                        DocFound = False

                    End If

                Else

                    DocFound = False

                End If

                If Not DocFound Then

                    MsgBox("The requested file can not be found on the hard drive, and has not yet been saved to the database. This file will now be removed from the list.", MsgBoxStyle.Exclamation, "Caliber")

                    ' The object is removed rather than marked Deleted, so Save never tries to
                    ' delete a record that was never stored.
                    _Documents.Remove(doc)

                    gvMain.RefreshData()

                    gvMain.BestFitColumns()


                End If

                Exit Sub

            End If

            If doc.ID > 0 Then

                ' And binds tighter than Or, so this reads: the type is neither Repairs nor
                ' HUD5Claim, or the top-level form is frmNote or frmVendorNotes. Only the
                ' remaining cases fall through to DisplayNote.
                If doc.ItemType <> Enums.ObjectTypes.Repairs And doc.ItemType <> Enums.ObjectTypes.HUD5Claim Or Me.TopLevelControl.Name = "frmNote" Or Me.TopLevelControl.Name = "frmVendorNotes" Then 'Made this change for task 673'

                    If System.IO.File.Exists(Dest) Then

                        Try
                            ' If the old copy is locked the delete fails and the name gets a _tmp
                            ' suffix instead, for example Doc_42_tmp.pdf.
                            System.IO.File.Delete(Dest)

                        Catch ex As Exception

                            Dest = Dest.Replace("." & doc.Extension, "_tmp." & doc.Extension)

                        End Try

                    End If

                    Dim myArray As Byte() = Nothing

                    Dim success As Boolean

                    ' Statements are read from the StatementBLOB column of the Statements table by
                    ' StatementID; every other type downloads through Document using the current
                    ' connection and user.
                    If doc.ItemType = Enums.ObjectTypes.Statement Then

                        success = Common_Objects.Globals.DT.DownloadObject(myArray, "Statements", "StatementID", "StatementBLOB", doc.ID, errmsg)

                    Else

                        success = doc.DownloadDocument(New CaliberData.ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, _User), myArray, errmsg)

                    End If

                    If success Then

                        Dim fstream As System.IO.FileStream = Nothing

                        Dim tstDest As String = Dest

                        Dim mstrDocDest As Integer = 1

                        ' Keeps trying until a file opens. If Doc_42.pdf is locked, Dest becomes
                        ' Doc_42_tmp.pdf and the next try is Doc_42(1)_tmp.pdf, then
                        ' Doc_42(2)_tmp.pdf. Dest only takes a name that actually opened. Only
                        ' IOException is retried; any other exception leaves the method.
                        While fstream Is Nothing

                            Try

                                fstream = New System.IO.FileStream(tstDest, System.IO.FileMode.Create)

                                Dest = tstDest

                            Catch ex As System.IO.IOException

                                If Not Dest.EndsWith("_tmp." & doc.Extension) Then Dest = Dest.Insert(Dest.LastIndexOf("."), "_tmp")

                                tstDest = Dest.Replace("_tmp." & doc.Extension, "(" & mstrDocDest.ToString & ")_tmp." & doc.Extension)

                                mstrDocDest = mstrDocDest + 1

                            End Try

                        End While

                        fstream.Write(myArray, 0, myArray.Length)

                        fstream.Close()

                        fstream.Dispose()

                        Shell("Explorer.exe " & Chr(34) & Dest & Chr(34), AppWinStyle.NormalFocus, False, -1)

                    Else

                        ' A failed download that reports no message shows nothing to the user.
                        If errmsg <> "" Then

                            MsgBox("An error occurred while opening this document.  The error was:  " & errmsg, MsgBoxStyle.Exclamation, "Document Error")

                        End If

                    End If

                Else

                    RaiseEvent DisplayNote(doc.ItemID, _SourceType, doc.ID)

                End If

            End If

        End If


    End Sub

    ''' <summary>
    ''' Adds one Added document for each chosen file, titled by the user. Each document keeps the
    ''' original file path; no file is copied or read here.
    ''' </summary>
    Private Sub tsbNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick

        ofd1.Multiselect = True

        If ofd1.ShowDialog() = DialogResult.OK Then

            For Each path As String In ofd1.FileNames

                ' The default title is the text after the last backslash. An empty answer, which
                ' InputBox also returns on Cancel, skips that file.
                Dim fn As String = InputBox("Please enter the Title of the document (" & path & ")", "Title of Document", path.Substring(path.LastIndexOf("\") + 1))

                If fn <> "" Then

                    Dim doc As New Document

                    doc.CreatedBy = _User.RefID
                    doc.AddedBy = _User.FirstName & " " & _User.LastName
                    doc.DocTitle = fn
                    doc.DocPath = path
                    ' GetExtension returns text such as .pdf, and the dot is trimmed so report.pdf
                    ' stores pdf.
                    doc.Extension = System.IO.Path.GetExtension(path).TrimStart("."c)
                    doc.State = Enums.ObjectStates.Added
                    doc.ItemID = _ItemID
                    doc.ItemType = _ItemType
                    doc.UploadDate = dNull(Nothing, 0, True)

                    _Documents.Add(doc)

                End If

            Next

            ' RefreshData makes the grid re-read the bound list; the resulting RowCountChanged
            ' raises DocumentsChanged.
            gvMain.RefreshData()

        End If


    End Sub


    ''' <summary>
    ''' Edits the focused document in frmEditDocument. Client-level lists pass the client ID and two
    ''' True flags; all other lists pass 0 and False.
    ''' </summary>
    Private Sub tsbEdit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick

        If gvMain.FocusedRowHandle >= 0 Then

            Dim doc As Document = gvMain.GetRow(gvMain.FocusedRowHandle)

            If doc.ItemType = Enums.ObjectTypes.Statement Then

                MsgBox("This statement cannot be edited.", MsgBoxStyle.Exclamation, "Statements are READ-ONLY")

                Exit Sub

            End If

            Dim f As frmEditDocument

            If _ItemType = AlmeVo.Enums.ObjectTypes.Client Then
                f = New frmEditDocument(_ClientID, True, True)
            Else
                f = New frmEditDocument(0, False, False)
            End If

            f.CurrentDoc = doc

            If f.ShowDialog = DialogResult.OK Then

                ' An Added document stays Added so Save still inserts it; only an unchanged
                ' document becomes Changed.
                If doc.State = Enums.ObjectStates.NoChange Then doc.State = Enums.ObjectStates.Changed

                gvMain.RefreshData()

            End If

        End If

    End Sub

    Private Sub tsbDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick

        If gvMain.FocusedRowHandle >= 0 Then

            Dim doc As Document = gvMain.GetRow(gvMain.FocusedRowHandle)

            ' Statements that are not deletable get their own message; every other non-deletable
            ' document gets the general one.
            If Not doc.IsDeletable Then

                If doc.ItemType = Enums.ObjectTypes.Statement Then

                    MsgBox("This statement is a delinquency-generated statement and cannot be deleted.", MsgBoxStyle.Exclamation, "Delinquency Statements are READ-ONLY")

                    Exit Sub

                End If

                MsgBox("This document cannot be deleted.", MsgBoxStyle.Exclamation, "Document is READ-ONLY")

                Exit Sub

            End If

            Dim ans As MsgBoxResult = MsgBox("Are you sure you want to delete this document?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete")

            If ans = MsgBoxResult.Yes Then

                ' This only marks the document. The record is deleted in Save, and the view filter
                ' hides it immediately.
                doc.State = Enums.ObjectStates.Deleted

                gvMain.RefreshData()

            End If


        End If


    End Sub

    ''' <summary>
    ''' Takes files from the clipboard. Virtual files (FileGroupDescriptor) arrive as names plus
    ''' memory streams, and ordinary files arrive as paths. Both are copied into the temp folder and
    ''' become Added documents.
    ''' </summary>
    Private Sub tsbPaste_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPaste.ItemClick
        Try
            Dim filenames() As String = Nothing
            Dim filestreams() As System.IO.MemoryStream = Nothing
            Dim isEmail = False
            Dim docs As IDataObject = Clipboard.GetDataObject()
            If docs Is Nothing Then
                Return
            End If

            ' Checked first, so a source that offers both kinds is read as streams.
            If docs.GetDataPresent("FileGroupDescriptorW") OrElse docs.GetDataPresent("FileGroupDescriptor") Then
                Dim outlookdataobj = New OutlookDataObject(docs)
                filenames = DirectCast(outlookdataobj.GetData("FileGroupDescriptorW"), String())
                filestreams = DirectCast(outlookdataobj.GetData("FileContents"), System.IO.MemoryStream())
                isEmail = True
            ElseIf docs.GetDataPresent("FileDrop") OrElse docs.GetDataPresent("FileNameW") OrElse docs.GetDataPresent("FileName") Then
                filenames = GetDroppedFileNames(docs)
                isEmail = False
            Else
                Return
            End If

            ' Virtual files need both names and streams; ordinary files need at least one name.
            If filenames Is Nothing OrElse filenames.Length = 0 OrElse (isEmail AndAlso filestreams Is Nothing) Then
                MsgBox("The copied item could not be read.  If you are pasting an email, try saving it to a folder first and pasting the saved file instead.", MsgBoxStyle.Exclamation, "File Paste Error")
                Return
            End If

            Dim basepath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

            If Not System.IO.Directory.Exists(basepath & "temp") Then System.IO.Directory.CreateDirectory(basepath & "temp")

            For i = 0 To filenames.Length - 1
                Dim fname As String = filenames(i)
                Dim ofname = fname
                If Not String.IsNullOrEmpty(fname) Then
                    ' GetFileName drops any directory part. The check below then skips a name
                    ' whose resolved directory is not exactly the temp folder, for example a bare
                    ' .. that resolves to the settings folder itself.
                    fname = System.IO.Path.GetFileName(fname)
                    Dim tmppath As String = basepath & "temp\" & fname
                    If String.IsNullOrEmpty(fname) OrElse Not String.Equals(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(tmppath)), System.IO.Path.GetFullPath(basepath & "temp"), StringComparison.OrdinalIgnoreCase) Then Continue For

                    Dim tmpfs As System.IO.MemoryStream = Nothing
                    If isEmail Then
                        ' Streams pair with names by index; a missing or null stream skips that
                        ' name.
                        If filestreams.Length > i Then tmpfs = filestreams(i)
                        If tmpfs Is Nothing Then Continue For
                    Else
                        ' Checks for the file up to 10 times, 250 ms apart (about 2.5 s); the wait
                        ' blocks the UI thread.
                        Dim trycount As Integer = 1
                        While trycount <= 10
                            If System.IO.File.Exists(ofname) Then
                                Exit While
                            End If
                            System.Threading.Thread.Sleep(250)
                            trycount += 1
                        End While
                        If System.IO.File.Exists(ofname) Then
                            ' ReadWrite sharing lets a file that another program holds open still
                            ' be read; the whole file is loaded into memory.
                            Dim stream As System.IO.FileStream = New System.IO.FileStream(ofname, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                            Dim data As Byte() = New Byte(stream.Length - 1) {}
                            stream.Read(data, 0, data.Length)
                            tmpfs = New System.IO.MemoryStream()
                            tmpfs.Write(data, 0, data.Length)
                            stream.Flush()
                            stream.Close()
                            stream.Dispose()
                        Else
                            MsgBox("The dropped file could not be found:  " & ofname, MsgBoxStyle.Exclamation, "File Drop Error")
                            ' Return ends the whole paste, so later names are not processed.
                            Return
                        End If
                    End If

                    Dim f As System.IO.FileStream
                    ' File.Create overwrites any earlier temp file of the same name, so two pasted
                    ' files with the same name end up at one temp path.
                    f = System.IO.File.Create(tmppath)
                    tmpfs.WriteTo(f)
                    f.Close()

                    Dim d As New Document
                    d.CreatedBy = _User.RefID
                    d.AddedBy = _User.FirstName & " " & _User.LastName
                    d.DocTitle = fname
                    ' DocPath now points at the temp copy rather than the source location.
                    d.DocPath = tmppath
                    d.Extension = System.IO.Path.GetExtension(fname).TrimStart("."c)
                    d.State = Enums.ObjectStates.Added
                    d.ItemID = _ItemID
                    d.ItemType = _ItemType
                    d.UploadDate = dNull(Nothing, 0, True)
                    _Documents.Add(d)
                End If
            Next

            gvMain.RefreshData()

        Catch ex As Exception
            MsgBox("An error occurred while trying to paste this file.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "File Paste Error")
        End Try
    End Sub


    Private Sub tsbShowWebDocs_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbShowWebDocs.ItemClick

    End Sub


    Private Sub ViewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewToolStripMenuItem.Click
        tsbView.PerformClick()
    End Sub

    Private Sub NewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewToolStripMenuItem.Click
        tsbNew.PerformClick()
    End Sub

    Private Sub EditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditToolStripMenuItem.Click
        tsbEdit.PerformClick()
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        tsbDelete.PerformClick()
    End Sub

    Private Sub PasteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteToolStripMenuItem.Click
        tsbPaste.PerformClick()
    End Sub

    ''' <summary>
    ''' Reads the drop the same way Paste reads the clipboard. When the file names are not ready yet
    ''' it defers instead of failing. The saving itself happens in SaveDroppedFiles.
    ''' </summary>
    Private Sub gcMain_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles gcMain.DragDrop
        Try

            Dim filenames() As String = Nothing

            Dim filestreams() As System.IO.MemoryStream = Nothing

            Dim isEmail = False

            If e.Data.GetDataPresent("FileGroupDescriptorW") OrElse e.Data.GetDataPresent("FileGroupDescriptor") Then
                Dim outlookdataobj = New OutlookDataObject(e.Data)
                filenames = DirectCast(outlookdataobj.GetData("FileGroupDescriptorW"), String())
                filestreams = DirectCast(outlookdataobj.GetData("FileContents"), System.IO.MemoryStream())
                isEmail = True
            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) OrElse e.Data.GetDataPresent("FileNameW") OrElse e.Data.GetDataPresent("FileName") Then
                filenames = GetDroppedFileNames(e.Data)
                If filenames Is Nothing Then
                    ' Data not yet available;
                    ' start an async fetch & retry later.
                    BeginDeferredDrop(e.Data)
                    Exit Sub
                End If
                isEmail = False
            Else
                Exit Sub
            End If

            SaveDroppedFiles(filenames, filestreams, isEmail, e.Data)

        Catch ex As Exception

            MsgBox("An error occurred while trying to save this file.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "File Drop Error")

        End Try
    End Sub

    ''' <summary>
    ''' The shared end of immediate and deferred drops: copies each stream or file into the temp
    ''' folder and adds an Added document. Unlike Paste, it also stores the bytes in Bin.
    ''' </summary>
    Private Sub SaveDroppedFiles(filenames() As String, filestreams() As System.IO.MemoryStream, isEmail As Boolean, sourceData As IDataObject)
        Try
            If filenames Is Nothing OrElse filenames.Length = 0 OrElse (isEmail AndAlso filestreams Is Nothing) Then
                Dim formatList As String = ""
                Try
                    ' Listing the offered formats is best effort; an error while getting them
                    ' leaves the list blank.
                    If sourceData IsNot Nothing Then formatList = String.Join(", ", sourceData.GetFormats())
                Catch
                End Try
                MsgBox("The dropped item could not be read.  If you are dragging an email, try saving it to a folder first and dropping the saved file instead." & vbCrLf & vbCrLf & "Technical details - formats offered by the source: " & formatList, MsgBoxStyle.Exclamation, "File Drop Error")
                Return
            End If

            Dim basepath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

            If Not System.IO.Directory.Exists(basepath & "temp") Then System.IO.Directory.CreateDirectory(basepath & "temp")

            For i = 0 To filenames.Length - 1
                Dim fname As String = filenames(i)
                Dim ofname = fname
                If Not String.IsNullOrEmpty(fname) Then
                    fname = System.IO.Path.GetFileName(fname)
                    Dim tmppath As String = basepath & "temp\" & fname
                    If String.IsNullOrEmpty(fname) OrElse Not String.Equals(System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(tmppath)), System.IO.Path.GetFullPath(basepath & "temp"), StringComparison.OrdinalIgnoreCase) Then Continue For

                    Dim tmpfs As System.IO.MemoryStream = Nothing
                    If isEmail Then
                        If filestreams.Length > i Then tmpfs = filestreams(i)
                        If tmpfs Is Nothing Then Continue For
                    Else
                        Dim trycount As Integer = 1
                        While trycount <= 10
                            If System.IO.File.Exists(ofname) Then
                                Exit While
                            End If
                            System.Threading.Thread.Sleep(250)
                            trycount += 1
                        End While
                        If System.IO.File.Exists(ofname) Then
                            Dim stream As System.IO.FileStream = New System.IO.FileStream(ofname, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite)
                            Dim data As Byte() = New Byte(stream.Length - 1) {}
                            stream.Read(data, 0, data.Length)
                            tmpfs = New System.IO.MemoryStream()
                            tmpfs.Write(data, 0, data.Length)
                            stream.Flush()
                            stream.Close()
                            stream.Dispose()
                        Else
                            MsgBox("The dropped file could not be found:  " & ofname, MsgBoxStyle.Exclamation, "File Drop Error")
                            Return
                        End If
                    End If

                    Dim f As System.IO.FileStream
                    f = System.IO.File.Create(tmppath)
                    tmpfs.WriteTo(f)
                    f.Close()

                    Dim d As New Document
                    Dim dr As New ControlsLib.DJDataGridViewRow
                    d.CreatedBy = _User.RefID
                    d.AddedBy = _User.FirstName & " " & _User.LastName
                    d.DocTitle = fname
                    d.DocPath = tmppath
                    ' Bin holds the same bytes that were just written to the temp copy.
                    d.Bin = tmpfs.ToArray()
                    d.Extension = System.IO.Path.GetExtension(fname).TrimStart("."c)
                    d.State = Enums.ObjectStates.Added
                    d.ItemID = _ItemID
                    d.ItemType = _ItemType
                    d.UploadDate = dNull(Nothing, 0, True)
                    _Documents.Add(d)
                End If
            Next

            gvMain.RefreshData()

        Catch ex As Exception
            MsgBox("An error occurred while trying to save this file.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "File Drop Error")
        End Try
    End Sub

    ''' <summary>
    ''' Without setting Effect the cursor shows no-drop and DragDrop does not fire, so read-only
    ''' lists never accept a drop.
    ''' </summary>
    Private Sub gcMain_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles gcMain.DragEnter
        If Not _ReadOnly Then
            If e.Data.GetDataPresent("FileGroupDescriptor") Or e.Data.GetDataPresent("FileGroupDescriptorW") Or e.Data.GetDataPresent("FileDrop") Then
                e.Effect = DragDropEffects.Copy
            End If
        End If
    End Sub

    ' The source application may not have finished populating the DataObject
    ' with its filename data when DragDrop fires, so GetData(FileDrop) can return Nothing.
    ' BeginDeferredDrop/PendingDropTimer_Tick then retry for up to ~10 s.

    Private Const IDD_PollIntervalMs As Integer = 250
    Private Const IDD_MaxPollAttempts As Integer = 40 ' 40 * 250 ms = 10 seconds

    ' Retrieves the drop file names from the given DataObject, retrying because some
    ' drop sources populate the data asynchronously.
    Private Function GetDroppedFileNames(ByVal data As IDataObject) As String()
        ' Formats are tried in the order FileDrop, FileNameW, FileName. A string array is returned
        ' as is and a single string is wrapped in one. Up to 10 tries 250 ms apart block the
        ' caller for about 2.5 s before returning Nothing.
        Dim attempt As Integer
        For attempt = 1 To 10
            Dim raw As Object = data.GetData(DataFormats.FileDrop)
            If raw Is Nothing Then raw = data.GetData("FileNameW")
            If raw Is Nothing Then raw = data.GetData("FileName")

            Dim names() As String = TryCast(raw, String())
            If names Is Nothing Then
                Dim oneName As String = TryCast(raw, String)
                If oneName IsNot Nothing Then names = New String() {oneName}
            End If

            If names IsNot Nothing Then Return names
            System.Threading.Thread.Sleep(IDD_PollIntervalMs)
        Next
        Return Nothing
    End Function

    ' State of a deferred drop that is polled until its data arrives.
    Private _pendingDropData As IDataObject
    ''' <summary>
    ''' Held only when the source reported async mode and StartOperation succeeded, so EndOperation
    ''' is only ever called on an operation that was started.
    ''' </summary>
    Private _pendingDropAsync As IDataObjectAsyncCapability
    Private _pendingDropTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Counts timer ticks for the current deferred drop; it is reset in BeginDeferredDrop.
    ''' </summary>
    Private _pendingDropAttempts As Integer

    ' IDataObjectAsyncCapability (COM IID 3d8b0590-f691-11d2-8ea9-006097df5bd4).
    <System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.Guid("3D8B0590-F691-11d2-8EA9-006097DF5BD4"), System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIUnknown)>
    Private Interface IDataObjectAsyncCapability
        ''' <summary>
        ''' ComImport interfaces are called by vtable slot, so these members must keep this order
        ''' and these signatures.
        ''' </summary>
        Sub SetAsyncMode(ByVal fDoOpAsync As Integer)
        Sub GetAsyncMode(ByRef pfIsOpAsync As Integer)
        Sub StartOperation(ByVal pbcReserved As System.IntPtr)
        Sub InOperation(ByRef pfInAsyncOp As Integer)
        Sub EndOperation(ByVal hResult As Integer, ByVal pbcReserved As System.IntPtr, ByVal dwEffects As UInteger)
    End Interface

    ''' <summary>
    ''' Keeps the data object and polls it from a WinForms timer, so DragDrop can return at once.
    ''' Tick runs on the UI thread, where SaveDroppedFiles can show message boxes and touch the
    ''' grid.
    ''' </summary>
    Private Sub BeginDeferredDrop(ByVal data As IDataObject)
        _pendingDropData = data
        _pendingDropAsync = GetAsyncCapability(data)
        _pendingDropAttempts = 0

        If _pendingDropAsync IsNot Nothing Then
            Try
                ' If StartOperation fails, the capability is cleared so FinishDeferredDrop skips
                ' EndOperation.
                _pendingDropAsync.StartOperation(System.IntPtr.Zero)
            Catch
                _pendingDropAsync = Nothing
            End Try
        End If

        _pendingDropTimer = New System.Windows.Forms.Timer
        _pendingDropTimer.Interval = IDD_PollIntervalMs
        AddHandler _pendingDropTimer.Tick, AddressOf PendingDropTimer_Tick
        _pendingDropTimer.Start()
    End Sub

    Private Sub PendingDropTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A disposed control ends the drop without saving anything or showing messages.
        If Me.IsDisposed Then
            FinishDeferredDrop(Nothing, False)
            Return
        End If

        _pendingDropAttempts += 1

        Dim names() As String = Nothing
        Try
            Dim raw As Object = _pendingDropData.GetData(DataFormats.FileDrop)
            If raw Is Nothing Then raw = _pendingDropData.GetData("FileNameW")
            If raw Is Nothing Then raw = _pendingDropData.GetData("FileName")

            Dim arr As String() = TryCast(raw, String())
            If arr IsNot Nothing Then
                names = arr
            Else
                Dim s As String = TryCast(raw, String)
                If s IsNot Nothing Then names = New String() {s}
            End If
        Catch
            ' A read error ends the drop with no names, which SaveDroppedFiles reports together
            ' with the source's formats.
            FinishDeferredDrop(Nothing, True)
            Return
        End Try

        ' Stops at the first names found or after 40 ticks (40 × 250 ms = 10 s). With no names,
        ' the user sees the could-not-read message.
        If names IsNot Nothing OrElse _pendingDropAttempts >= IDD_MaxPollAttempts Then
            FinishDeferredDrop(names, True)
        End If
    End Sub

    Private Sub FinishDeferredDrop(ByVal filenames() As String, ByVal showResult As Boolean)
        ' Captured before the field is cleared so SaveDroppedFiles can still list its formats.
        Dim data As IDataObject = _pendingDropData

        If _pendingDropTimer IsNot Nothing Then
            _pendingDropTimer.Stop()
            _pendingDropTimer.Dispose()
            _pendingDropTimer = Nothing
        End If

        If _pendingDropAsync IsNot Nothing Then
            Try
                ' 0 is S_OK and 1 is DROPEFFECT_COPY, reporting a completed copy to the source;
                ' errors from the source are ignored.
                _pendingDropAsync.EndOperation(0, System.IntPtr.Zero, 1UI)
            Catch
            End Try
            _pendingDropAsync = Nothing
        End If

        _pendingDropData = Nothing

        ' Deferred drops carry only file names, so streams are Nothing and isEmail is False.
        If showResult Then SaveDroppedFiles(filenames, Nothing, False, data)
    End Sub

    ' When the DataObject wraps a COM IDataObject, its innerData field chain
    ' may expose IDataObjectAsyncCapability.
    Private Function GetAsyncCapability(ByVal data As IDataObject) As IDataObjectAsyncCapability
        Try
            ' Reflection reads the non-public innerData field twice to reach the object beneath
            ' two layers. A missing field or a null value at either step returns Nothing, as does
            ' any exception.
            Dim fi As System.Reflection.FieldInfo = data.GetType().GetField("innerData", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If fi Is Nothing Then Return Nothing
            Dim wrapped = fi.GetValue(data)
            If wrapped Is Nothing Then Return Nothing

            Dim fi2 As System.Reflection.FieldInfo = wrapped.GetType().GetField("innerData", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If fi2 Is Nothing Then Return Nothing
            Dim did = TryCast(fi2.GetValue(wrapped), IDataObjectAsyncCapability)
            If did IsNot Nothing Then
                Dim current As Integer
                did.GetAsyncMode(current)
                ' Use the capability only when the source reports async mode.
                If current <> 0 Then
                    Return did
                End If
            End If
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Maps field names to grid captions, for example AddedBy becomes Uploaded By; unmapped names
    ''' come back unchanged.
    ''' </summary>
    Private Function FixColumnHeader(ByVal fn As String) As String
        Select Case fn
            Case "DocTitle"
                Return "Document Name"
            Case "DocType"
                Return "Type"
            Case "DocSize"
                Return "Size"
            Case "UploadDate", "UploadDateString"
                Return "Upload Date"
            Case "AddedBy"
                Return "Uploaded By"
            Case Else
                Return fn
        End Select
    End Function

    ''' <summary>
    ''' Writes pending changes for each document by its State: Added and Changed call Save, Deleted
    ''' calls Delete, and NoChange is skipped. Each call gets a new ConnectionParameters built with
    ''' the current user.
    ''' </summary>
    Public Sub Save()

        Dim errmsg As String = ""
        For Each d As Document In _Documents

            Select Case d.State

                Case Enums.ObjectStates.Added, Enums.ObjectStates.Changed

                    d.Save(New CaliberData.ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, _User), errmsg)

                Case Enums.ObjectStates.Deleted

                    d.Delete(New CaliberData.ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, _User), errmsg)

            End Select

        Next

    End Sub

    ''' <summary>
    ''' Sums each visible column's best width plus a pixel for the vertical line; for example, best
    ''' widths of 100, 80 and 90 with lines give 273. ColumnAutoWidth turns on only when the view is
    ''' wider than that; otherwise columns keep their widths and the view scrolls.
    ''' </summary>
    Private Sub AdjustColumnBestFit(ByRef view As DevExpress.XtraGrid.Views.Grid.GridView)

        Dim usedWidth As Integer = 0
        ' Only an explicit False skips the pixel per column; Default and True add it.
        Dim vertLinesWidth As Integer = If(view.OptionsView.ShowVerticalLines <> DefaultBoolean.False, 1, 0)

        For Each column As GridColumn In view.VisibleColumns
            usedWidth += column.GetBestWidth() + vertLinesWidth
        Next

        view.OptionsView.ColumnAutoWidth = view.ViewRect.Width > usedWidth
    End Sub

    ''' <summary>
    ''' Downloads the focused saved document the same way View does, then puts its file path on the
    ''' clipboard as a FileDrop so it can be pasted as a file. Unsaved documents (ID 0) do nothing,
    ''' and every exception is swallowed.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' DoEvents lets the wait cursor paint before the download blocks the UI thread.
            Application.DoEvents()

            Dim Doc As Document = Nothing
            Dim DocPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath

            If gvMain.FocusedRowHandle >= 0 Then

                Doc = gvMain.GetRow(gvMain.FocusedRowHandle)

                Dim Dest As String = DocPath & "Documents\Doc_" & Doc.ID & "." & Doc.Extension

                If System.IO.Directory.Exists(DocPath & "Documents") Then

                    ' Clean up unused docs.

                    Try

                        Dim dirInf As New System.IO.DirectoryInfo(AlmeVo.Globals.gUserSettingsPath & "Documents")

                        Dim FileList As New ArrayList

                        For Each fi As System.IO.FileInfo In dirInf.GetFiles

                            FileList.Add(fi.FullName)

                        Next

                        For Each filname As String In FileList

                            Try

                                System.IO.File.Delete(filname)

                            Catch ex As Exception

                            End Try


                        Next

                    Catch ex As Exception

                    End Try

                Else

                    System.IO.Directory.CreateDirectory(DocPath & "Documents")

                End If

                If Doc.ID > 0 Then

                    If System.IO.File.Exists(Dest) Then

                        Try
                            System.IO.File.Delete(Dest)

                        Catch ex As Exception

                            Dest = Dest.Replace("." & Doc.Extension, "_tmp." & Doc.Extension)

                        End Try

                    End If

                    Dim myArray As Byte() = Nothing

                    Dim errmsg As String = ""

                    Dim success As Boolean

                    If Doc.ItemType = Enums.ObjectTypes.Statement Then

                        success = Common_Objects.Globals.DT.DownloadObject(myArray, "Statements", "StatementID", "StatementBLOB", Doc.ID, errmsg)

                    Else

                        success = Doc.DownloadDocument(New CaliberData.ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, _User), myArray, errmsg)

                    End If

                    If success Then

                        Dim fstream As System.IO.FileStream = Nothing

                        Dim tstDest As String = Dest

                        Dim mstrDocDest As Integer = 1

                        While fstream Is Nothing

                            Try

                                fstream = New System.IO.FileStream(tstDest, System.IO.FileMode.Create)

                                Dest = tstDest

                            Catch ex As System.IO.IOException

                                If Not Dest.EndsWith("_tmp." & Doc.Extension) Then Dest = Dest.Insert(Dest.LastIndexOf("."), "_tmp")

                                tstDest = Dest.Replace("_tmp." & Doc.Extension, "(" & mstrDocDest.ToString & ")_tmp." & Doc.Extension)

                                mstrDocDest = mstrDocDest + 1

                            End Try

                        End While

                        fstream.Write(myArray, 0, myArray.Length)

                        fstream.Close()

                        fstream.Dispose()

                        Dim paths(0) As String

                        paths(0) = tstDest

                        ' True keeps the data on the clipboard after the application exits; the
                        ' path is the name that actually opened for writing.
                        Clipboard.SetDataObject(New DataObject(DataFormats.FileDrop, paths), True)

                    Else

                        Me.Cursor = Cursors.Default

                        Application.DoEvents()

                        If errmsg <> "" Then

                            MsgBox("An error occurred while accessing this document.  The error was:  " & errmsg, MsgBoxStyle.Exclamation, "Document Error")

                        End If

                    End If

                End If

            End If

        Catch ex As Exception

        End Try

        ' Reached on success, failure and swallowed exceptions alike, so the wait cursor is always
        ' restored.
        Me.Cursor = Cursors.Default

        Application.DoEvents()

    End Sub

End Class
