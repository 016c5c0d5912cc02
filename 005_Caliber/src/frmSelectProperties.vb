' Shows a tree of clients from gCore.Clients, with their child clients and nested groups, so the
' user can pick one. The form Load event builds the whole tree once by recursion, and the division
' filter is applied only to top-level clients. Each node keeps its Client or Group object in Tag.
' The Select button reads that Tag to decide whether to accept the focused node, based on
' GroupsOnly.
Imports Common_Objects
Imports DevExpress.XtraTreeList.Nodes
Imports AlmeVo.Enums
Imports DevExpress.XtraTreeList.Columns
Imports SharedObjects.Globals

Public Class frmSelectProperties
    ''' <summary>
    ''' When True, Select accepts only nodes whose Tag type is named Group, so client nodes are
    ''' rejected.
    ''' </summary>
    Public Property GroupsOnly As Boolean = False

    ''' <summary>
    ''' Division IDs that limit which top-level clients appear; an empty list shows every top-level
    ''' client.
    ''' </summary>
    Private DivisionIDs As New ArrayList
    ''' <summary>
    ''' A node whose first-column text is used to restore focus after loading.
    ''' </summary>
    Private SelNode As TreeListNode = Nothing

    Public Sub New(divIDs As ArrayList, Optional SelectedNode As TreeListNode = Nothing)
        ' This call is required by the designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
        Me.DivisionIDs = divIDs
        SelNode = SelectedNode
    End Sub

    Private Sub frmSelectProperties_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim nd As TreeListNode
        Dim ds As New DataSet

        ' Every AppendNode call below sits between BeginUnboundLoad and EndUnboundLoad, so the
        ' tree is refreshed once.
        tlMain.BeginUnboundLoad()

        LoadClientNodes(Nothing, Me.DivisionIDs)

        If Not SelNode Is Nothing Then
            ' The match is by display name only, so clients or groups with the same name cannot be
            ' told apart.
            tlMain.FocusedNode = tlMain.FindNodeByFieldValue(tlMain.Columns(0).FieldName, SelNode.GetDisplayText(0))
        End If


        tlMain.EndUnboundLoad()
    End Sub
    Private Sub LoadClientNodes(pn As TreeListNode, Optional divIDs As ArrayList = Nothing)
        Dim i As Integer = 0
        Dim ndC As TreeListNode
        Dim ds As New DataSet

        ' Recursive calls pass no division list, so child clients are never filtered by division.
        If divIDs Is Nothing Then divIDs = New ArrayList

        If Not pn Is Nothing Then
            If TypeOf pn.Tag Is Client Then i = DirectCast(pn.Tag, Common_Objects.Client).ClientID
        End If

        For Each cl As Common_Objects.Client In gCore.Clients
            ' And binds tighter than Or: either a root client (parent node Nothing) that passes
            ' the division filter, or a client whose ParentID equals the parent node's ClientID.
            If (i = 0) And cl.ParentType = ObjectTypes.RootItem And (divIDs.Contains(cl.DivisionID) Or divIDs.Count = 0) _
                Or (i > 0) And (cl.ParentType = ObjectTypes.Client) And (cl.ParentID = i) Then
                ndC = tlMain.AppendNode(New Object() {cl.Name}, pn, cl)

                ' Child clients are appended before this client's groups, so they appear above the
                ' groups under the same parent.
                LoadClientNodes(ndC)
                LoadGroupNodes(ndC, ObjectTypes.Client)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Groups nest to any depth; pType says whether to read Groups from a Client or a Group tag,
    ''' and any other type adds nothing.
    ''' </summary>
    Private Sub LoadGroupNodes(pn As TreeListNode, pType As ObjectTypes)
        Dim ds As New DataSet

        If pType = ObjectTypes.Client Then
            Dim cl As Common_Objects.Client = DirectCast(pn.Tag, Common_Objects.Client)

            For Each gp As Common_Objects.Group In cl.Groups
                Dim nd As TreeListNode = tlMain.AppendNode(New Object() {gp.Name}, pn, gp)

                LoadGroupNodes(nd, ObjectTypes.Group)
            Next
        ElseIf pType = ObjectTypes.Group Then
            Dim gp As Common_Objects.Group = DirectCast(pn.Tag, Common_Objects.Group)

            For Each gp1 As Common_Objects.Group In gp.Groups
                Dim nd As TreeListNode = tlMain.AppendNode(New Object() {gp1.Name}, pn, gp1)

                LoadGroupNodes(nd, ObjectTypes.Group)
            Next
        End If
    End Sub

    Private Sub btnSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSelect.Click
        If Not tlMain.FocusedNode Is Nothing Then
            ' The runtime type name is compared as text; with GroupsOnly False, any focused node
            ' is accepted.
            If (GroupsOnly = False) Or (tlMain.FocusedNode.Tag.GetType.Name = "Group") Then
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                MsgBox("You must first select a property (not a client).  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Property Not Selected")
            End If
        Else
            MsgBox("You must first select a property.  Please try again.", MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "Property Not Selected")
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Cancel closes the dialog without checking the focused node.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

End Class
