' Shows the current client's knowledge base as a tree of categories and items, and saves each
' check box change at once as a stored procedure call that assigns or unassigns the category or
' item for that client. LoadForm covers the tree with a progress label and starts a
' BackgroundWorker, which builds the root and two heading nodes through the Invoke-marshalling
' helpers. On completion it hides the label and reads the user's permissions. Children are loaded
' lazily in BeforeExpand. The bIsLoading flag keeps checks made by code from being written back,
' and bChecking keeps a parent check made by code from spreading to its children. Toolbar buttons
' open override and CCR link dialogs for checked items, and print a knowledge base report.
Imports System.ComponentModel
Imports CaliberData
Imports CommonClasses
Imports ControlsLib
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo
Imports Reports

Public Class frmKBSettings
    Inherits Common_Objects.ToolboxBase
#Region " Class Attributes "
    ''' <summary>
    ''' True while code fills or checks nodes itself, so AfterCheckNode sends no database call and
    ''' BeforeCheckNode lets the check through even for read-only users.
    ''' </summary>
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' Stays False until RunWorkerCompleted calls LoadPermissions, so nothing is blocked during the
    ''' first load; it is also passed to the override and CCR link dialogs.
    ''' </summary>
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' WithEvents lets the Handles clauses attach to each new worker that LoadForm assigns here.
    ''' </summary>
    Private WithEvents bwLoad As BackgroundWorker
    ''' <summary>
    ''' Root node; BeforeExpand compares a node's parent against it to tell the two heading nodes
    ''' apart from category nodes.
    ''' </summary>
    Private mHomenode As TreeListNode = Nothing
    ''' <summary>
    ''' Column that AppendNode_THREADSAFE writes the node text into; nothing here changes it from 0.
    ''' </summary>
    Private mColTextIndex As Integer = 0
    ''' <summary>
    ''' Set while an item check forces its parent category checked, so the category's handler does
    ''' not copy that check onto every sibling item.
    ''' </summary>
    Private bChecking As Boolean = False
#End Region
#Region " Constructor "

    Public Sub New()
        InitializeComponent()

        ' Reloads the tree whenever master knowledge base items change; the Disposed handler
        ' removes this subscription so the shared event stops calling into a disposed form.
        AddHandler EventFactory.Factory.MasterKnowledgeBaseItemsChanged, AddressOf LoadForm

    End Sub
