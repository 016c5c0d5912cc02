' Shows a client's web document categories as a tree in a dialog and lets the user pick one. On
' load it adds an "All Documents" root, runs CaliberWeb_LoadDocNodes for the client into a
' DataSet, and builds child nodes recursively by ParentID. If the client has no rows, the rows
' returned for ID 0 are copied into CaliberWebHierarchy_ClientExceptions for this client and the
' load runs again. Select is enabled only when the focused node's row has CategoryType 1, and the
' outcome is returned through DialogResult.
Imports CaliberData
Imports SharedObjects

Public Class frmSelectClientWebDocumentFolder
    Private mClientID As Integer
    Private rootNode As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private ds As New DataSet

    Public Sub New(ByVal cID As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = cID
    End Sub

    Private Sub frmSelectClientWebDocumentFolder_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadDocumentHierarchy()
    End Sub

    Private Sub LoadDocumentHierarchy()
        rootNode = CreateRootNode()
        LoadNodes()
        rootNode.Expanded = True
    End Sub

    Private Function CreateRootNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim rn As DevExpress.XtraTreeList.Nodes.TreeListNode

        ' A parent ID of -1 adds the node at the top level, so every category hangs under this
        ' root.
        rn = tvMain.AppendNode("All Documents", -1)
        rn.SetValue(0, "All Documents")

        Return rn
    End Function

    Private Sub LoadNodes()
        Dim sSQL, sErrorString As String

        sSQL = ""
        sErrorString = ""
        ' Each load starts with a new DataSet, so the reload after seeding does not reuse the
        ' DocNodes table left by the empty query.
        ds = New DataSet

        rootNode.Nodes.Clear()

        If Globals.DT.SelectFill("EXEC CaliberWeb_LoadDocNodes " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True), "DocNodes", ds, sErrorString) Then
            If ds.Tables("DocNodes").Rows.Count = 0 Then
                ' With no client-specific rows, the rows returned for ID 0 are inserted for this
                ' client, keeping their DisplayOrder and AuthType and setting Show to 1.
                If Globals.DT.SelectFill("EXEC CaliberWeb_LoadDocNodes 0", "DocNodes", ds, sErrorString) Then
                    If ds.Tables("DocNodes").Rows.Count > 0 Then
                        For Each dr As DataRow In ds.Tables("DocNodes").Rows
                            sSQL = "INSERT INTO CaliberWebHierarchy_ClientExceptions (CategoryID, ClientID, DisplayOrder, Show, AuthType) VALUES (" & AlmeVo.xNullFunctions.iNull(dr("CategoryID"), 1, True) & ", " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(dr("DisplayOrder"), 1, True) & ", 1, " & AlmeVo.xNullFunctions.iNull(dr("AuthType"), 1, True) & ")"

                            If Not Globals.DT.Insert(sSQL, sErrorString) Then
                                ' A failed insert ends loading, which leaves only the empty root
                                ' in the tree.
                                Exit Sub
                            End If
                        Next

                        ' The reload expects the client query to return the rows just inserted,
                        ' which then go to LoadSubNodes.
                        LoadNodes()
                    End If
                End If
            Else
                ' Top-level categories are the rows whose ParentID is 0.
                LoadSubNodes(0, rootNode)
            End If
        End If
    End Sub

    Private Sub LoadSubNodes(ByVal catID As Integer, ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode)
        ' For example, catID 0 selects the top-level rows, sorted by DisplayOrder.
        Dim drSelected() As DataRow = ds.Tables("DocNodes").Select("ParentID = " & catID, "DisplayOrder")
        Dim bHasSubNodes As Boolean
        Dim n1 As DevExpress.XtraTreeList.Nodes.TreeListNode

        For Each dr As DataRow In drSelected
            n1 = tvMain.AppendNode(AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True), pn.Id)
            n1.SetValue(0, AlmeVo.xNullFunctions.sNull(dr("CategoryName"), 0, True))

            bHasSubNodes = AlmeVo.xNullFunctions.bNull(dr("IsGlobal"), 0, True)

            ' A row with Show false still gets a node, but it is hidden, has no Tag and has no
            ' children loaded, so it can never enable Select.
            If AlmeVo.xNullFunctions.bNull(dr("Show"), 0, True) Then
                n1.ImageIndex = AlmeVo.xNullFunctions.iNull(dr("CategoryType"), 0, True)
                ' The DataRow is stored on the node for the focus handler below to read.
                n1.Tag = dr
                LoadSubNodes(AlmeVo.xNullFunctions.iNull(dr("CategoryID"), 0, True), n1)
            Else
                n1.Visible = False
            End If
        Next
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectClientWebDocumentFolder_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(MyBase.ClientRectangle, e)
    End Sub

    Private Sub tvMain_AfterFocusNode(sender As Object, e As DevExpress.XtraTreeList.NodeEventArgs) Handles tvMain.AfterFocusNode
        ' Select is turned off first, so focusing the root or any node without a row leaves it
        ' disabled.
        btnSelect.Enabled = False

        If Not tvMain.SelectedNode Is Nothing AndAlso TypeOf tvMain.SelectedNode.Tag Is DataRow AndAlso AlmeVo.xNullFunctions.iNull(CType(tvMain.SelectedNode.Tag, DataRow)("CategoryType"), 0, True) = 1 Then
            btnSelect.Enabled = True
        End If
    End Sub
End Class
