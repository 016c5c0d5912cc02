' Shows the documents filed under one business object (a client, unit, unit account, contact,
' inspection, AP invoice or vendor) in a grid, and lets the user add, view, copy, edit and delete
' them. LoadControl stores the user, the data access and the save option, then LoadDocuments
' starts a BackgroundWorker that fetches the documents and adds each row on the UI thread through
' the THREADSAFE helpers. When the load completes, the object becomes srcObject, which later
' additions, edits and note display use. New files come from the open dialog, drag and drop or the
' clipboard; dropped and pasted files are first copied to a temp folder. Each new file is marked
' Add and put in the object's Documents list, and edits and deletes change the document's State.
' The host reacts through the ForceSave, DocumentAdded, DocumentEdited, DocumentDeleted and
' DisplayNote events.
Imports ControlsLib.DataGridViewManager
Imports AlmeVo.Globals
Imports System.IO
Imports CommonClasses 'This assembly is created by the CommonClasses project
Imports ControlsLib.CColumns
Imports Common_Objects
Imports AlmeVo.xNullFunctions
Imports System.Threading
Imports ControlsLib
Imports AlmeVo.Enums
Imports AlmeVo
Imports StaticObjects.Classes
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices

''' <summary>
''' Each grid row's Tag is the Document it shows, and every handler reads the document back from the
''' selected row's Tag rather than from a separate list.
''' </summary>
Public Class ucDocuments
    INHERITS UserControl
    ''' <summary>
    ''' Backs ToolbarLocation; only the property setter moves the toolbar, so this Top default is
    ''' not applied to ToolStrip1 until the property is set.
    ''' </summary>
    Private mToolbarLocation As Locations = Locations.Top
    ''' <summary>
    ''' None hides the toolbar as well as undocking it; Top and Bottom show it docked on that edge.
    ''' </summary>
    Public Enum Locations
        Top
        Bottom
        None
    ' Names the 005 (Caliber) files use.
    Internal = 3
    End Enum
    ''' <summary>
    ''' A new worker is made for every load; because the field is WithEvents, assigning a new
    ''' instance hooks it to the Handles clauses for DoWork, ProgressChanged and RunWorkerCompleted.
    ''' </summary>
    Private WithEvents bwLoad As System.ComponentModel.BackgroundWorker
    Private mDS As DataSet
    Private arDel As New ArrayList
    Private arDocuments As New ArrayList
    Private bUseCaliberWeb2 As Boolean
    ''' <summary>
    ''' When True, every add, edit and delete raises ForceSave right after the change and before the
    ''' matching Document event.
    ''' </summary>
    Private bAlwaysForceSave As Boolean
    ''' <summary>
    ''' Set in the worker's Finally when its load ends, also on error, and cleared before a new
    ''' worker starts; LoadDocuments watches it to stop waiting on a cancelled worker.
    ''' </summary>
    Private mDocumentLoadRan As Boolean = False

    ''' <summary>
    ''' Data access for the loader and for downloading stored documents in View and Copy; with
    ''' Nothing here the loader adds no rows.
    ''' </summary>
    Private mDT As CaliberData.Data
    ''' <summary>
    ''' The object from the last completed load, set in RunWorkerCompleted; until then it is
    ''' Nothing, so Refresh does nothing and new documents are not filed under any item.
    ''' </summary>
    Private srcObject As Object
    Private _ViewOnly As Boolean = False

    ''' <summary>
    ''' Gives the web-documents button the first image in ImageList1; LoadControl sets the same
    ''' image again.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        tsbShowWebDocs.Image = ImageList1.Images(0)
        dgDocs.DisableColumnChanging = True
    End Sub

    ''' <summary>
    ''' COM interface that a drop source may expose for asynchronous data transfer. With
    ''' InterfaceIsIUnknown the method order here must match the native interface's vtable order, so
    ''' members may not be reordered or removed; only GetAsyncMode, StartOperation and EndOperation
    ''' are called.
    ''' </summary>
    <ComImport(), Guid("3D8B0590-F691-11d2-8EA9-006097DF5BD4"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)> _
    Private Interface IDataObjectAsyncCapability
        Sub SetAsyncMode(ByVal fDoOpAsync As Integer)
        Sub GetAsyncMode(ByRef pfIsOpAsync As Integer)
        Sub StartOperation(ByVal pbcReserved As IntPtr)
        Sub InOperation(ByRef pfInAsyncOp As Integer)
        Sub EndOperation(ByVal hResult As Integer, ByVal pbcReserved As IntPtr, ByVal dwEffects As UInteger)
    End Interface

    ''' <summary>
    ''' Setting the property docks and shows or hides the toolbar at once; getting it returns the
    ''' stored value only.
    ''' </summary>
    <Browsable(True), _
     Description("Specify the location of the toolbar as either Top (default) or Bottom.")> _
    Public Property ToolbarLocation() As Locations
        Get
            Return mToolbarLocation
        End Get
        Set(ByVal value As Locations)
            mToolbarLocation = value
            Select Case mToolbarLocation
                Case Locations.Top
                    ToolStrip1.Visible = True
                    ToolStrip1.Dock = DockStyle.Top
                Case Locations.Bottom
                    ToolStrip1.Visible = True
                    ToolStrip1.Dock = DockStyle.Bottom
                Case Locations.None
                    ToolStrip1.Dock = DockStyle.None
                    ToolStrip1.Visible = False
            End Select
            ' Moving the grid to the front of the z-order makes WinForms lay it out after the
            ' toolbar has taken its edge.
            dgDocs.BringToFront()
        End Set
    End Property
    ''' <summary>
    ''' Only stored: buttons and menu items read it the next time the grid selection changes or the
    ''' context menu opens, so setting it does not change the toolbar at once.
    ''' </summary>
    <Browsable(True), _
     Description("Make the control Read Only by disabling the menu controls.")> _
    Public Property ViewOnly() As Boolean
        Get
            Return _ViewOnly
        End Get
        Set(ByVal value As Boolean)
            _ViewOnly = value
        End Set
    End Property

    'Form level event for ucDocuments control
    Public Delegate Sub ForceSaveEventHandler(ByRef doc As Document)
    ''' <summary>
    ''' Raised with the document ByRef, so a handler can save it and hand back a replaced Document;
    ''' View and Copy raise it for an unsaved document and then find the row again by DocPath.
    ''' </summary>
    Public Event ForceSave As ForceSaveEventHandler
    Public Delegate Sub DisplayNoteEventHandler(NoteID As Integer, srcType As NoteTypes)
    ''' <summary>
    ''' Raised by View for a note document instead of opening a file, with the document's ItemID and
    ''' the note type of the shown object.
    ''' </summary>
    Public Event DisplayNote As DisplayNoteEventHandler
    Public Delegate Sub DocumentAddedEventHandler(ByRef doc As Document)
    ''' <summary>
    ''' Raised once per new document from the open dialog, a drop or a paste, after the row is added
    ''' and after ForceSave when bAlwaysForceSave is set; AddDocument raises nothing.
    ''' </summary>
    Public Event DocumentAdded As DocumentAddedEventHandler
    Public Delegate Sub DocumentEditedEventHandler(ByRef doc As Document)
    Public Event DocumentEdited As DocumentEditedEventHandler
    Public Delegate Sub DocumentDeletedEventHandler(ByRef doc As Document)
    ''' <summary>
    ''' Raised after the row is removed, with the document's State already set to Delete.
    ''' </summary>
    Public Event DocumentDeleted As DocumentDeletedEventHandler

#Region "THREADSAFE CODE"
    Public Sub ClearSelection()
        dgDocs.ClearSelection()
    End Sub
#End Region
    ''' <summary>
    ''' Applies the grid's settings on load; LoadControl applies them again after starting a load,
    ''' and RunWorkerCompleted does so once more after the columns change.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgDocs.SetProperties()
    End Sub
    ''' <summary>
    ''' Entry point for the host. The user goes to gUsr, which new documents read for CreatedBy and
    ''' AddedBy, and the data goes to mDT. A Nothing sender starts no load and keeps the current
    ''' rows.
    ''' </summary>
    Public Sub LoadControl(ByRef sender As Object, ByVal user As SharedObjects.Usr, ByRef data As CaliberData.Data, ByVal UsesCaliberWeb2 As Boolean, Optional ByVal AlwaysForceSave As Boolean = False)
        tsbShowWebDocs.Image = ImageList1.Images(0)
        gUsr = user
        mDT = data
        bUseCaliberWeb2 = UsesCaliberWeb2
        bAlwaysForceSave = AlwaysForceSave
        LoadDocuments(sender)
        dgDocs.SetProperties()
    End Sub

    ''' <summary>
    ''' Counts the grid's rows, which the worker adds one by one, so during a load the result can
    ''' still grow.
    ''' </summary>
    Public ReadOnly Property HasDocuments() As Boolean
        Get
            If dgDocs.AllRows.Count > 0 Then Return True
            Return False
        End Get
    End Property

    Public ReadOnly Property DocumentCount As Integer
        Get
            Return dgDocs.AllRows.Count
        End Get
    End Property

    ''' <summary>
    ''' Restarts the load for sender. A busy worker is asked to cancel, and the loop pumps messages
    ''' with DoEvents while it waits. This matters because the worker adds each row through a
    ''' synchronous Invoke on this thread and would otherwise never reach its Finally. Once
    ''' mDocumentLoadRan shows the old worker has ended, that worker is disposed and dropped, and
    ''' then the grid is cleared and a new worker started.
    ''' </summary>
    Private Sub LoadDocuments(sender As Object)
        If sender IsNot Nothing Then
            If bwLoad IsNot Nothing Then
                If bwLoad.IsBusy Then
                    If bwLoad.CancellationPending = False Then
                        bwLoad.CancelAsync()
                    End If
                    While bwLoad.CancellationPending
                        Application.DoEvents()
                        Threading.Thread.Sleep(1)
                        If mDocumentLoadRan Then
                            bwLoad.Dispose()
                            bwLoad = Nothing
                            Exit While
                        End If
                    End While
                End If
            End If
            ' Cleared before the new worker starts, so the wait above sees only the end of the
            ' worker that is running.
            mDocumentLoadRan = False
            ClearDGRows_THREADSAFE(dgDocs)
            ' The web column stays hidden while loading; RunWorkerCompleted decides whether to
            ' show it.
            SetDGColumnVisible_THREADSAFE(dgDocs, colWeb, False)
            ' Places the progress label over the grid using the grid's location and size, and
            ' shows it until the load completes; the Refresh below paints it at once.
            SetLabelProperties_THREADSAFE(lblProgress, GetDGLocation_THREADSAFE(dgDocs), GetDGSize_THREADSAFE(dgDocs), True)
            UpdateLabel_THREADSAFE(lblProgress)

            bwLoad = New System.ComponentModel.BackgroundWorker
            bwLoad.WorkerSupportsCancellation = True
            bwLoad.WorkerReportsProgress = True
            ' sender becomes e.Argument in DoWork and comes back as e.Result in
            ' RunWorkerCompleted.
            bwLoad.RunWorkerAsync(sender)
        End If
    End Sub
    Public Sub ClearDG()
        dgDocs.ClearDG()
    End Sub
    Private Sub bwLoad_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwLoad.ProgressChanged
    End Sub

    ''' <summary>
    ''' Runs on the worker: reads the documents filed under the object handed to RunWorkerAsync,
    ''' gives them to that object's Documents (so the object's Save writes what is changed here) and
    ''' adds a row for each. With Show Web Documents checked only the documents shown on the web are
    ''' listed. A cancelled load stops adding rows. The object goes on to RunWorkerCompleted, also
    ''' when the load fails.
    ''' </summary>
    Private Sub bwLoad_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork
        Dim obj As Object = e.Argument
        ' Set first, so RunWorkerCompleted receives the object even when the load below throws.
        e.Result = obj
        Dim itemType As ObjectTypes
        Dim itemID As Integer
        Try
            ' An object with an ID of 0 or less, or of a type GetDocumentItem does not know, loads
            ' no documents and leaves the grid empty.
            If mDT IsNot Nothing AndAlso GetDocumentItem(obj, itemType, itemID) AndAlso itemID > 0 Then
                Dim docs As List(Of Document) = CommonFunctions.GetDocuments(itemID, itemType, mDT)
                ' obj.Documents is late-bound; the list is refilled with every fetched document,
                ' replacing what it held, even when the web filter below hides some rows.
                Dim held As IList = TryCast(obj.Documents, IList)
                If held IsNot Nothing Then
                    held.Clear()
                    For Each doc As Document In docs
                        held.Add(doc)
                    Next
                End If
                For Each doc As Document In docs
                    ' Checked once per document, so a cancel ends the load at the next row and
                    ' keeps the rows already added.
                    If CType(sender, System.ComponentModel.BackgroundWorker).CancellationPending Then Exit For
                    If tsbShowWebDocs.Checked AndAlso Not doc.DisplayOnWeb Then Continue For
                    Dim dgr As New DJDataGridViewRow
                    dgr.Tag = doc
                    ' Cells in column order: title, type, size, the upload date (or the
                    ' placeholder when it is at or before dNull(Nothing)), added by, and the web
                    ' flag.
                    CreateDGRow_THREADSAFE(dgDocs, dgr, New Object() {doc.DocTitle, doc.DocType, doc.DocSize, IIf(doc.UploadDate <= dNull(Nothing), "<not uploaded yet>", doc.UploadDate), doc.AddedBy, doc.DisplayOnWeb})
                Next
            End If
        Catch ex As Exception
            ' A failed load leaves the grid empty; the message is shown on the control's thread.
            Invoke(Sub() MsgBox("The documents could not be loaded.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Document Error"))
        Finally
            mDocumentLoadRan = True
        End Try
    End Sub

    ''' <summary>
    ''' The item type and ID that documents of this object are filed under; False for an object the
    ''' control does not know.
    ''' </summary>
    Private Function GetDocumentItem(ByVal obj As Object, ByRef itemType As ObjectTypes, ByRef itemID As Integer) As Boolean
        ' The type tests run in this order and the first match wins; each branch reads that type's
        ' own ID property.
        If TypeOf obj Is Common_Objects.Client Then
            itemType = ObjectTypes.Client : itemID = CType(obj, Common_Objects.Client).ClientID
        ElseIf TypeOf obj Is Common_Objects.Unit Then
            itemType = ObjectTypes.Unit : itemID = CType(obj, Common_Objects.Unit).UnitID
        ElseIf TypeOf obj Is Common_Objects.UnitAccount Then
            itemType = ObjectTypes.UnitAccount : itemID = CType(obj, Common_Objects.UnitAccount).ID
        ElseIf TypeOf obj Is ClientContact Then
            itemType = ObjectTypes.ClientContact : itemID = CType(obj, ClientContact).ClientContactID
        ElseIf TypeOf obj Is Common_Objects.Inspection Then
            itemType = ObjectTypes.Inspection : itemID = CType(obj, Common_Objects.Inspection).InspectionID
        ElseIf TypeOf obj Is APClasses.Invoice Then
            itemType = ObjectTypes.Invoice : itemID = CType(obj, APClasses.Invoice).InvoiceID
        ElseIf TypeOf obj Is APClasses.Vendor Then
            itemType = ObjectTypes.Vendor : itemID = CType(obj, APClasses.Vendor).VendorID
        Else
            ' Any other type, Nothing included, gives False and leaves itemType and itemID as the
            ' caller had them.
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Files a new document under the object the control shows and adds it to that object's
    ''' Documents, so the object's Save writes it.
    ''' </summary>
    Private Sub SetDocProperties(ByVal doc As Document)
        Dim itemType As ObjectTypes
        Dim itemID As Integer
        ' While srcObject is still Nothing, before the first load completes, the document keeps
        ' its ItemType and ItemID and is not put in any list.
        If Not GetDocumentItem(srcObject, itemType, itemID) Then Exit Sub
        doc.ItemType = itemType
        doc.ItemID = itemID
        Dim held As IList = TryCast(srcObject.Documents, IList)
        ' Contains stops the same Document from being added twice when it is filed again.
        If held IsNot Nothing AndAlso Not held.Contains(doc) Then held.Add(doc)
    End Sub

    ''' <summary>
    ''' Shows a document the caller made for the given object (an invoice's generated PDF, a dropped
    ''' file) as a row, and holds it in the object's Documents once, so the object's Save writes it.
    ''' </summary>
    Public Sub AddDocument(ByVal doc As Document, ByVal owner As Object)
        ' Uses the owner passed in rather than srcObject, so it works before a load completes.
        ' Unlike the other add paths it sets no ItemType or ItemID, shows the stored DocSize and
        ' raises no events.
        Dim held As IList = TryCast(owner.Documents, IList)
        If held IsNot Nothing AndAlso Not held.Contains(doc) Then held.Add(doc)
        Dim dgr As New DJDataGridViewRow
        dgr.Tag = doc
        CreateDGRow_THREADSAFE(dgDocs, dgr, New Object() {doc.DocTitle, doc.DocType, doc.DocSize, IIf(doc.UploadDate <= dNull(Nothing), "<not uploaded yet>", doc.UploadDate), doc.AddedBy, doc.DisplayOnWeb})
    End Sub

    ''' <summary>
    ''' Runs on the control's thread after DoWork, whether the load was cancelled or not. It shows
    ''' every column except the web column, decides that column from the loaded object, hides the
    ''' progress label and makes the object srcObject. Refresh, new documents, Edit and note display
    ''' then use srcObject.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted
        Dim obj As Object = e.Result
        ' The web column starts hidden; only a client can show it below.
        dgDocs.SetColumnVisible(dgDocs.Columns.IndexOf(colWeb), False)
        For Each dgc As DataGridViewColumn In dgDocs.Columns
            If dgc Is colWeb Then
                ' For a client whose MainModule is CaliberFHA the web column is hidden, and for
                ' any other client it is shown; for objects that are not clients it stays hidden.
                If TypeOf obj Is Common_Objects.Client Then
                    If CType(obj, Common_Objects.Client).MainModule = CaliberMainModules.CaliberFHA Then
                        colWeb.Visible = False
                    Else
                        dgDocs.SetColumnVisible(dgDocs.Columns.IndexOf(colWeb), True)
                        dgc.Visible = True
                    End If
                End If
            Else
                dgc.Visible = True
            End If
        Next
        dgDocs.SetProperties()

        ' Applied last, after the loop and SetProperties, so for a client the column ends visible
        ' whatever the loop set.
        If TypeOf obj Is Common_Objects.Client Then
            colWeb.Visible = True
        End If
        SetLabelProperties_THREADSAFE(lblProgress, GetDGLocation_THREADSAFE(dgDocs), GetDGSize_THREADSAFE(dgDocs), False)
        ' Set last, once the grid is ready; e.Result is the object DoWork received.
        srcObject = obj
    End Sub