#End Region
#Region " THREADSAFE Methods "
    Private Delegate Sub DEL_ClearTVRows(ByVal tv As DJTreeView)
    ''' <summary>
    ''' When called off the UI thread, it re-invokes itself through the form's Invoke, which blocks
    ''' until the UI thread has cleared the nodes.
    ''' </summary>
    Private Sub ClearTVRows_THREADSAFE(ByVal tv As DJTreeView)
        Dim del As DEL_ClearTVRows

        If tv.InvokeRequired Then
            del = New DEL_ClearTVRows(AddressOf ClearTVRows_THREADSAFE)
            Me.Invoke(del, tv)
        Else
            tv.ClearNodes()
        End If

    End Sub
    Private Delegate Sub DEL_AddTVNode(ByVal tv As DJTreeView, ByRef n As TreeListNode)
    ''' <summary>
    ''' Same marshalling pattern as the other helpers: off the UI thread the call is re-run on it
    ''' through Invoke.
    ''' </summary>
    Private Sub AddTVNode_THREADSAFE(ByVal tv As DJTreeView, ByRef n As TreeListNode)
        Dim del As DEL_AddTVNode

        If tv.InvokeRequired Then
            del = New DEL_AddTVNode(AddressOf AddTVNode_THREADSAFE)
            Me.Invoke(del, tv, n)
        Else
            tv.Nodes.Add(n)
        End If

    End Sub
    Private Delegate Function DEL_AppendNode(ByVal tv As DJTreeView, ByVal sNodeText As String, ByVal nParNode As TreeListNode, ByVal oTag As Object, ByVal bHasChildren As Boolean) As TreeListNode
    ''' <summary>
    ''' Invoke returns the node built on the UI thread, so the worker thread gets a usable node
    ''' reference back for use as a parent in later calls.
    ''' </summary>
    Private Function AppendNode_THREADSAFE(ByVal tv As DJTreeView, ByVal sNodeText As String, ByVal nParNode As TreeListNode, ByVal oTag As Object, Optional ByVal bHasChildren As Boolean = False) As TreeListNode
        Dim n As TreeListNode
        Dim del As DEL_AppendNode

        If tv.InvokeRequired Then
            del = New DEL_AppendNode(AddressOf AppendNode_THREADSAFE)
            n = DirectCast(Invoke(del, tv, sNodeText, nParNode, oTag, bHasChildren), TreeListNode)
        Else
            ' The parent is passed by Id, and 0 is used when there is no parent node.
            Dim nPar As Integer = 0
            If nParNode IsNot Nothing Then
                nPar = nParNode.Id
            End If
            n = tvMain.AppendNode(sNodeText, nPar, oTag)
            ' HasChildren shows an expand button before any children exist, which is what makes
            ' BeforeExpand run and fill them on demand.
            n.HasChildren = bHasChildren
            n.SetValue(Me.mColTextIndex, sNodeText)
        End If
        Return n

    End Function
    Private Delegate Sub DEL_SetNodeExpanded(ByVal node As TreeListNode, ByVal bExpand As Boolean)
    ''' <summary>
    ''' Marshals setting Expanded to the UI thread, the same way the other helpers do.
    ''' </summary>
    Private Sub SetNodeExpanded_THREADSAFE(ByVal node As TreeListNode, ByVal bExpand As Boolean)
        Dim del As DEL_SetNodeExpanded

        If tvMain.InvokeRequired Then
            del = New DEL_SetNodeExpanded(AddressOf SetNodeExpanded_THREADSAFE)
            Me.Invoke(del, node, bExpand)
        Else
            node.Expanded = bExpand
        End If

    End Sub
#End Region
#Region " Instance Methods "
    ''' <summary>
    ''' Any running load is cancelled first; DoEvents keeps messages pumping while it waits, so
    ''' Invoke calls queued by the old worker can still run on this thread.
    ''' </summary>
    Public Sub LoadForm()

        Me.tsbOverrideDX.Caption = "Override"
        If Me.bwLoad IsNot Nothing AndAlso Me.bwLoad.IsBusy Then
            If Not Me.bwLoad.CancellationPending Then
                Me.bwLoad.CancelAsync()
            End If
            While Me.bwLoad.CancellationPending
                Application.DoEvents()
            End While
        End If
        ' The label is laid exactly over the tree to hide it during loading; SizeChanged keeps its
        ' size matched.
        With Me.lblProgress
            .Location = Me.tvMain.Location
            .Size = Me.tvMain.Size
            .Visible = True
            .BringToFront()
        End With
        Me.lblProgress.Refresh()
        ' A new worker is created on each reload, and the WithEvents field rewires DoWork and
        ' RunWorkerCompleted to it.
        Me.bwLoad = New BackgroundWorker
        Me.bwLoad.WorkerSupportsCancellation = True
        bwLoad.RunWorkerAsync()

    End Sub
    ''' <summary>
    ''' Runs on the worker thread, so every tree change goes through the THREADSAFE helpers. The
    ''' Tags are -1 for the root and 0 or 1 for the headings, and BeforeExpand passes those integers
    ''' to LoadClientKBCategories.
    ''' </summary>
    Private Sub LoadInitialHeadings()
        Dim sState As String
        Dim nRecords As Integer
        Dim sSQL As String
        Dim nID As Long

        sState = ""
        nRecords = 0
        sSQL = ""
        ClearTVRows_THREADSAFE(Me.tvMain)
        Me.mHomenode = AppendNode_THREADSAFE(Me.tvMain, "Knowledge Base Overrides", Nothing, -1, True)
        sSQL = "EXEC GetCountKBCategories '', 0"
        ' nID is reset to 0 before each query and then read back as the count; a heading gets an
        ' expand button only when its count is above zero.
        nID = nRecords
        Globals.DT.SelectScalarInteger(sSQL, nID, sState)
        nRecords = CInt(nID)
        AppendNode_THREADSAFE(Me.tvMain, "VIOLATION CATEGORIES", Me.mHomenode, 0, nRecords > 0)
        nRecords = 0
        sSQL = "EXEC GetCountKBCategories '', 1"
        nID = nRecords
        Globals.DT.SelectScalarInteger(sSQL, nID, sState)
        nRecords = CInt(nID)
        AppendNode_THREADSAFE(Me.tvMain, "MAINTENANCE CATEGORIES", Me.mHomenode, 1, nRecords > 0)

        SetNodeExpanded_THREADSAFE(Me.mHomenode, True)
    End Sub
    ''' <summary>
    ''' Users without the "Manage Client KnowledgeBase" role property get a read-only tree.
    ''' </summary>
    Private Sub LoadPermissions()

        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Client KnowledgeBase") Then
            Me.bReadOnly = True
        Else
            Me.bReadOnly = False
        End If

    End Sub
#End Region
#Region " Myweb Methods "
    ''' <summary>
    ''' A category check saves its assignment, then expands the node, which runs BeforeExpand to
    ''' load items with their stored state. It then copies its own check onto those items under
    ''' bIsLoading, so they send no calls of their own. Checking an item saves it and forces its
    ''' parent category checked; that parent change is saved too, because bIsLoading is still False.
    ''' Unchecking an item leaves the parent as it is. Any other node, such as the root or a
    ''' heading, sends nothing.
    ''' </summary>
    Private Sub tvMain_AfterCheckNode(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvMain.AfterCheckNode

        If Not bIsLoading Then
            Dim sState As String = ""
            Dim sSQL As String
            Dim nNode As TreeListNode = e.Node
            If nNode IsNot Nothing Then
                If TypeOf (nNode.Tag) Is Common_Objects.KBCategory Then
                    ' Arguments are the checked state, the category ID and the current client ID,
                    ' in that order.
                    sSQL = "EXEC KBClientAssignCategory " & xNullFunctions.bNull(nNode.Checked, 1, True) & ", " & xNullFunctions.iNull(CType(nNode.Tag, Common_Objects.KBCategory).KBCatID, 1, True) & ", " & xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True)
                    Globals.DT.ExecuteSQL(sSQL, sState, Nothing)
                    nNode.Expanded = True
                    bIsLoading = True
                    If Not Me.bChecking Then
                        For Each n As TreeListNode In nNode.Nodes
                            n.Checked = nNode.Checked
                        Next
                    End If
                    bIsLoading = False
                    Return
                Else
                    If TypeOf (nNode.Tag) Is Common_Objects.KBItem Then
                        sSQL = "EXEC KBClientAssignItem " & xNullFunctions.bNull(nNode.Checked, 1, True) & ", " & xNullFunctions.iNull(CType(nNode.Tag, Common_Objects.KBItem).KBItemID, 1, True) & ", " & xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True)
                        Globals.DT.ExecuteSQL(sSQL, sState, Nothing)

                        If nNode.Checked Then
                            Me.bChecking = True
                            nNode.ParentNode.Checked = True
                            Me.bChecking = False
                        End If

                        ' Override is only offered for checked items, matching the rule in
                        ' FocusedNodeChanged.
                        tsbOverrideDX.Enabled = nNode.Checked
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Override is enabled only for a checked item, and CCR link only for a checked item of the
    ''' Violation type; with no selection both stay disabled.
    ''' </summary>
    Private Sub tvMain_FocusedNodeChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tvMain.FocusedNodeChanged

        If tvMain.SelectedNode IsNot Nothing Then
            If TypeOf (tvMain.SelectedNode.Tag) Is Common_Objects.KBItem And tvMain.SelectedNode.Checked Then
                tsbOverrideDX.Enabled = True
            Else
                tsbOverrideDX.Enabled = False
            End If

            tsbCCRLinkDX.Enabled = False
            If TypeOf (tvMain.SelectedNode.Tag) Is Common_Objects.KBItem And tvMain.SelectedNode.Checked Then
                If CType(tvMain.SelectedNode.Tag, Common_Objects.KBItem).KBItemType = Common_Objects.KBItem.KBItemTypes.Violation Then
                    tsbCCRLinkDX.Enabled = True
                End If
            End If
        Else
            Me.tsbOverrideDX.Enabled = False
            tsbCCRLinkDX.Enabled = False
        End If

    End Sub
    ''' <summary>
    ''' Read-only blocks only checks made by the user; checks set by code while bIsLoading is True
    ''' still apply.
    ''' </summary>
    Private Sub tvMain_BeforeCheckNode(sender As Object, e As CheckNodeEventArgs) Handles tvMain.BeforeCheckNode

        If Me.bReadOnly And Not bIsLoading Then
            e.CanCheck = False
        End If

    End Sub
    ''' <summary>
    ''' Children are cleared and reloaded on every expand. A heading node loads categories using its
    ''' integer Tag (0 or 1). A category node loads items by KBCatID. The root node has no parent,
    ''' so it is skipped. Inactive rows are left out, and each node's check comes from the row's
    ''' Assigned column. bIsLoading is held True throughout, so those checks are not written back.
    ''' </summary>
    Private Sub tvMain_BeforeExpanding(ByVal sender As Object, ByVal e As BeforeExpandEventArgs) Handles tvMain.BeforeExpand

        Dim dsCatItem As New DataSet
        Dim sTableName As String = ""
        Dim sSQL As String = ""
        Dim node As TreeListNode = e.Node
        bIsLoading = True
        If node IsNot Nothing AndAlso node.ParentNode IsNot Nothing Then
            If node.ParentNode Is mHomenode Then
                e.Node.Nodes.Clear()
                sSQL = "EXEC LoadClientKBCategories " & xNullFunctions.iNull(e.Node.Tag, 1, True) & ", " & xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True)
                Globals.DT.SelectFill(sSQL, "Cat", dsCatItem, sTableName)
                Dim cat As Common_Objects.KBCategory
                For Each r As DataRow In dsCatItem.Tables("Cat").Rows
                    cat = New Common_Objects.KBCategory(r)
                    If Not cat.Inactive Then
                        ' A category gets an expand button only when its Children column is above
                        ' zero; a null value counts as 0.
                        AppendNode_THREADSAFE(Me.tvMain, cat.CategoryName, node, cat, xNullFunctions.iNull(r.Item("Children"), 0, True) > 0).Checked = xNullFunctions.bNull(r.Item("Assigned"), 0, True)
                    End If
                Next
            Else
                e.Node.Nodes.Clear()
                sSQL = "EXEC LoadClientKBItems " & xNullFunctions.iNull(CType(e.Node.Tag, Common_Objects.KBCategory).KBCatID, 1, True) & ", " & xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True)
                Globals.DT.SelectFill(sSQL, "Item", dsCatItem, sTableName)
                Dim item As Common_Objects.KBItem
                For Each r As DataRow In dsCatItem.Tables("Item").Rows
                    item = New Common_Objects.KBItem(r)
                    If Not item.Inactive Then
                        AppendNode_THREADSAFE(Me.tvMain, item.ItemName, node, item, False).Checked = xNullFunctions.bNull(r.Item("Assigned"), 0, True)
                    End If
                Next
            End If
        End If
        bIsLoading = False

    End Sub
    ''' <summary>
    ''' Keeps the loading label covering the tree while the form is resized.
    ''' </summary>
    Private Sub frmKBSettings_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged

        If Me.lblProgress.Visible Then
            Me.lblProgress.Size = Me.tvMain.Size
        End If

    End Sub
    ''' <summary>
    ''' Opens the override dialog for the selected item, passing its parent category, the current
    ''' client and the read-only flag.
    ''' </summary>
    Private Sub tsbOverrideDX_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbOverrideDX.ItemClick

        If tvMain.SelectedNode IsNot Nothing AndAlso TypeOf (tvMain.SelectedNode.Tag) Is Common_Objects.KBItem Then
            Dim parentNode As TreeListNode = tvMain.SelectedNode.ParentNode
            Dim currentNode As TreeListNode = tvMain.SelectedNode
            Dim currentCat As Common_Objects.KBCategory = CType(parentNode.Tag, Common_Objects.KBCategory)
            Dim currentItem As Common_Objects.KBItem = CType(currentNode.Tag, Common_Objects.KBItem)
            Dim frmOverride As New frmKBOverride(currentCat, currentItem, Globals.gCore.CurrentClient, Me.bReadOnly)
            currentNode.Tag = currentItem
            parentNode.Tag = currentCat
            frmOverride.ShowDialog()
            frmOverride.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' The parent node's column 0 text, which is the category name, is passed to the CCR link
    ''' dialog with the item and client ID.
    ''' </summary>
    Private Sub tsbCCRLinkDX_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbCCRLinkDX.ItemClick

        If tvMain.SelectedNode IsNot Nothing AndAlso TypeOf (tvMain.SelectedNode.Tag) Is Common_Objects.KBItem Then
            Dim node As TreeListNode = tvMain.SelectedNode
            Dim item As Common_Objects.KBItem = CType(node.Tag, Common_Objects.KBItem)
            Dim frmCCR As New frmCCRLinkNew(item, tvMain.SelectedNode.ParentNode.GetDisplayText(0), Globals.gCore.CurrentClient.ClientID, Me.bReadOnly)
            node.Tag = item
            frmCCR.ShowDialog()
            frmCCR.Dispose()
        End If

    End Sub
    ''' <summary>
    ''' Once the filters are confirmed, ExpandAll runs BeforeExpand on every node, so the whole tree
    ''' is loaded before the report reads it. If RunReport fails, Exit Try skips the viewer, and the
    ''' dialog is still disposed afterward.
    ''' </summary>
    Private Sub tsbPrintDX_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbPrintDX.ItemClick

        Dim frmSelectKBForPrint As frmSelectKBForPrint = Nothing
        Dim IncludeViolations As Boolean = False
        Dim IncludeMP As Boolean = False
        Dim IncludeRA As Boolean = False
        Dim iSOAReport As KnowledgeBaseReport
        Dim nSOAErr As String
        Dim error1 As Exception

        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            frmSelectKBForPrint = New frmSelectKBForPrint(False, False)

            'analyze user selection for print filters
            IncludeViolations = False
            IncludeMP = False
            IncludeRA = False

            If (frmSelectKBForPrint.ShowDialog() = Windows.Forms.DialogResult.OK) Then

                IncludeMP = frmSelectKBForPrint.IncludeMP
                IncludeViolations = frmSelectKBForPrint.IncludeViolations
                IncludeRA = frmSelectKBForPrint.IncludeRA
                tvMain.ExpandAll()

                iSOAReport = New KnowledgeBaseReport(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), tvMain, Globals.gCore.CurrentClient.Name, IncludeViolations, IncludeMP, IncludeRA)

                nSOAErr = ""
                If (Not iSOAReport.RunReport(nSOAErr)) Then
                    MsgBox(nSOAErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Try
                End If

                Me.Cursor = Cursors.Default
                Application.DoEvents()

                ReportGenUtility.Functions.ShowReportViewer(iSOAReport, False)

            End If

        Catch error1
            MsgBox(error1.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
        If frmSelectKBForPrint IsNot Nothing Then
            frmSelectKBForPrint.Dispose()
        End If
        ' Runs on every path, including exceptions reported by the Catch.
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Unsubscribes the handler added in the constructor.
    ''' </summary>
    Private Sub frmKBSettings_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        RemoveHandler EventFactory.Factory.MasterKnowledgeBaseItemsChanged, AddressOf LoadForm

    End Sub
