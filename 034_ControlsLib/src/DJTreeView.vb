' Adapts the DevExpress tree list to TreeView-style members. SelectedNode offers one node on top
' of the multi-node Selection, GetNodeAt hit-tests a point, and Nodes builds a flat list from the
' tree's node list. The AppendNode overloads pass straight to the base class. The constructor
' hides the expand/collapse menu items, and the row height is set to 22 when the control loads.
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes

Public Class DJTreeView
    Inherits DevExpress.XtraTreeList.TreeList

#Region "Events"
    Public Event DragOverNode(ByVal [e] As Object, ByVal sender As EventArgs)
    Public Event DragEnding(ByVal [e] As Object, ByVal sender As EventArgs)
    Public Event DragEnded(ByVal [e] As Object, ByVal sender As EventArgs)
#End Region
#Region "Properties"
    Public Shadows Property SelectedNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
        Get
            ' Only the first entry of Selection is returned, even when several nodes are selected.
            ' An empty selection returns Nothing.
            If Selection.Count > 0 Then
                Return Selection.Item(0)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal value As DevExpress.XtraTreeList.Nodes.TreeListNode)
            ' Clearing first makes the assigned node the only selected one. Assigning Nothing just
            ' empties the selection and leaves FocusedNode as it was.
            Selection.Clear()
            If value IsNot Nothing Then
                Selection.Add(value)
                FocusedNode = value
                value.Selected = True
            End If
        End Set
    End Property
#End Region

#Region "Methods"
    Public Shadows Sub ClearSelection()
        Selection.Clear()
    End Sub
    Public Shadows Function AppendNode(ByVal nodeData As Object, ByVal parentNodeID As Integer) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Return MyBase.AppendNode(nodeData, parentNodeID)
    End Function
    Public Shadows Function AppendNode(ByVal nodeData As Object, ByVal parentNodeID As Integer, ByVal tag As Object) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Return MyBase.AppendNode(nodeData, parentNodeID, tag)
    End Function
    Public Shadows Function GetNodeAt(ByVal p As Point) As DevExpress.XtraTreeList.Nodes.TreeListNode
        ' A point that falls on no row yields no node.
        Return CalcHitInfo(p).Node
    End Function
    Public Shadows Function GetNodeAt(x As Integer, y As Integer) As DevExpress.XtraTreeList.Nodes.TreeListNode
        Return GetNodeAt(New Point(x, y))
    End Function
    Public Shadows ReadOnly Property Nodes() As List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
        Get
            Dim treeNodeList = New List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()

            ' A new list is built on every read, so adding to or removing from the returned list
            ' does not change the tree.
            For Each node As Object In GetNodeList()
                treeNodeList.Add(CType(node, DevExpress.XtraTreeList.Nodes.TreeListNode))
            Next

            Return treeNodeList
        End Get
    End Property
    Public Shadows Property SelectedNodes() As List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
        Get

        End Get
        Set(ByVal value As List(Of DevExpress.XtraTreeList.Nodes.TreeListNode))

        End Set
    End Property
    Public Shadows Property AllowDragDrop() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    Public Sub New()
        MyBase.New
        Me.OptionsMenu.ShowExpandCollapseItems = False
    End Sub
#End Region

    Private Sub DJTreeView_Load(sender As Object, e As EventArgs) Handles Me.Load
        MyBase.RowHeight = 22
    End Sub
End Class
