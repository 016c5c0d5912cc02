' Dialog that shows one client's web document categories as a tree and lets the user pick a
' folder, optionally with a dynamic folder format. On load the hierarchy rows for the client are
' fetched into a shared DataSet. If the client has none, the rows returned for ID 0 are copied
' into the client's exception table and the load repeats. The tree is then built recursively from
' ParentID links, and each node keeps its DataRow in Tag. Select is enabled only for nodes whose
' CategoryType is 1, and WebCategoryID reads the chosen row back from that Tag.
Imports AlmeVo
Imports ThemeTools.Functions
Imports ToolTips.ToolTipFunctions

Public Class frmSelectClientWebDocumentFolder

    Private mClientID As Integer
    Private rootNode As TreeNode
    ''' <summary>
    ''' Filled by LoadNodes and read by LoadSubNodes, so the tree always reflects the most recent
    ''' fetch.
    ''' </summary>
    Private ds As DataSet = New DataSet
    Private mWebCategoryID As Integer
    ''' <summary>
    ''' Set during tree building to the node whose CategoryID matches mWebCategoryID. It stays
    ''' Nothing when nothing matches.
    ''' </summary>
    Private mDefaultNode As TreeNode

    ''' <summary>
    ''' The flag shows or hides the dynamic-folder checkbox, its panel and the help icon together.
    ''' </summary>
    Public Sub New(ByVal cID As Integer, ByVal webCategoryID As Integer, ByVal bShowDynamicFolderOption As Boolean)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = cID
        mWebCategoryID = webCategoryID
        chkDynamic.Visible = bShowDynamicFolderOption
        pnlDynamic.Visible = bShowDynamicFolderOption
        pbHelp.Visible = bShowDynamicFolderOption
    End Sub

    Public Property UseDynamicFolder() As Boolean
        Get
            Return chkDynamic.Checked
        End Get
        Set(ByVal value As Boolean)
            chkDynamic.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Expects the selected node to carry a DataRow tag, which only loaded category nodes have; the
    ''' root node has no tag.
    ''' </summary>
    Public ReadOnly Property WebCategoryID As Integer
        Get
            Dim dr As DataRow = tvMain.SelectedNode.Tag
            Return CInt(dr("CategoryID"))
        End Get
    End Property

    Public Property DynamicFolderFormat As String
        Get
            Return txtFormat.Text
        End Get
        Set(ByVal value As String)
            txtFormat.Text = value
        End Set
    End Property

    Private Sub frmSelectClientWebDocumentFolder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadDocumentHierarchy()
        ' This runs after the selection made while loading, so Select starts disabled even if the
        ' preselected node is a type-1 folder.
        btnSelect.Enabled = False
    End Sub

    Private Sub LoadDocumentHierarchy()
        rootNode = CreateRootNode()
        LoadNodes()
        rootNode.Expand()
        ' Prefer the node matching the requested category, otherwise fall back to the root.
        If Not mDefaultNode Is Nothing Then
            tvMain.SelectedNode = mDefaultNode
        Else
            tvMain.SelectedNode = rootNode
        End If
    End Sub

    Private Function CreateRootNode() As TreeNode
        Dim rn As New TreeNode
        rn.Text = "All Documents"
        tvMain.Nodes.Add(rn)
        Return rn
    End Function

    Private Sub LoadNodes()
        Dim rv As Boolean
        Dim errstr As String = ""
        ds = New DataSet
        ' Clear first so a reload after copying rows does not duplicate nodes.
        rootNode.Nodes.Clear()
        rv = DT.SelectFill("EXEC CaliberWeb_LoadDocNodes " & xNullFunctions.iNull(mClientID, 1, True), "DocNodes", ds, errstr)
        If rv Then
            ' No rows for this client, so use the rows returned for ID 0 as a template.
            If ds.Tables("DocNodes").Rows.Count = 0 Then
                rv = DT.SelectFill("EXEC CaliberWeb_LoadDocNodes 0", "DocNodes", ds, errstr)
                If rv Then
                    If ds.Tables("DocNodes").Rows.Count > 0 Then
                        Dim sql As String = ""
                        For Each dr As DataRow In ds.Tables("DocNodes").Rows
                            ' Each template row is copied for this client with Show forced to 1.
                            sql = "INSERT INTO CaliberWebHierarchy_ClientExceptions (CategoryID, ClientID, DisplayOrder, Show, AuthType) VALUES (" & xNullFunctions.iNull(dr.Item("CategoryID"), 1, True) & ", " & xNullFunctions.iNull(mClientID, 1, True) & ", " & xNullFunctions.iNull(dr.Item("DisplayOrder"), 1, True) & ", 1, " & xNullFunctions.iNull(dr.Item("AuthType"), 1, True) & ")"
                            rv = DT.Insert(sql, errstr)
                            If Not rv Then
                                ' The first failed insert stops the copy, leaving the root with no
                                ' children.
                                Exit Sub
                            End If
                        Next dr
                        ' Reload so the rows now stored for the client build the tree.
                        LoadNodes()
                    End If
                End If
            Else
                LoadSubNodes(0, rootNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Depth-first: the children of catID are taken in DisplayOrder, starting at ParentID 0 for
    ''' top-level folders. Each child is filled in before it is added to its parent.
    ''' </summary>
    Private Sub LoadSubNodes(ByVal catID As Integer, ByRef pn As TreeNode)
        For Each dr As DataRow In ds.Tables("DocNodes").Select("ParentID = " & catID, "DisplayOrder")
            Dim n As New TreeNode(xNullFunctions.sNull(dr.Item("CategoryName"), 0, True))
            Dim bShow As Boolean = xNullFunctions.bNull(dr.Item("Show"), 0, True)
            ' A hidden row is skipped together with its whole subtree, because the recursion only
            ' happens here.
            If bShow = True Then
                n.ImageIndex = xNullFunctions.iNull(dr.Item("CategoryType"), 0, True)
                n.SelectedImageIndex = xNullFunctions.iNull(dr.Item("CategoryType"), 0, True)
                n.Tag = dr
                ' Zero means no preselection. For example, with mWebCategoryID 5, the row with
                ' CategoryID 5 becomes mDefaultNode.
                If mWebCategoryID > 0 And mWebCategoryID = xNullFunctions.iNull(dr.Item("CategoryID"), 0, True) Then
                    mDefaultNode = n
                End If
                LoadSubNodes(xNullFunctions.iNull(dr.Item("CategoryID"), 0, True), n)
                pn.Nodes.Add(n)
            End If
        Next dr
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub tvMain_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvMain.AfterSelect
        btnSelect.Enabled = False
        If Not e.Node Is Nothing Then
            If TypeOf e.Node.Tag Is DataRow Then
                Dim dr As DataRow = e.Node.Tag
                ' Only CategoryType 1 counts as a selectable folder. The same value also chooses
                ' the node's image.
                If xNullFunctions.iNull(dr.Item("CategoryType"), 0, True) = 1 Then
                    btnSelect.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub frmSelectClientWebDocumentFolder_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub chkDynamic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDynamic.CheckedChanged
        pnlDynamic.Enabled = chkDynamic.Checked
    End Sub

    ''' <summary>
    ''' Also handles the checkbox change, re-running the selection check against the current node.
    ''' </summary>
    Private Sub txtFormat_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFormat.TextChanged, chkDynamic.CheckedChanged
        tvMain_AfterSelect(tvMain, New TreeViewEventArgs(tvMain.SelectedNode))
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        ' Shows the help tooltip for the clicked icon.
        GetNaviToolTip(sender)
    End Sub

End Class