#End Region
#Region " My Background Loading Events "

    ''' <summary>
    ''' Runs off the UI thread; any exception is carried to RunWorkerCompleted in e.Error.
    ''' </summary>
    Private Sub bwLoad_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwLoad.DoWork

        LoadInitialHeadings()

    End Sub
    ''' <summary>
    ''' Runs on the UI thread after loading, so bReadOnly is still False while the first nodes are
    ''' checked.
    ''' </summary>
    Private Sub bwLoad_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwLoad.RunWorkerCompleted

        LoadPermissions()

        lblProgress.Visible = False
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If

    End Sub
#End Region
#Region " Form Events "
    ''' <summary>
    ''' The root and the heading nodes (Tags are integers, neither category nor item) get a thin
    ''' horizontal line instead of a check box. Setting e.Handled stops the default box from being
    ''' drawn.
    ''' </summary>
    Private Sub tvMain_CustomDrawNodeCheckBox(sender As Object, e As CustomDrawNodeCheckBoxEventArgs) Handles tvMain.CustomDrawNodeCheckBox

        Dim sdw As Boolean = False

        If e.Node.ParentNode Is Nothing Then
            sdw = True
        ElseIf Not TypeOf (e.Node.Tag) Is Common_Objects.KBCategory And Not TypeOf (e.Node.Tag) Is Common_Objects.KBItem Then
            sdw = True
        End If

        If sdw Then
            ' Example: bounds with Top 20 and Height 16 put a one-pixel line at y 28, across the
            ' full box width.
            Dim vBoundary As Integer = CInt(e.Bounds.Top + (e.Bounds.Height / 2))
            Dim vRect As New Rectangle(e.Bounds.Left, vBoundary, e.Bounds.Width, 1)
            Dim b As Brush = Brushes.Transparent

            If tvMain.ViewInfo.RC.TreeLineBrush IsNot Nothing Then
                b = tvMain.ViewInfo.RC.TreeLineBrush
            End If
            e.Graphics.FillRectangle(b, vRect)
            e.Handled = True
        End If

    End Sub
#End Region

End Class