#Region "THREADSAFE CODE"
    'THREADSAFE DELEGATES
    Delegate Sub DEL_CreateDGRowThreadSafe(ByVal dg As DJDataGridView, ByRef dgr As DJDataGridViewRow, ByVal obj() As Object)
    ''' <summary>
    ''' Each delegate matches the signature of one helper below, so that helper can pass itself to
    ''' Invoke when it is called from the worker.
    ''' </summary>
    Delegate Sub DEL_ClearDGRowsThreadSafe(ByVal dg As DJDataGridView)
    Delegate Sub DEL_ClearDGSelectionThreadSafe(ByVal dg As DJDataGridView)
    Delegate Sub DEL_SetDGColumnVisibleThreadSafe(ByVal dg As DJDataGridView, ByVal dgc As DataGridViewColumn, ByVal vis As Boolean)
    Delegate Sub DEL_ToolStripButtonVisibleThreadSave(ByVal ts As DJToolStrip, ByVal tsb As ToolStripButton, ByVal vis As Boolean)
    Delegate Sub DEL_SetDGCellSelected(dg As DJDataGridView, rowIndex As Integer, colName As String)
    Delegate Function DEL_GetDGSize(ByVal dg As DJDataGridView) As Size
    Delegate Function DEL_GetDGLocation(ByVal dg As DJDataGridView) As Point
    Delegate Sub DEL_SetLabelProperties(ByVal lbl As DJProgressLabel, ByVal loc As Point, ByVal sz As Size, ByVal vis As Boolean)
    Delegate Sub DEL_UpdateLabel(ByVal lbl As DJProgressLabel)

    ''' <summary>
    ''' Every THREADSAFE helper follows one pattern. Off the control's thread it calls itself again
    ''' through Invoke, which blocks the caller until the UI thread has run it; on the UI thread it
    ''' does the work directly. This one fills dgr's cells from obj for grid dg.
    ''' </summary>
    Private Sub CreateDGRow_THREADSAFE(ByVal dg As DJDataGridView, ByRef dgr As DJDataGridViewRow, ByVal obj() As Object)
        If dg.InvokeRequired Then
            Dim del As New DEL_CreateDGRowThreadSafe(AddressOf CreateDGRow_THREADSAFE)
            Invoke(del, New Object() {dg, dgr, obj})
        Else
            dgr.CreateCells(dg, obj)
        End If
    End Sub
    ''' <summary>
    ''' Clears the grid before each load, so old rows do not mix with new ones.
    ''' </summary>
    Private Sub ClearDGRows_THREADSAFE(ByVal dg As DJDataGridView)
        If dg.InvokeRequired Then
            Dim del As New DEL_ClearDGRowsThreadSafe(AddressOf ClearDGRows_THREADSAFE)
            Invoke(del, New Object() {dg})
        Else
            dg.ClearDG()
        End If
    End Sub
    Private Sub ClearDGSelection_THREADSAFE(ByVal dg As DJDataGridView)
        If dg.InvokeRequired Then
            Dim del As New DEL_ClearDGSelectionThreadSafe(AddressOf ClearDGSelection_THREADSAFE)
            Invoke(del, New Object() {dg})
        Else
            dg.ClearSelection()
        End If

    End Sub
    ''' <summary>
    ''' Finds the column's index in the grid and lets the grid's own SetColumnVisible change it.
    ''' </summary>
    Private Sub SetDGColumnVisible_THREADSAFE(ByVal dg As DJDataGridView, ByVal dgc As DataGridViewColumn, ByVal vis As Boolean)
        If dg.InvokeRequired Then
            Dim del As New DEL_SetDGColumnVisibleThreadSafe(AddressOf SetDGColumnVisible_THREADSAFE)
            Invoke(del, New Object() {dg, dgc, vis})
        Else
            dg.SetColumnVisible(dg.Columns.IndexOf(dgc), vis)
        End If
    End Sub

    Private Sub SetTSBVisible_THREADSAFE(ByVal ts As DJToolStrip, ByVal tsb As ToolStripButton, ByVal vis As Boolean)
        If ts.InvokeRequired Then
            Dim del As New DEL_ToolStripButtonVisibleThreadSave(AddressOf SetTSBVisible_THREADSAFE)
            Invoke(del, New Object() {ts, tsb, vis})
        Else
            tsb.Visible = vis
        End If
    End Sub

    Private Sub SetDGCellSelected_THREADSAFE(dg As DJDataGridView, rowIndex As Integer, colName As String)
        If dg.InvokeRequired Then
            Dim del As New DEL_SetDGCellSelected(AddressOf SetDGCellSelected_THREADSAFE)
            Invoke(del, New Object() {dg, rowIndex, colName})
        Else
            dg.Rows(rowIndex).Cells(colName).Selected = True
        End If
    End Sub

    ''' <summary>
    ''' Returns the value Invoke passes back, unboxed to Size; together with GetDGLocation it lets
    ''' LoadDocuments size the progress label to the grid from any thread.
    ''' </summary>
    Private Function GetDGSize_THREADSAFE(ByVal dg As DJDataGridView) As Size
        If dg.InvokeRequired Then
            Dim del As New DEL_GetDGSize(AddressOf GetDGSize_THREADSAFE)
            Return CType(Invoke(del, New Object() {dg}), Size)
        Else
            Return dg.Size
        End If
    End Function

    Private Function GetDGLocation_THREADSAFE(ByVal dg As DJDataGridView) As Point
        If dg.InvokeRequired Then
            Dim del As New DEL_GetDGLocation(AddressOf GetDGLocation_THREADSAFE)
            Return CType(Invoke(del, New Object() {dg}), Point)
        Else
            Return dg.Location
        End If
    End Function

    ''' <summary>
    ''' The label is brought to the front only when it is shown, so it covers the grid during a
    ''' load.
    ''' </summary>
    Private Sub SetLabelProperties_THREADSAFE(ByVal lbl As DJProgressLabel, ByVal loc As Point, ByVal sz As Size, ByVal vis As Boolean)
        If lbl.InvokeRequired Then
            Dim del As New DEL_SetLabelProperties(AddressOf SetLabelProperties_THREADSAFE)
            Invoke(del, New Object() {lbl, loc, sz, vis})
        Else
            lbl.Location = loc
            lbl.Size = sz
            lbl.Visible = vis
            If vis = True Then
                lbl.BringToFront()
            End If
        End If
    End Sub
    Private Sub UpdateLabel_THREADSAFE(ByVal lbl As DJProgressLabel)
        If lbl.InvokeRequired Then
            Dim del As New DEL_UpdateLabel(AddressOf UpdateLabel_THREADSAFE)
            Invoke(del, New Object() {lbl})
        Else
            lbl.Refresh()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Accepts a drop only when the data offers attachment descriptors (ANSI or Unicode) or a file
    ''' list, and then only as a copy; for other data Effect is left unchanged.
    ''' </summary>
    Private Sub dgDocs_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgDocs.DragEnter
        If e.Data.GetDataPresent("FileGroupDescriptor") Or e.Data.GetDataPresent("FileGroupDescriptorW") Or e.Data.GetDataPresent("FileDrop") Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' On each pass tries FileDrop, then FileNameW, then FileName. A single String is wrapped in a
    ''' one-element array, and any other result counts as not ready. After the last try it returns
    ''' Nothing, which the callers treat as data that is not yet readable.
    ''' </summary>
    Private Function GetDroppedFileNames(data As IDataObject) As String()
        ' Outlook initiates file drags asynchronously.  During a drag-from-Outlook operation,
        ' the data.GetData("FileDrop") might not be found to be in the DataObject at this time
        ' and data.GetData("FileDrop") might return null.  To work reliably around this, try
        ' repeatedly until the data is available (timeout after ~2.5 seconds).
        For i As Integer = 1 To 10
            Dim fileDrop As Object = data.GetData(DataFormats.FileDrop)
            If fileDrop Is Nothing Then fileDrop = data.GetData("FileNameW")
            If fileDrop Is Nothing Then fileDrop = data.GetData("FileName")
            If TypeOf fileDrop Is String() Then Return CType(fileDrop, String())
            If TypeOf fileDrop Is String Then Return New String() {CType(fileDrop, String)}
            Thread.Sleep(250)
        Next
        Return Nothing
    End Function

    ' When the data isn't available immediately (e.g. Outlook drags), StartOperation and
    ' EndOperation tell the COM data object that the operation is under way.  Without this,
    ' if the target takes too long to retrieve the data the source object could refuse them!
    Private _pendingDropData As IDataObject
    ''' <summary>
    ''' Held only while the source has accepted StartOperation, so EndOperation is called only for
    ''' an operation that was started.
    ''' </summary>
    Private _pendingDropAsync As IDataObjectAsyncCapability
    Private _pendingDropTimer As System.Windows.Forms.Timer
    ''' <summary>
    ''' Counts the ticks since BeginDeferredDrop; at 40 the wait gives up and the drop is reported
    ''' as unreadable.
    ''' </summary>
    Private _pendingDropAttempts As Integer

    ' Begins an asynchronous wait for file drop data: tells Outlook we are "in operation",
    ' then polls for the data every 250ms up to ~10 seconds without blocking the UI thread.
    Private Sub BeginDeferredDrop(data As IDataObject)
        ' Keeps the IDataObject so each tick can ask it again, and so its format list can be shown
        ' if the data never arrives.
        _pendingDropData = data
        _pendingDropAsync = GetAsyncCapability(data)
        _pendingDropAttempts = 0
        If _pendingDropAsync IsNot Nothing Then
            Try
                _pendingDropAsync.StartOperation(IntPtr.Zero)
            Catch
                ' A source that refuses StartOperation is still polled, but without the async
                ' interface.
                _pendingDropAsync = Nothing
            End Try
        End If
        ' A Windows Forms timer raises Tick on the UI thread, so the polling and the later save
        ' run there without Invoke, after the drop handler has already returned.
        _pendingDropTimer = New System.Windows.Forms.Timer()
        _pendingDropTimer.Interval = 250
        AddHandler _pendingDropTimer.Tick, AddressOf PendingDropTimer_Tick
        _pendingDropTimer.Start()
    End Sub

    ''' <summary>
    ''' Each tick asks for the names again in the same format order as GetDroppedFileNames.
    ''' </summary>
    Private Sub PendingDropTimer_Tick(sender As Object, e As EventArgs)
        ' If the control was disposed while waiting, the operation ends without saving or showing
        ' anything.
        If Me.IsDisposed Then
            FinishDeferredDrop(Nothing, False)
            Return
        End If

        _pendingDropAttempts += 1
        Dim filenames As String() = Nothing
        Try
            Dim fileDrop As Object = _pendingDropData.GetData(DataFormats.FileDrop)
            If fileDrop Is Nothing Then fileDrop = _pendingDropData.GetData("FileNameW")
            If fileDrop Is Nothing Then fileDrop = _pendingDropData.GetData("FileName")

            If TypeOf fileDrop Is String() Then
                filenames = CType(fileDrop, String())
            ElseIf TypeOf fileDrop Is String Then
                filenames = New String() {CType(fileDrop, String)}
            End If
        Catch
            ' A source that throws while being read ends the wait at once, and SaveDroppedFiles
            ' then reports the drop as unreadable because the names are Nothing.
            FinishDeferredDrop(Nothing, True)
            Return
        End Try

        ' Data is ready: process it.  If we've exhausted our retries and still have nothing,
        ' pass the (null) result so SaveDroppedFiles can show the "could not be read" message.
        If filenames IsNot Nothing OrElse _pendingDropAttempts >= 40 Then
            FinishDeferredDrop(filenames, True)
        End If
    End Sub

    ' Cleans up the pending-drop timer and async state; processes the drop if showResult is True.
    Private Sub FinishDeferredDrop(filenames As String(), showResult As Boolean)
        ' Taken before the fields are cleared, so SaveDroppedFiles can still list the formats the
        ' source offered.
        Dim data As IDataObject = _pendingDropData
        If _pendingDropTimer IsNot Nothing Then
            ' Stopped and disposed first, so no further tick runs during the save below, which can
            ' show message boxes.
            _pendingDropTimer.Stop()
            _pendingDropTimer.Dispose()
            _pendingDropTimer = Nothing
        End If
        If _pendingDropAsync IsNot Nothing Then
            Try
                ' Reports success (0) with effect 1, the value of DragDropEffects.Copy that
                ' DragEnter offers; errors from the source are ignored because the wait is over
                ' either way.
                _pendingDropAsync.EndOperation(0, IntPtr.Zero, 1)
            Catch
            End Try
            _pendingDropAsync = Nothing
        End If
        _pendingDropData = Nothing
        If showResult Then
            ' A deferred drop is always treated as file paths, never as attachments, so no streams
            ' are passed.
            SaveDroppedFiles(filenames, Nothing, False, data)
        End If
    End Sub

    ' Retrieves the IDataObjectAsyncCapability interface from the underlying COM data object,
    ' which is wrapped by OleDataObject as "innerData" of a ComDataObject that itself wraps the
    ' real source data object (e.g. Outlook's IDataObject).
    Private Function GetAsyncCapability(data As IDataObject) As IDataObjectAsyncCapability
        ' Reaches two private innerData fields by reflection: first that of the Windows Forms data
        ' object, then that of the object it holds. A missing field, a Nothing value or any
        ' exception gives Nothing, and the caller then polls without the COM interface.
        Try
            Dim innerInnerField As FieldInfo = data.[GetType]().GetField("innerData", BindingFlags.NonPublic Or BindingFlags.Instance)
            If innerInnerField Is Nothing Then Return Nothing
            Dim comDataObject As Object = innerInnerField.GetValue(data)
            If comDataObject Is Nothing Then Return Nothing

            Dim comInnerField As FieldInfo = comDataObject.[GetType]().GetField("innerData", BindingFlags.NonPublic Or BindingFlags.Instance)
            If comInnerField Is Nothing Then Return Nothing
            Dim sourceDataObject As IDataObjectAsyncCapability = TryCast(comInnerField.GetValue(comDataObject), IDataObjectAsyncCapability)

            If sourceDataObject IsNot Nothing Then
                Dim asyncMode As Integer = 0
                ' The interface is used only when the source reports that async mode is on; a
                ' source in synchronous mode gets no StartOperation.
                sourceDataObject.GetAsyncMode(asyncMode)
                If asyncMode <> 0 Then
                    Return sourceDataObject
                End If
            End If
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Descriptor formats are tested first because an attachment has no file on disk: its names and
    ''' contents come from OutlookDataObject. Otherwise the names are read as paths, and when they
    ''' are not ready the drop moves to the timer and this handler returns at once.
    ''' </summary>
    Private Sub dgDocs_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgDocs.DragDrop
        Try
            Dim filenames As String() = Nothing
            Dim filestreams As MemoryStream() = Nothing
            Dim isEmail As Boolean = False
            If e.Data.GetDataPresent("FileGroupDescriptorW") OrElse e.Data.GetDataPresent("FileGroupDescriptor") Then
                ' We're dragging from an email.  Process the drag & drop data accordingly.
                Dim outlookDropData As New OutlookDataObject(e.Data)
                ' Names and streams are matched by index in SaveDroppedFiles, so stream n belongs
                ' to name n.
                filenames = CType(outlookDropData.GetData("FileGroupDescriptorW"), String())
                filestreams = CType(outlookDropData.GetData("FileContents"), MemoryStream())
                isEmail = True
            ElseIf e.Data.GetDataPresent("FileDrop") OrElse e.Data.GetDataPresent("FileNameW") OrElse e.Data.GetDataPresent("FileName") Then
                ' We're dragging from Outlook (or another source listed in the file drop) asynchronously.
                ' Retrieve the dropped file names (and wait if we need to) now so we can avoid re-
                ' entrance into the Drop event (if we were to try again for the data in the event that it's
                ' not available at this time and it is available down the line, messy messy).
                filenames = GetDroppedFileNames(e.Data)
                If filenames Is Nothing Then
                    ' The data was not available immediately.  Tell the source object that we are going
                    ' to start an asynchronous operation (otherwise it may refuse to give us the data), then
                    ' poll for the data on a timer so that the UI is not blocked while waiting.
                    BeginDeferredDrop(e.Data)
                    Return
                End If
                isEmail = False
            Else
                ' Data in none of the accepted formats is ignored without a message.
                Return
            End If
            SaveDroppedFiles(filenames, filestreams, isEmail, e.Data)
        Catch ex As Exception
            MsgBox("An error occurred while trying to save this file.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "File Drop Error")
        End Try
    End Sub

    ' Saves newly-dropped files to the temp folder, creates Document objects,
    ' adds them to the grid, and raises the appropriate events.
    Private Sub SaveDroppedFiles(filenames As String(), filestreams As MemoryStream(), isEmail As Boolean, sourceData As IDataObject)
        Try
            ' Covers the case where there is nothing to save: no names, an empty list, or
            ' attachment names without contents. The message lists the source's formats, which are
            ' read inside their own Try so that a failing source still gets the message.
            If filenames Is Nothing OrElse filenames.Length = 0 OrElse (isEmail AndAlso filestreams Is Nothing) Then
                Dim formatList As String = ""
                Try
                    If sourceData IsNot Nothing Then
                        formatList = String.Join(", ", sourceData.GetFormats())
                    End If
                Catch
                End Try
                MsgBox("The dropped item could not be read.  If you are dragging an email, try saving it to a folder first and dropping the saved file instead." & vbCrLf & vbCrLf & "Technical details - formats offered by the source: " & formatList, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "File Drop Error")
                Return
            End If

            ' The temp folder is the settings path with "temp" appended directly, so the path has
            ' to end with a separator: for "C:\Settings\" the copies go to "C:\Settings\temp\".
            Dim strUserSettingsPath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
            If Not Directory.Exists(strUserSettingsPath & "temp") Then
                Directory.CreateDirectory(strUserSettingsPath & "temp")
            End If

            For filenameIndex = 0 To filenames.Length - 1
                Dim filename As String = filenames(filenameIndex)
                Dim source As String = filename
                ' Empty names are skipped without a message.
                If Not String.IsNullOrEmpty(filename) Then
                    If filename.Contains("\") OrElse filename.Contains("/") Then
                        ' Keeps only the text after the last slash or backslash:
                        ' "C:\In\report.pdf" becomes "report.pdf", which is both the title and the
                        ' temp file name.
                        filename = filename.Substring(filename.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
                    End If
                    ' Make a temp copy of the dropped file in the Caliber temporary files folder.
                    Dim tempName As String = strUserSettingsPath & "temp\" & filename
                    Dim ms As MemoryStream = Nothing

                    If isEmail Then
                        ' An attachment with no stream at its index, or with a Nothing stream, is
                        ' skipped and the next name is tried.
                        If filestreams.Length > filenameIndex Then
                            ms = filestreams(filenameIndex)
                        End If
                        If ms Is Nothing Then
                            Continue For
                        End If
                    Else
                        ' Wait for the temp file to be accessible if necessary
                        For iter = 1 To 10
                            ' Polls up to 10 times at 250 ms, about 2.5 seconds in all, for the
                            ' source file to appear before reading it.
                            If File.Exists(source) Then
                                Exit For
                            End If
                            Thread.Sleep(250)
                        Next
                        Dim buffer As Byte()
                        If File.Exists(source) Then
                            ' This opens for reading only, so a read-only file or one another
                            ' program holds open can be added. If the source cannot be opened, the
                            ' exception ends the whole batch in the Catch, and files already added
                            ' stay in the grid.
                            Dim docRead As New FileStream(source, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                            ' For a 1200-byte file, ReDim buffer(1199) gives 1200 slots; an empty
                            ' file gives buffer(-1), which is an empty array, and so an empty
                            ' copy.
                            ReDim buffer(docRead.Length - 1)
                            docRead.Read(buffer, 0, buffer.Length)
                            ms = New MemoryStream
                            ms.Write(buffer, 0, buffer.Length)
                            docRead.Flush()
                            docRead.Close()
                            docRead.Dispose()
                        Else
                            MsgBox("The dropped file could not be found:  " & source, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "File Drop Error")
                            ' A missing file stops the whole batch: the files before it are
                            ' already in the grid, and the files after it are not processed.
                            Return
                        End If
                    End If
                    ' File.Create replaces any earlier temp file of the same name, so two dropped
                    ' files with the same name share one temp path, which holds the later content.
                    Dim objOut As FileStream = System.IO.File.Create(tempName)
                    ms.WriteTo(objOut)
                    objOut.Close()

                    Dim doc As New Document

                    Dim lv As New DJDataGridViewRow
                    doc.CreatedBy = gUsr.RefID
                    doc.AddedBy = gUsr.FirstName & " " & gUsr.LastName

                    doc.DocTitle = filename
                    ' DocPath points at the temp copy rather than the source, so the source may be
                    ' moved or deleted after the drop.
                    doc.DocPath = tempName
                    ' The extension is the text after the last dot, so "report.pdf" gives "pdf".
                    ' With no dot it is empty: "README" gives "".
                    doc.Extension = Path.GetExtension(filename).TrimStart("."c)
                    ' Add marks the document as new for whatever saves the object's Documents.
                    doc.State = ObjectStates.Add
                    ' Files the document under srcObject and puts it in srcObject's Documents
                    ' before the row is added and the events are raised.
                    SetDocProperties(doc)
                    lv.Tag = doc
                    ' The size cell is left blank for a new document, and no web-flag value is
                    ' given; the upload date shows the placeholder unless UploadDate is after
                    ' dNull(Nothing).
                    lv.CreateCells(dgDocs, New Object() {doc.DocTitle, doc.DocType, "", IIf(doc.UploadDate <= dNull(Nothing), "<not uploaded yet>", doc.UploadDate), doc.AddedBy})
                    dgDocs.Rows.Add(lv)
                    ' ForceSave handlers run before DocumentAdded handlers, the same order as in
                    ' the other add paths.
                    If bAlwaysForceSave Then
                        RaiseEvent ForceSave(doc)
                    End If
                    RaiseEvent DocumentAdded(doc)
                End If
            Next
        Catch ex As Exception
            MsgBox("An error occurred while trying to save this file.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "File Drop Error")
        End Try
    End Sub

    ''' <summary>
    ''' Recomputed on each selection change. View needs a selected row, and Edit and Delete also
    ''' need ViewOnly off; New and Paste depend on ViewOnly alone. Leaving the grid turns Paste off
    ''' again.
    ''' </summary>
    Private Sub dgDocs_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgDocs.SelectionChanged
        tsbView.Enabled = dgDocs.SelectedRows.Count > 0
        tsbEdit.Enabled = (Not ViewOnly) AndAlso dgDocs.SelectedRows.Count > 0
        tsbDelete.Enabled = (Not ViewOnly) AndAlso dgDocs.SelectedRows.Count > 0
        tsbNew.Enabled = (Not ViewOnly)
        tsbPaste.Enabled = (Not ViewOnly)
    End Sub

    ''' <summary>
    ''' Each chosen file gets a title through an InputBox whose default is the name after the last
    ''' backslash. An empty title, which is also what Cancel returns, skips that file only. Unlike
    ''' drop and paste, DocPath keeps the original path and no temp copy is made.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNew.Click, NewToolStripMenuItem.Click
        ofd1.Multiselect = True
        If ofd1.ShowDialog = Windows.Forms.DialogResult.OK Then
            For Each filename As String In ofd1.FileNames
                Dim title As String = InputBox("Please enter the Title of the document (" & filename & ")", "Title of Document", filename.Substring(filename.LastIndexOf("\") + 1))
                If title <> "" Then
                    Dim doc As New Document
                    Dim lv As New DJDataGridViewRow
                    doc.CreatedBy = gUsr.RefID
                    doc.AddedBy = gUsr.FirstName & " " & gUsr.LastName

                    doc.DocTitle = title
                    doc.DocPath = filename
                    doc.Extension = Path.GetExtension(filename).TrimStart("."c)
                    doc.State = ObjectStates.Add
                    SetDocProperties(doc)
                    lv.Tag = doc
                    lv.CreateCells(dgDocs, New Object() {doc.DocTitle, doc.DocType, "", IIf(doc.UploadDate <= dNull(Nothing), "<not uploaded yet>", doc.UploadDate), doc.AddedBy})
                    dgDocs.Rows.Add(lv)
                    If bAlwaysForceSave Then
                        RaiseEvent ForceSave(doc)
                    End If
                    RaiseEvent DocumentAdded(doc)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Also runs on a grid double-click. A saved document (ID above 0) is downloaded into the
    ''' settings Documents folder and opened with its associated program. A note document is shown
    ''' through DisplayNote instead, unless this control sits on one of the note forms. An unsaved
    ''' document can first be saved through ForceSave.
    ''' </summary>
    Private Sub tsbView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbView.Click, ViewToolStripMenuItem.Click, dgDocs.DoubleClick
        If dgDocs.SelectedRows.Count > 0 Then
            'Copy the file to the TEMP directory and open it.

            Dim mDoc As Document = CType(dgDocs.SelectedRows(0).Tag, Document)
            Dim destPath As String
            Dim strUserSettingsPath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
            ' For ID 42 and extension pdf, the target is the settings path followed by
            ' "Documents\Doc_42.pdf".
            destPath = strUserSettingsPath & "Documents\Doc_" & mDoc.ID & "." & mDoc.Extension
            If Not Directory.Exists(strUserSettingsPath & "Documents") Then
                Directory.CreateDirectory(strUserSettingsPath & "Documents")
            Else  'delete all files in Folder as a cleanup function when folder is present.  (Folder is created if it does not exist.)
                Try
                    Dim arrFilenames As New ArrayList
                    Dim FI As FileInfo
                    For Each FI In New DirectoryInfo(gUserSettingsPath & "Documents").GetFiles()
                        arrFilenames.Add(FI.FullName)
                    Next

                    For Each strFilename As String In arrFilenames
                        Try
                            File.Delete(strFilename)
                        Catch ex As Exception
                            'Dont do anything, except continue to delete next file.
                        End Try
                    Next
                Catch ex As Exception
                    'catch and ignore
                End Try

            End If

            If mDoc.ID > 0 Then
                ' And binds tighter than Or, so the file is downloaded when the type is neither
                ' AcctNote nor UnitNote, or when the top-level form is named frmNote or
                ' frmVendorNotes; any other note goes to DisplayNote.
                If mDoc.ItemType <> ObjectTypes.AcctNote And mDoc.ItemType <> ObjectTypes.UnitNote Or Me.TopLevelControl.Name = "frmNote" Or Me.TopLevelControl.Name = "frmVendorNotes" Then
                    If File.Exists(destPath) Then
                        Try
                            File.Delete(destPath)
                        Catch ex As Exception
                            'Somehow a file has the lock on the destination file.  We will
                            'Try to save the temp file with a temp extension so we can
                            'at least open it up in the necessary program for viewing.
                            destPath = destPath.Replace("." & mDoc.Extension, "_tmp." & mDoc.Extension)
                        End Try

                    End If
                    Dim ba As Byte() = Nothing
                    Dim strError As String = ""

                    'LoadVariables
                    Dim bSuccess As Boolean = True
                    ' Statements are stored in their own table and column, so the download source
                    ' depends on ItemType; both use the document's ID as the key.
                    If mDoc.ItemType = ObjectTypes.Statement Then
                        bSuccess = mDT.DownloadObject(ba, "Statements", "StatementID", "StatementBLOB", mDoc.ID, strError)
                    Else
                        bSuccess = mDT.DownloadObject(ba, "Documents", "DocumentID", "DocBLOB", mDoc.ID, strError)
                    End If

                    If bSuccess = True Then
                        ' Make a temp copy of the document
                        ' Using Temp Directory for delete limitations on certain objects in odd instances.
                        Dim s As FileStream = Nothing
                        Dim extension As Integer = 1
                        Dim docNameWithExtension As String = ""
                        ' Retries until a stream opens. Each IOException adds "_tmp" once and then
                        ' puts a counter before it: Doc_42.pdf becomes Doc_42(1)_tmp.pdf, then
                        ' Doc_42(1)(2)_tmp.pdf. Other exception types are not caught here.
                        While s Is Nothing
                            Try
                                s = New FileStream(destPath, FileMode.Create)
                                docNameWithExtension = destPath
                            Catch ex As IOException
                                'Try writing our extension onto the end of the file.
                                If Not destPath.EndsWith("_tmp." & mDoc.Extension) Then destPath = destPath.Insert(destPath.LastIndexOf("."), "_tmp")
                                destPath = destPath.Replace("_tmp." & mDoc.Extension, "(" & extension.ToString & ")_tmp." & mDoc.Extension)
                                extension = extension + 1
                            End Try
                        End While
                            s.Write(ba, 0, ba.Length)
                            s.Close()
                            s.Dispose()

                            ' Explorer opens the file with the program Windows associates with its
                            ' extension; the file stays in the folder until the next View or Copy
                            ' clears it.
                            Shell("Explorer.exe """ & destPath & """", vbNormalFocus)
                    Else
                        ' A failed download with no error text shows nothing.
                        If strError <> "" Then
                            MsgBox("An error occurred while opening this document.  The error was:  " & strError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Document Error")
                        End If
                    End If
                Else
                    ' NoteTypes.None is sent when srcObject matches none of these types, Nothing
                    ' included; an inspection raises no event at all.
                    Dim srcType As NoteTypes = NoteTypes.None
                    If TypeOf srcObject Is Common_Objects.Client Then
                        srcType = NoteTypes.Client
                    ElseIf TypeOf srcObject Is Common_Objects.Unit Then
                        srcType = NoteTypes.RFUnit
                    ElseIf TypeOf srcObject Is Common_Objects.UnitAccount Then
                        srcType = NoteTypes.UnitAccount
                    ElseIf TypeOf srcObject Is ClientContact Then
                        srcType = NoteTypes.ClientContacts
                    ElseIf TypeOf srcObject Is Common_Objects.Inspection Then
                        Exit Sub
                    ElseIf TypeOf srcObject Is APClasses.Invoice Then
                        srcType = NoteTypes.APInvoice
                    ElseIf TypeOf srcObject Is APClasses.Vendor Then
                        srcType = NoteTypes.APVendor
                    End If
                    RaiseEvent DisplayNote(mDoc.ItemID, srcType)
                End If
            Else
                If MsgBox("You must save this record before you can view a document." & vbCrLf & vbCrLf &
               "Would you like to save now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Save") = MsgBoxResult.Yes Then
                    ' DocPath is kept before ForceSave because the handler may replace mDoc. The
                    ' row is then found again by that path, selected, and View run once more,
                    ' which repeats the prompt if the document still has no ID.
                    Dim DocPath As String = mDoc.DocPath
                    RaiseEvent ForceSave(mDoc)
                    For Each row As DJDataGridViewRow In dgDocs.Rows
                        If CType(row.Tag, Document).DocPath = DocPath Then
                            row.Cells(0).Selected = True
                            tsbView.PerformClick()
                            Exit For
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Statements cannot be edited. For a client, the edit form gets the client ID, its
    ''' UseCaliberWeb2 flag, and True unless the client is CaliberFHA; for any other object it gets
    ''' 0, False, False. On OK the title and type cells are refreshed from the form.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click, EditToolStripMenuItem.Click
        If dgDocs.SelectedRows.Count > 0 Then
            Dim lv As DJDataGridViewRow = dgDocs.SelectedRows(0)
            Dim doc As Document = CType(lv.Tag, Document)
            If doc.ItemType <> ObjectTypes.Statement Then


                Dim ed As frmEditDocument
                If TypeOf srcObject Is Common_Objects.Client Then
                    ed = New frmEditDocument(CType(srcObject, Common_Objects.Client).ClientID, CType(srcObject, Common_Objects.Client).UseCaliberWeb2, IIf(CType(srcObject, Common_Objects.Client).MainModule = CaliberMainModules.CaliberFHA, False, True))
                Else
                    ed = New frmEditDocument(0, False, False)
                End If
                ed.CurrentDoc = doc

                If ed.ShowDialog = Windows.Forms.DialogResult.OK Then
                    dgDocs.SetCellValue(lv, 0, ed.DocTitle)
                    dgDocs.SetCellValue(lv, 1, ed.CurrentDoc.DocType)  'get current document type from object, as it may have changed.

                    ' Only a stored document becomes Modify; a document still in the Add state
                    ' stays Add, so it is still written as new.
                    If doc.State = ObjectStates.Exist Then
                        doc.State = ObjectStates.Modify
                    End If
                    If bAlwaysForceSave Then
                        RaiseEvent ForceSave(doc)
                    End If
                    RaiseEvent DocumentEdited(doc)
                End If
            Else
                MsgBox("This statement cannot be edited.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Statements are READ-ONLY")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deleting only marks the document Delete and removes its row; the Document stays in the
    ''' object's Documents list with that state. Statements and other documents whose IsDeletable is
    ''' False are refused with a message.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click, DeleteToolStripMenuItem.Click
        If dgDocs.SelectedRows.Count > 0 Then

            Dim ldi As Document = CType(dgDocs.SelectedRows(0).Tag, Document)
            If ldi.IsDeletable Then
                If MsgBox("Are you sure you want to delete this document?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                    ldi.State = ObjectStates.Delete
                    dgDocs.Rows.Remove(dgDocs.SelectedRows(0))
                    dgDocs.ClearSelection()
                    If bAlwaysForceSave Then
                        RaiseEvent ForceSave(ldi)
                    End If
                    RaiseEvent DocumentDeleted(ldi)
                End If
            ElseIf ldi.ItemType = ObjectTypes.Statement Then
                MsgBox("This statement is a delinquency-generated statement and cannot be deleted.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Delinquency Statements are READ-ONLY")
            Else
                MsgBox("This document cannot be deleted.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Document is READ-ONLY")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Repeats the drop path for the clipboard, except that names that are not ready at once are
    ''' not waited for on a timer. The retries in GetDroppedFileNames are the only wait, after which
    ''' the paste is reported as unreadable.
    ''' </summary>
    Private Sub tsbPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPaste.Click, PasteToolStripMenuItem.Click
        ' Retrieve the pasted files and copy them to our temp folder, then add them to the grid.
        ' Drag & Drop works identically for pasting/copying documents.
        Try
            Dim filenames As String() = Nothing
            Dim filestreams As MemoryStream() = Nothing
            Dim isEmail As Boolean = False
            Dim data As IDataObject = Clipboard.GetDataObject

            If data Is Nothing Then Exit Sub

            If data.GetDataPresent("FileGroupDescriptorW") OrElse data.GetDataPresent("FileGroupDescriptor") Then
                ' We're pasting from an email.  Process the paste data accordingly.
                Dim outlookFilePasteData As New OutlookDataObject(data)
                filenames = CType(outlookFilePasteData.GetData("FileGroupDescriptorW"), String())
                filestreams = CType(outlookFilePasteData.GetData("FileContents"), MemoryStream())
                isEmail = True
            ElseIf data.GetDataPresent("FileDrop") OrElse data.GetDataPresent("FileNameW") OrElse data.GetDataPresent("FileName") Then
                filenames = GetDroppedFileNames(data)
                isEmail = False
            Else
                Exit Sub
            End If

            ' Same emptiness test as in SaveDroppedFiles, but the message lists no formats.
            If filenames Is Nothing OrElse filenames.Length = 0 OrElse (isEmail AndAlso filestreams Is Nothing) Then
                MsgBox("The copied item could not be read.  If you are pasting an email, try saving it to a folder first and pasting the saved file instead.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "File Paste Error")
                Exit Sub
            End If

            Dim strUserSettingsPath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
            If Not Directory.Exists(strUserSettingsPath & "temp") Then
                Directory.CreateDirectory(strUserSettingsPath & "temp")
            End If

            For filenameIndex = 0 To filenames.Length - 1
                Dim filename As String = filenames(filenameIndex)
                Dim source As String = filename
                If Not String.IsNullOrEmpty(filename) Then
                    If filename.Contains("\") OrElse filename.Contains("/") Then
                        ' Same name stripping as the drop path: "C:\In\a.txt" becomes "a.txt".
                        filename = filename.Substring(filename.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
                    End If
                    ' Make a temp copy of the pasted file in the Caliber temporary files folder.
                    Dim tempName As String = strUserSettingsPath & "temp\" & filename
                    Dim ms As MemoryStream = Nothing

                    If isEmail Then
                        If filestreams.Length > filenameIndex Then
                            ms = filestreams(filenameIndex)
                        End If
                        If ms Is Nothing Then
                            Continue For
                        End If
                    Else
                        ' Wait for the temp file to be accessible if necessary
                        For iter = 1 To 10
                            If File.Exists(source) Then
                                Exit For
                            End If
                            Thread.Sleep(250)
                        Next
                        Dim buffer As Byte()
                        If File.Exists(source) Then
                            Dim docRead As New FileStream(source, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                            ' Same whole-file buffer as the drop path: a length of N gives
                            ' buffer(N - 1), which holds N bytes.
                            ReDim buffer(docRead.Length - 1)
                            docRead.Read(buffer, 0, buffer.Length)
                            ms = New MemoryStream
                            ms.Write(buffer, 0, buffer.Length)
                            docRead.Flush()
                            docRead.Close()
                            docRead.Dispose()
                        Else
                            MsgBox("The dropped file could not be found:  " & source, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "File Drop Error")
                            ' A missing file ends the paste; the files added before it stay in the
                            ' grid.
                            Exit Sub
                        End If
                    End If
                    ' Overwrites a temp file of the same name, as the drop path does.
                    Dim objOut As FileStream = System.IO.File.Create(tempName)
                    ms.WriteTo(objOut)
                    objOut.Close()

                    Dim doc As New Document

                    Dim lv As New DJDataGridViewRow
                    doc.CreatedBy = gUsr.RefID
                    doc.AddedBy = gUsr.FirstName & " " & gUsr.LastName

                    doc.DocTitle = filename
                    doc.DocPath = tempName
                    doc.Extension = Path.GetExtension(filename).TrimStart("."c)
                    doc.State = ObjectStates.Add
                    SetDocProperties(doc)
                    lv.Tag = doc
                    lv.CreateCells(dgDocs, New Object() {doc.DocTitle, doc.DocType, "", IIf(doc.UploadDate <= dNull(Nothing), "<not uploaded yet>", doc.UploadDate), doc.AddedBy})
                    dgDocs.Rows.Add(lv)
                    ' ForceSave comes before DocumentAdded, as in the other add paths.
                    If bAlwaysForceSave Then
                        RaiseEvent ForceSave(doc)
                    End If
                    RaiseEvent DocumentAdded(doc)
                End If
            Next
        Catch ex As Exception
            MsgBox("An error occurred while trying to paste this file.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "File Paste Error")
        End Try
    End Sub

    ''' <summary>
    ''' Paste is offered only while the pointer is over the grid or the toolbar and the clipboard
    ''' holds a file list or the ANSI FileGroupDescriptor format; the Unicode descriptor alone does
    ''' not enable it.
    ''' </summary>
    Private Sub dgDocs_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDocs.MouseEnter, ToolStrip1.MouseEnter
        tsbPaste.Enabled = Clipboard.ContainsFileDropList Or Clipboard.ContainsData("FileGroupDescriptor")
    End Sub

    Private Sub ToolStrip1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStrip1.MouseEnter
        tsbPaste.Enabled = Clipboard.ContainsFileDropList Or Clipboard.ContainsData("FileGroupDescriptor")
    End Sub

    ''' <summary>
    ''' Leaving either control turns Paste off again, so the button follows the clipboard only while
    ''' the pointer is over the control.
    ''' </summary>
    Private Sub dgDocs_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDocs.MouseLeave, ToolStrip1.MouseLeave
        tsbPaste.Enabled = False
    End Sub

    ''' <summary>
    ''' Sets the menu each time it opens. Copy needs only a selected row, Paste needs ViewOnly off
    ''' plus a file list or the ANSI descriptor on the clipboard, and Edit and Delete need both a
    ''' selected row and ViewOnly off.
    ''' </summary>
    Private Sub cmnuDocuments_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuDocuments.Opening
        ViewToolStripMenuItem.Enabled = dgDocs.SelectedRows.Count > 0
        EditToolStripMenuItem.Enabled = (Not ViewOnly) AndAlso dgDocs.SelectedRows.Count > 0
        DeleteToolStripMenuItem.Enabled = (Not ViewOnly) AndAlso dgDocs.SelectedRows.Count > 0
        CopyToolStripMenuItem.Enabled = dgDocs.SelectedRows.Count > 0
        PasteToolStripMenuItem.Enabled = (Not ViewOnly) AndAlso (Clipboard.ContainsFileDropList Or Clipboard.ContainsData("FileGroupDescriptor"))
        NewToolStripMenuItem.Enabled = (Not ViewOnly)
    End Sub

    ''' <summary>
    ''' Keeps the progress label the grid's size while a load is showing it; its location is set
    ''' only when a load starts.
    ''' </summary>
    Private Sub ucDocuments_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If lblProgress.Visible Then
            lblProgress.Size = dgDocs.Size
        End If
    End Sub

    ''' <summary>
    ''' Toggling Checked raises CheckedChanged, which reloads the grid so the web filter in DoWork
    ''' applies.
    ''' </summary>
    Private Sub tsbShowWebDocs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowWebDocs.Click
        tsbShowWebDocs.Checked = Not (tsbShowWebDocs.Checked)
    End Sub

    ''' <summary>
    ''' Reloads from srcObject, which is Nothing until a load completes; in that case nothing
    ''' happens.
    ''' </summary>
    Private Sub tsbRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbRefresh.Click
        LoadDocuments(srcObject)
    End Sub

    Private Sub tsbShowWebDocs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowWebDocs.CheckedChanged
        LoadDocuments(srcObject)
    End Sub

    ''' <summary>
    ''' Downloads the selected document the same way as View, to the same Documents folder and file
    ''' names, then puts the file path on the clipboard as a file list so it can be pasted
    ''' elsewhere. An unsaved document can first be saved through ForceSave, and the copy is then
    ''' retried on its row. Every exception is swallowed, and the cursor is reset at the end.
    ''' </summary>
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor show before the download blocks the thread.
            Application.DoEvents()

            If dgDocs.SelectedRows.Count > 0 Then
                Dim mDoc As Document = CType(dgDocs.SelectedRows(0).Tag, Document)
                Dim destPath As String
                Dim strUserSettingsPath As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                destPath = strUserSettingsPath & "Documents\Doc_" & mDoc.ID & "." & mDoc.Extension
                If Not Directory.Exists(strUserSettingsPath & "Documents") Then
                    Directory.CreateDirectory(strUserSettingsPath & "Documents")
                Else  'delete all files in Folder as a cleanup function when folder is present.  (Folder is created if it does not exist.)
                    Try
                        Dim arrFilenames As New ArrayList
                        Dim FI As FileInfo
                        For Each FI In New DirectoryInfo(gUserSettingsPath & "Documents").GetFiles()
                            arrFilenames.Add(FI.FullName)
                        Next

                        For Each strFilename As String In arrFilenames
                            Try
                                File.Delete(strFilename)
                            Catch ex As Exception
                                'Dont do anything, except continue to delete next file.
                            End Try
                        Next
                    Catch ex As Exception
                        'catch and ignore
                    End Try

                End If

                ' Unlike View, there is no note case: every saved document, notes included, is
                ' downloaded.
                If mDoc.ID > 0 Then
                    If File.Exists(destPath) Then
                        Try
                            File.Delete(destPath)
                        Catch ex As Exception
                            'Somehow a file has the lock on the destination file.  We will
                            'Try to save the temp file with a temp extension so we can
                            'at least open it up in the necessary program for viewing.
                            destPath = destPath.Replace("." & mDoc.Extension, "_tmp." & mDoc.Extension)
                        End Try

                    End If
                    Dim ba As Byte() = Nothing
                    Dim strError As String = ""

                    'LoadVariables
                    Dim bSuccess As Boolean = True
                    If mDoc.ItemType = ObjectTypes.Statement Then
                        bSuccess = mDT.DownloadObject(ba, "Statements", "StatementID", "StatementBLOB", mDoc.ID, strError)
                    Else
                        bSuccess = mDT.DownloadObject(ba, "Documents", "DocumentID", "DocBLOB", mDoc.ID, strError)
                    End If

                    If bSuccess = True Then
                        ' Make a temp copy of the document
                        ' Using Temp Directory for delete limitations on certain objects in odd instances.
                        Dim s As FileStream = Nothing
                        Dim extension As Integer = 1
                        Dim docNameWithExtension As String = ""
                        While s Is Nothing
                            Try
                                s = New FileStream(destPath, FileMode.Create)
                                docNameWithExtension = destPath
                            Catch ex As IOException
                                'Try writing our extension onto the end of the file.
                                If Not destPath.EndsWith("_tmp." & mDoc.Extension) Then destPath = destPath.Insert(destPath.LastIndexOf("."), "_tmp")
                                destPath = destPath.Replace("_tmp." & mDoc.Extension, "(" & extension.ToString & ")_tmp." & mDoc.Extension)
                                extension = extension + 1
                            End Try
                        End While
                            s.Write(ba, 0, ba.Length)
                            s.Close()
                            s.Dispose()

                            Dim str As String() = New String() {destPath}
                            Dim oData As DataObject = New DataObject(DataFormats.FileDrop, str)

                            ' True keeps the data on the clipboard after the application exits;
                            ' the file itself stays in Documents until the next View or Copy
                            ' clears the folder.
                            System.Windows.Forms.Clipboard.SetDataObject(oData, True)
                        Else
                        Me.Cursor = Cursors.Default
                        Application.DoEvents()
                        If strError <> "" Then
                            MsgBox("An error occurred while accessing this document.  The error was:  " & strError, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Document Error")
                        End If
                    End If
                Else
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    If MsgBox("You must save this record before you can copy a document." & vbCrLf & vbCrLf &
                               "Would you like to save now?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Save") = MsgBoxResult.Yes Then
                        ' As in View, the row is found again by DocPath after ForceSave, and Copy
                        ' runs once more on it.
                        Dim DocPath As String = mDoc.DocPath
                        RaiseEvent ForceSave(mDoc)
                        For Each row As DJDataGridViewRow In dgDocs.Rows
                            If CType(row.Tag, Document).DocPath = DocPath Then
                                row.Cells(0).Selected = True
                                CopyToolStripMenuItem.PerformClick()
                                Exit For
                            End If
                        Next
                    End If

                End If
            End If
        Catch ex As Exception
            'Do nothing
        End Try
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub
End Class
