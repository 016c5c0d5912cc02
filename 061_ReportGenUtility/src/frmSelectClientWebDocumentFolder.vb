' Lets a user browse and edit one client's document category tree and pick a folder from it, with
' OK or Cancel as the dialog result. On load, the client's hierarchy rows are read into a DataSet,
' seeded from the global categories when the client has none, and built recursively into TreeView
' nodes whose Tag holds the source DataRow. The context-menu handlers read that Tag (IsGlobal,
' Show, CategoryID, AuthType, CategoryType), so the root node, which has no Tag, is handled
' separately throughout. Changes to global categories are written to a per-client exceptions
' table, while client-owned categories are updated in the hierarchy table itself. For show state
' and security, the in-memory row is updated alongside, so the menus stay consistent without a
' reload.
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects
Imports StaticObjects

Public Class frmSelectClientWebDocumentFolder
    ''' <summary>
    ''' Client whose tree is shown, set once by the constructor and used in every query, insert and
    ''' update below.
    ''' </summary>
    Private mClientID As Int32
    ''' <summary>
    ''' The "All Documents" node has no Tag; rows with ParentID 0 hang from it, and AddCategory
    ''' falls back to it when nothing is selected.
    ''' </summary>
    Private rootNode As TreeNode
    ''' <summary>
    ''' Holds the DocNodes table that LoadNodes fills and LoadSubNodes reads; it is recreated on
    ''' each LoadNodes call, and the DataRows stored in node Tags belong to it.
    ''' </summary>
    Private ds As New DataSet
    ''' <summary>
    ''' Shared scratch string for every SQL statement in the form; each method overwrites it before
    ''' use, so its value only means something right after it is assigned.
    ''' </summary>
    Private sSQL As String = ""

    Sub New(ByVal cID As Int32, ByVal cName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' Stays blank until a node with a DataRow is selected and ShowSecurityStatus fills it.
        lblPermissions.Text = ""
        mClientID = cID
        ' The name is looked up only when the ID is positive and no name was given; otherwise
        ' cName is shown as passed, even when empty.
        If cID > 0 And cName = "" Then lblClientName.Text = SharedObjects.Globals.GetClientNameFromID(cID) Else lblClientName.Text = cName
    End Sub

    Private Sub frmSelectClientWebDocumentFolder_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Description: Loads the document hierarchy upon opening the form

        Call LoadDocumentHierarchy()
    End Sub

    Private Sub LoadDocumentHierarchy()

        ' The root must exist before LoadNodes runs, because LoadNodes clears and fills the root's
        ' child collection.
        rootNode = CreateRootNode()
        Call LoadNodes()
        ' Expanding the root makes the top-level categories visible at once.
        rootNode.Expand()
    End Sub

    Private Function CreateRootNode() As TreeNode
        'Description: Creates the root node

        Dim parentNode = New TreeNode("All Documents")

        tvMain.Nodes.Add(parentNode)
        Return parentNode
    End Function

    Private Sub LoadNodes()
        'Description: Retrieves and stores the Hierarchy nodes

        Dim sErrMsg As String = ""
        Dim grow As DataRow
        ds = New DataSet

        ' Clearing first keeps the second LoadNodes pass, made after seeding, from adding the
        ' nodes twice.
        rootNode.Nodes.Clear()

        'Retrieve the client-specific hierarchy, seeding it from the global categories when it is empty
        If DT.SelectFill("EXEC CaliberWeb_LoadDocNodes " & xNullFunctions.iNull(mClientID, 1, True), "DocNodes", ds, sErrMsg) Then
            ' Zero rows means the client has no rows of its own, which triggers seeding; if the
            ' query itself fails, nothing loads and the root stays empty.
            If ds.Tables("DocNodes").Rows.Count = 0 Then
                'Insert global categories
                If DT.SelectFill("EXEC CaliberWeb_LoadDocNodes 0", "DocNodes", ds, sErrMsg) Then
                    ' With no global categories either, nothing is inserted and the tree stays
                    ' empty.
                    If ds.Tables("DocNodes").Rows.Count > 0 Then
                        For Each grow In ds.Tables("DocNodes").Rows
                            ' Each global category gets one visible (Show = 1) exception row for
                            ' this client, copying its DisplayOrder and AuthType, so later
                            ' show/hide, ordering and security edits have a client row to update.
                            sSQL = "INSERT INTO CaliberWebHierarchy_ClientExceptions (CategoryID, ClientID, DisplayOrder, Show, AuthType) " & _
                                    "VALUES (" & xNullFunctions.iNull(grow("CategoryID"), 1, True) & _
                                    ", " & xNullFunctions.iNull(mClientID, 1, True) & _
                                     ", " & xNullFunctions.iNull(grow("DisplayOrder"), 1, True) & _
                                    ", " & 1 & _
                                    ", " & xNullFunctions.iNull(grow("AuthType"), 1, True) & _
                                    ")"
                            ' A failed insert stops seeding without a reload, and the rows
                            ' inserted before it remain.
                            If Not DT.Insert(sSQL, sErrMsg) Then Exit Sub
                        Next
                        ' Reloads from the top so the tree is built from the client query rather
                        ' than the global result.
                        Call LoadNodes()
                        Exit Sub
                    End If
                End If
            Else
                ' ParentID 0 marks the top-level categories, which attach to the root.
                Call LoadSubNodes(0, rootNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works depth-first: each row with ParentID = catID, in DisplayOrder, becomes a node whose own
    ''' children are loaded before it is added to pn. For example, a row with CategoryID 5 and
    ''' ParentID 0 goes under the root, and the rows with ParentID 5 go under it.
    ''' </summary>
    Private Sub LoadSubNodes(ByVal catID As Integer, ByRef pn As TreeNode)
        'Description: Loads the nodes based on the document hiearchy data generated

        For Each grow As DataRow In ds.Tables("DocNodes").Select("ParentID = " & catID, "DisplayOrder")
            Dim sText As String = xNullFunctions.sNull(grow("CategoryName"), 0, True)
            Dim cNode As New TreeNode(sText)
            Dim isGlobal As Boolean = xNullFunctions.bNull(grow("IsGlobal"), 0, True)

            ' This is a single-line If, so only the strikeout font depends on Show; the lines that
            ' follow run for every row, hidden or not.
            If Not xNullFunctions.bNull(grow("Show"), 0, True) Then cNode.NodeFont = New Font(tvMain.Font, FontStyle.Strikeout)
                ' CategoryType doubles as the image index; AddCategory stores 0 for a library and
                ' 1 for a folder, and the menus and the Select button test these values.
                cNode.ImageIndex = xNullFunctions.iNull(grow("CategoryType"), 0, True)
                cNode.SelectedImageIndex = xNullFunctions.iNull(grow("CategoryType"), 0, True)
                ' Every handler below reads this row's columns through the node's Tag.
                cNode.Tag = grow

                Call LoadSubNodes(xNullFunctions.iNull(grow("CategoryID"), 0, True), cNode)
                pn.Nodes.Add(cNode)
        Next
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        'Description: Selects the selected client web document folder
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        'Description: Closes the form
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub tvMain_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles tvMain.AfterSelect
        'Description: Sets the controls necessary to properly interact with the node that was selected

        btnSelect.Enabled = False
        If e.Node IsNot Nothing Then
            ' The root has no DataRow Tag, so selecting it leaves Select disabled and the
            ' permissions label unchanged.
            If TypeOf (e.Node.Tag) Is DataRow Then
                Dim grow As DataRow = e.Node.Tag

                ' Only folders (CategoryType 1) can be returned through Select; libraries cannot.
                If xNullFunctions.iNull(grow("CategoryType"), 0, True) = 1 Then btnSelect.Enabled = True

                ShowSecurityStatus(xNullFunctions.iNull(grow("AuthType"), 0, True))
            End If
        End If
    End Sub

    Private Sub frmSelectClientWebDocumentFolder_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        'Description: Paints the form background

        ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e)

    End Sub

    ''' <summary>
    ''' Decodes AuthType as flags, 4 for Client Contacts and 2 for Owners. Worked values: 6 gives
    ''' "Owners, and Client Contacts", 3 gives "Owners", 1 or 0 gives "Security not set", and a
    ''' negative value clears the label.
    ''' </summary>
    Private Sub ShowSecurityStatus(ByVal AuthType As Integer)
        'Description: Shows the permissions that are assigned to the client folder

        Dim sClientContacts As String = ""

        If AuthType >= 0 Then
            If AuthType >= 4 Then
                sClientContacts = "Client Contacts" : AuthType -= 4
            End If

            If AuthType >= 2 Then
                If sClientContacts = "" Then sClientContacts = "Owners" Else sClientContacts = "Owners, and " & sClientContacts
                AuthType -= 2
            End If

            ' Whether or not 1 remains, text that is still empty here becomes "Security not set";
            ' when Owners or Client Contacts is already named, the 1 flag adds nothing.
            If AuthType >= 1 Then
                If sClientContacts = "" Then sClientContacts = "Security not set"
            Else
                If sClientContacts = "" Then sClientContacts = "Security not set"
            End If
        End If
        lblPermissions.Text = sClientContacts
    End Sub

    Private Sub cmnuDocs_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuDocs.Opening
        'Description: Initializes the toolstrip menu based on the selected folder

        DeleteToolStripMenuItem.Enabled = False
        RenameToolStripMenuItem.Enabled = False

        AddLibraryToolStripMenuItem.Enabled = False
        AddDocumentToolStripMenuItem.Enabled = False
        SwitchToolStripMenuItem.Enabled = False
        ShowHideToolStripMenuItem.Enabled = False
        MoveUpToolStripMenuItem.Enabled = False
        MoveDownToolStripMenuItem.Enabled = False
        CutToolStripMenuItem.Enabled = False

        If tvMain.SelectedNode IsNot Nothing Then
            ' Libraries (image 0) can hold new libraries, while folders (image 1) take documents
            ' instead.
            AddLibraryToolStripMenuItem.Enabled = Not tvMain.SelectedNode.ImageIndex = 1
            AddDocumentToolStripMenuItem.Enabled = tvMain.SelectedNode.ImageIndex = 1

            ' The items in this block read a DataRow Tag, which the root lacks.
            If tvMain.SelectedNode.Parent IsNot Nothing Then
                ' Global categories cannot be deleted, cut, renamed or switched from the client
                ' view; they can only be shown or hidden.
                DeleteToolStripMenuItem.Enabled = Not xNullFunctions.bNull(CType(tvMain.SelectedNode.Tag, DataRow).Item("IsGlobal"), 0, True)
                CutToolStripMenuItem.Enabled = Not xNullFunctions.bNull(CType(tvMain.SelectedNode.Tag, DataRow).Item("IsGlobal"), 0, True)

                RenameToolStripMenuItem.Enabled = (tvMain.SelectedNode.Parent IsNot Nothing) And Not xNullFunctions.bNull(CType(tvMain.SelectedNode.Tag, DataRow).Item("IsGlobal"), 0, True)
                SwitchToolStripMenuItem.Enabled = True And Not xNullFunctions.bNull(CType(tvMain.SelectedNode.Tag, DataRow).Item("IsGlobal"), 0, True)

                ' Moving is enabled only when a sibling exists on that side, and the move handlers
                ' rely on this to index the neighbour.
                MoveUpToolStripMenuItem.Enabled = tvMain.SelectedNode.Index > 0
                MoveDownToolStripMenuItem.Enabled = tvMain.SelectedNode.Index < tvMain.SelectedNode.Parent.Nodes.Count - 1

                ' The Show/Hide text reflects the current state, so a visible global category
                ' offers "Hide"; the click handler reads this text to decide the direction.
                If xNullFunctions.bNull(CType(tvMain.SelectedNode.Tag, DataRow).Item("IsGlobal"), 0, True) Then
                    ShowHideToolStripMenuItem.Enabled = True
                    If xNullFunctions.bNull(CType(tvMain.SelectedNode.Tag, DataRow).Item("Show"), 0, True) Then
                        ShowHideToolStripMenuItem.Text = "Hide"
                    Else
                        ShowHideToolStripMenuItem.Text = "Show"
                    End If
                Else
                    ShowHideToolStripMenuItem.Text = "Show"
                End If
            End If
            If tvMain.SelectedNode.ImageIndex = 0 Then
                SwitchToolStripMenuItem.Text = "Switch type to 'Folder'"
            Else
                SwitchToolStripMenuItem.Text = "Switch type to 'Library'"

            End If
        End If
        ' Paste depends only on the clipboard formats that Copy and Cut set, not on the selection.
        PasteToolStripMenuItem.Enabled = Clipboard.ContainsData("Copy:TreeNode") Or Clipboard.ContainsData("Cut:TreeNode")
    End Sub

    Private Sub AddLibraryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddLibraryToolStripMenuItem.Click
        'Description: Adds a library

        Call AddCategory(0)
    End Sub

    Private Sub AddFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddFolderToolStripMenuItem.Click
        'Description: Adds a folder

        Call AddCategory(1)
    End Sub

    ''' <summary>
    ''' ImageIndex is used both as the stored CategoryType and as the node's image: 0 for a library,
    ''' 1 for a folder.
    ''' </summary>
    Private Sub AddCategory(ByVal ImageIndex As Integer)
        'Description: Adds a category, based on the image index (it's type)

        Dim pNode As TreeNode = tvMain.SelectedNode
        Dim sText As String = ""
        Dim sErrMsg As String = ""

        ' With no selection, the new category becomes top-level under the root.
        If pNode Is Nothing Then
            pNode = rootNode
        End If

        sText = InputBox("Please enter the name of the new " & IIf(ImageIndex = 0, "library", "folder") & ":", "Add New " & IIf(ImageIndex = 0, "Library", "Folder"))
        ' Cancelling the InputBox returns an empty string, so a cancelled or blank entry adds
        ' nothing.
        If Not sText.Trim = "" Then
            Dim nNode As New TreeNode(sText)
            ' The new category goes last; a parent with three children gives DisplayOrder 3, which
            ' matches the index the appended node receives.
            Dim iDisplayOrder As Integer = pNode.Nodes.Count
            Dim prow As DataRow = pNode.Tag
            ' Stays 0 when the parent is the root (no Tag), which makes the new row top-level with
            ' ParentID 0.
            Dim iCatID As Integer = 0
            Dim nds As New DataSet

            If prow IsNot Nothing Then
                iCatID = xNullFunctions.iNull(prow("CategoryID"), 0, True)
            End If

            ' New categories are client-owned rows in the hierarchy table, with HierarchyType 0
            ' and AuthType 3.
            sSQL = "INSERT INTO CaliberWebHierarchy (ClientID, HierarchyType, ParentID, CategoryType, CategoryName, DisplayOrder, AuthType) " & _
                    "VALUES (" & xNullFunctions.iNull(mClientID, 1, True) & _
                    ", " & 0 & _
                    ", " & xNullFunctions.iNull(iCatID, 1, True) & _
                    ", " & ImageIndex & _
                    ", " & xNullFunctions.sNull(sText, 1, True) & _
                    ", " & iDisplayOrder & _
                    ", " & 3 & _
                    ")"
            ' iCatID goes in holding the parent's ID and is then used as the CategoryID to reload,
            ' so its value after this call decides which row becomes the node's Tag.
            If DT.InsertUnique(sSQL, sErrMsg, iCatID) Then
                ' The constant IsGlobal 0 and Show 1 give the reloaded row the same columns as
                ' rows from LoadNodes, so the menu handlers can read it.
                sSQL = "SELECT 0 AS IsGlobal, 1 AS Show, CategoryID, ClientID, HierarchyType, ParentID, CategoryType, " & _
                        "CategoryName, DisplayOrder, AuthType " & _
                        "FROM CaliberWebHierarchy " & _
                        "WHERE CategoryID = " & xNullFunctions.iNull(iCatID, 1, True)
                DT.SelectFill(sSQL, "DC", nds, sErrMsg)
                ' Only the first row is used; if none comes back, the node's Tag stays Nothing.
                For Each irow As DataRow In nds.Tables("DC").Rows
                    nNode.Tag = irow
                    Exit For
                Next
                nNode.ImageIndex = ImageIndex
                nNode.SelectedImageIndex = ImageIndex
                ' The node is added only after the insert succeeds, which keeps the tree and the
                ' table in step.
                pNode.Nodes.Add(nNode)
                pNode.Expand()
            End If
        End If
    End Sub

    Private Sub ShowHideToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowHideToolStripMenuItem.Click
        Dim currentNode As TreeNode

        If tvMain.SelectedNode IsNot Nothing Then
            currentNode = tvMain.SelectedNode

            ' "Show" in the menu means the node is currently hidden, so the click shows it; for
            ' example, a hidden global node gives bShow True and the text becomes "Hide".
            Dim bShow As Boolean = ShowHideToolStripMenuItem.Text = "Show"
            ShowHideToolStripMenuItem.Text = IIf(bShow, "Hide", "Show")

            ShowHideGlobalNode(currentNode, bShow)
        End If
    End Sub

    ''' <summary>
    ''' Recurses through all descendants with the same bShow; only global nodes are written and
    ''' restyled, and client-owned descendants are visited but left as they are.
    ''' </summary>
    Private Sub ShowHideGlobalNode(ByRef n As TreeNode, ByVal bShow As Boolean)
        'Description: Shows or hides a global node and its child nodes for the client

        If n.Tag IsNot Nothing Then
            Dim grow As DataRow = CType(n.Tag, DataRow)
            Dim bIsGlobal As Boolean = xNullFunctions.bNull(grow("IsGlobal"), 0, True)
            Dim iCategoryID As Integer = xNullFunctions.iNull(grow("CategoryID"), 0, True)
            Dim sErrMsg As String = ""

            If bIsGlobal Then
                sSQL = "UPDATE CaliberWebHierarchy_ClientExceptions " & _
                        "SET Show = " & xNullFunctions.bNull(bShow, 1, True) & _
                        " WHERE CategoryID = " & xNullFunctions.iNull(iCategoryID, 1, True) & _
                        " AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
                ' The row, font and menu text change only after the database update succeeds, so a
                ' failure leaves the node as it was.
                If DT.Update(sSQL, sErrMsg) Then
                    grow("Show") = bShow
                    n.NodeFont = New Font(tvMain.Font, IIf(bShow, FontStyle.Regular, FontStyle.Strikeout))
                    ShowHideToolStripMenuItem.Text = IIf(bShow, "Hide", "Show")
                End If
            End If
            For Each snode As TreeNode In n.Nodes
                Call ShowHideGlobalNode(snode, bShow)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Swaps the selected node with its previous sibling and saves both new positions; for example,
    ''' a node at index 2 moves to 1 and the node that was at 1 gets DisplayOrder 2. Opening enables
    ''' this only for non-root nodes with Index &gt; 0.
    ''' </summary>
    Private Sub MoveUpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveUpToolStripMenuItem.Click
        Dim nNode As TreeNode
        Dim pnNode As TreeNode
        Dim parentNode As TreeNode
        Dim iIndex As Integer
        Dim sErrMsg As String = ""
        Dim bFromGlobal As Boolean = False
        Dim bToGlobal As Boolean = False

        If tvMain.SelectedNode IsNot Nothing Then
            nNode = tvMain.SelectedNode
            parentNode = nNode.Parent
            iIndex = nNode.Index
            pnNode = parentNode.Nodes(iIndex - 1)

            bFromGlobal = xNullFunctions.bNull(CType(nNode.Tag, DataRow).Item("IsGlobal"), 0, True)
            bToGlobal = xNullFunctions.bNull(CType(pnNode.Tag, DataRow).Item("IsGlobal"), 0, True)

            ' Removing the node changes the selection, so the node is reselected after it is
            ' reinserted one place earlier.
            parentNode.Nodes.Remove(nNode)
            parentNode.Nodes.Insert(iIndex - 1, nNode)
            tvMain.SelectedNode = nNode

            ' A global category keeps its client-specific order in its exceptions row; a
            ' client-owned one is updated in the hierarchy row, along with the modifier and time.
            If bFromGlobal Then
                sSQL = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & xNullFunctions.iNull(iIndex - 1, 1, True) & " " & _
                   "WHERE CategoryID = " & xNullFunctions.iNull(CType(nNode.Tag, DataRow).Item("CategoryID"), 1, True) & _
                    " AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
            Else
                sSQL = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & xNullFunctions.iNull(iIndex - 1, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " " & _
                   "WHERE CategoryID = " & xNullFunctions.iNull(CType(nNode.Tag, DataRow).Item("CategoryID"), 1, True)
            End If
            ' Update results are not checked; the tree has already been reordered either way.
            DT.Update(sSQL, sErrMsg)

            If bToGlobal Then
                sSQL = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & xNullFunctions.iNull(iIndex, 1, True) & " " & _
                   "WHERE CategoryID = " & xNullFunctions.iNull(CType(pnNode.Tag, DataRow).Item("CategoryID"), 1, True) & _
                    " AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
            Else
                sSQL = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & xNullFunctions.iNull(iIndex, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " " & _
                   "WHERE CategoryID = " & xNullFunctions.iNull(CType(pnNode.Tag, DataRow).Item("CategoryID"), 1, True)
            End If
            DT.Update(sSQL, sErrMsg)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the move-up handler, swapping with the next sibling; a node at index 1 moves to 2
    ''' and the node that was at 2 gets DisplayOrder 1. Opening enables this only when the node is
    ''' not last.
    ''' </summary>
    Private Sub MoveDownToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MoveDownToolStripMenuItem.Click
        Dim nNode As TreeNode
        Dim pnNode As TreeNode
        Dim iIndex As Integer
        Dim sErrMsg As String = ""
        Dim bFromGlobal As Boolean = False
        Dim bToGlobal As Boolean = False
        Dim parentNode As TreeNode

        If tvMain.SelectedNode IsNot Nothing Then
            nNode = tvMain.SelectedNode
            parentNode = nNode.Parent
            iIndex = nNode.Index
            pnNode = parentNode.Nodes(iIndex + 1)

            bFromGlobal = xNullFunctions.bNull(CType(nNode.Tag, DataRow).Item("IsGlobal"), 0, True)
            bToGlobal = xNullFunctions.bNull(CType(pnNode.Tag, DataRow).Item("IsGlobal"), 0, True)

            parentNode.Nodes.Remove(nNode)
            parentNode.Nodes.Insert(iIndex + 1, nNode)
            tvMain.SelectedNode = nNode

            If bFromGlobal Then
                sSQL = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & xNullFunctions.iNull(iIndex + 1, 1, True) & " " & _
                  "WHERE CategoryID = " & xNullFunctions.iNull(CType(nNode.Tag, DataRow).Item("CategoryID"), 1, True) & _
                   " AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
            Else
                sSQL = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & xNullFunctions.iNull(iIndex + 1, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " " & _
                  "WHERE CategoryID = " & xNullFunctions.iNull(CType(nNode.Tag, DataRow).Item("CategoryID"), 1, True)
            End If
            DT.Update(sSQL, sErrMsg)

            If bToGlobal Then
                sSQL = "UPDATE CaliberWebHierarchy_ClientExceptions SET DisplayOrder = " & xNullFunctions.iNull(iIndex, 1, True) & " " & _
                  "WHERE CategoryID = " & xNullFunctions.iNull(CType(pnNode.Tag, DataRow).Item("CategoryID"), 1, True) & _
                   " AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
            Else
                sSQL = "UPDATE CaliberWebHierarchy SET DisplayOrder = " & xNullFunctions.iNull(iIndex, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " " & _
                  "WHERE CategoryID = " & xNullFunctions.iNull(CType(pnNode.Tag, DataRow).Item("CategoryID"), 1, True)
            End If
            DT.Update(sSQL, sErrMsg)
        End If
    End Sub

    Private Sub CopyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyToolStripMenuItem.Click
        ' Clearing first leaves at most one of the Copy and Cut formats on the clipboard, and the
        ' Paste check tests for either.
        Clipboard.Clear()
        If tvMain.SelectedNode IsNot Nothing Then
            If tvMain.SelectedNode.Parent IsNot Nothing Then
                ' The clipboard receives the node's Handle under a custom format, not the node's
                ' data; the root cannot be copied.
                Clipboard.SetData("Copy:TreeNode", tvMain.SelectedNode.Handle)
            End If
        End If
    End Sub

    Private Sub CutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CutToolStripMenuItem.Click
        Clipboard.Clear()
        If tvMain.SelectedNode IsNot Nothing Then
            If tvMain.SelectedNode.Parent IsNot Nothing Then
                ' Cut is refused for global categories with a message, the same rule Opening
                ' applies to the menu item.
                If xNullFunctions.bNull(CType(tvMain.SelectedNode.Tag, DataRow).Item("IsGlobal"), 0, True) Then
                    MsgBox("You cannot cut a global category from the client dashboard.", MsgBoxStyle.Exclamation, "Cannot Cut Global Category")
                Else
                    Clipboard.SetData("Cut:TreeNode", tvMain.SelectedNode.Handle)
                End If
            End If
        End If
    End Sub

    Private Sub RenameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RenameToolStripMenuItem.Click
        If tvMain.SelectedNode IsNot Nothing Then
            If xNullFunctions.bNull(CType(tvMain.SelectedNode.Tag, DataRow).Item("IsGlobal"), 0, True) Then
                MsgBox("You cannot rename a global category.", MsgBoxStyle.Exclamation, "Cannot Rename Global Category")
            Else
                If tvMain.SelectedNode.Parent IsNot Nothing Then
                    ' LabelEdit is switched on here, so in-place editing starts only through
                    ' Rename.
                    tvMain.LabelEdit = True
                    tvMain.SelectedNode.BeginEdit()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the security dialog seeded with the current AuthType, then applies the result to the
    ''' selected node and all its descendants.
    ''' </summary>
    Private Sub SecurityToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SecurityToolStripMenuItem.Click
        If tvMain.SelectedNode IsNot Nothing Then
            Dim frmS As frmWebDocSecurity
            If tvMain.SelectedNode.Parent IsNot Nothing Then
                frmS = New frmWebDocSecurity(CType(tvMain.SelectedNode.Tag, DataRow).Item("AuthType"), mClientID, 0, CType(tvMain.SelectedNode.Tag, DataRow).Item("CategoryID"))
            ElseIf tvMain.SelectedNode.Nodes.Count > 0 Then
                ' The root has no row of its own, so the first child's AuthType seeds the dialog
                ' and CategoryID 0 is passed.
                frmS = New frmWebDocSecurity(CType(tvMain.SelectedNode.Nodes(0).Tag, DataRow).Item("AuthType"), mClientID, 0, 0)
            Else
                ' An empty tree seeds the dialog with 7, which sets the 4, 2 and 1 flags.
                frmS = New frmWebDocSecurity(&H7, mClientID, 0, 0)
            End If
            If frmS.ShowDialog() = Windows.Forms.DialogResult.OK Then
                With tvMain
                    ' bDocument True makes every link row written below use ItemType 0.
                    Call UpdateSecurity(.SelectedNode, frmS, True)
                End With
            End If
        End If
    End Sub


    ''' <summary>
    ''' Writes the dialog's security choice to pn and, recursively, to every descendant.
    ''' </summary>
    Private Sub UpdateSecurity(ByRef pn As TreeNode, ByRef f As frmWebDocSecurity, ByVal bDocument As Boolean)
        Dim iItemID As Integer = 0
        Dim iAuthType As Integer = 3
        Dim ns As String = ""

        ' In VB CInt(True) is -1, so the negation and Abs give 1 for checked and 0 for unchecked:
        ' Owners alone gives 2, Client Contacts alone 4, both 6, neither 0. The 1 flag is never
        ' set here, and the initial 3 is always overwritten.
        iAuthType = 2 * Math.Abs(-CInt(f.chkOwners.Checked)) + 4 * Math.Abs(-CInt(f.chkClientContacts.Checked))

        ' The root has no Tag and is skipped here, but its children are still processed below.
        If pn.Tag IsNot Nothing Then
            iItemID = CType(pn.Tag, DataRow).Item("CategoryID")
            ' A global category gets its per-client exception row updated; a client-owned row is
            ' updated directly, with audit columns.
            If xNullFunctions.bNull(CType(pn.Tag, DataRow).Item("IsGlobal"), 0, True) Then
                sSQL = "UPDATE CaliberWebHierarchy_ClientExceptions SET AuthType = " & xNullFunctions.iNull(iAuthType, 1, True) & " " & _
                      "WHERE CategoryID = " & xNullFunctions.iNull(iItemID, 1, True) & _
                       " AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
            Else
                sSQL = "UPDATE CaliberWebHierarchy SET AuthType = " & xNullFunctions.iNull(iAuthType, 1, True) & ", LastModified = GETDATE(), ModifiedBy = " & xNullFunctions.iNull(gUsr.RefID, 1, True) & " " & _
                 "WHERE CategoryID = " & xNullFunctions.iNull(iItemID, 1, True)

            End If
            DT.Update(sSQL, ns)
            ' Keeping the in-memory row in step means reselecting the node shows the new
            ' permissions without a reload.
            CType(pn.Tag, DataRow).Item("AuthType") = iAuthType
            'LinkClientContactGroupToWebItem
            sSQL = "DELETE FROM LinkClientContactGroupToWebItem WHERE ClientID = " & xNullFunctions.iNull(mClientID, 1, True) _
                 & " AND ItemType = " & IIf(bDocument, 0, 1) _
                 & " AND ItemID = " & xNullFunctions.iNull(iItemID, 1, True)
            ' The item's existing group links are removed every time, so unchecking Client
            ' Contacts or not choosing selected groups leaves none.
            DT.Delete(sSQL, ns, 0)
            ' Links are recreated only when Client Contacts are allowed and the selected-groups
            ' option is chosen, with one row per checked group and each item's Value used as the
            ' group ID.
            If f.chkClientContacts.Checked And f.rSelectedGroups.Checked Then
                For Each itm As ListItem In f.clstGroups.Items
                    If f.clstGroups.GetItemChecked(f.clstGroups.Items.IndexOf(itm)) Then
                        sSQL = "INSERT INTO LinkClientContactGroupToWebItem (ClientID, ItemType, ContactGroupID, ItemID) VALUES (" _
                           & xNullFunctions.iNull(mClientID, 1, True) & ", " _
                           & IIf(bDocument, 0, 1) & ", " _
                           & xNullFunctions.iNull(itm.Value, 1, True) & ", " _
                           & xNullFunctions.iNull(iItemID, 1, True) & ")"
                        DT.Insert(sSQL, ns)
                    End If
                Next
            End If
        End If
        For Each pNode As TreeNode In pn.Nodes
            Call UpdateSecurity(pNode, f, bDocument)
        Next
        ' This runs at every recursion level with the same computed value, so the label ends up
        ' showing the dialog's choice.
        Call ShowSecurityStatus(iAuthType)
    End Sub
End Class
