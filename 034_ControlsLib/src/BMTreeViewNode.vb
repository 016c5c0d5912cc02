''' <summary>
''' Tree list node for the DevExpress TreeList that keeps its own Value, Text and ToolTipText in
''' private fields, separate from the cell values held by the base node. Parent returns the base
''' ParentNode as a BMTreeViewNode. The copy constructor takes only the other node's Id and owner.
''' The string constructor puts its argument into column 0 of an unowned node with Id 0 and leaves
''' Text empty.
''' </summary>
Public Class BMTreeViewNode
    Inherits DevExpress.XtraTreeList.Nodes.TreeListNode


    Private mValue As Object = Nothing
    Private mText As String = ""
    Private mToolTipText As String = ""

    Public Property Value As Object
        Get
            Return Me.mValue
        End Get
        Set(ByVal Value As Object)
            Me.mValue = Value
        End Set
    End Property

    Public Property Text As String
        Get
            Return Me.mText
        End Get
        Set(ByVal Value As String)
            Me.mText = Value
        End Set
    End Property

    Public Property ToolTipText As String
        Get
            Return Me.mToolTipText
        End Get
        Set(ByVal Value As String)
            Me.mToolTipText = Value
        End Set
    End Property

    Public ReadOnly Property Parent As BMTreeViewNode
        Get
            Return MyBase.ParentNode
        End Get
    End Property

    Public Sub New(ByVal id As Integer, ByVal owner As DevExpress.XtraTreeList.Nodes.TreeListNodes)
        MyBase.New(id, owner)
    End Sub

    Public Sub New(ByVal tvn As BMTreeViewNode)

        MyBase.New(tvn.Id, tvn.owner)
    End Sub

    Public Sub New(ByVal nodeSTR As String)
        MyBase.New(0, Nothing)
        Me.SetValue(0, nodeSTR)
    End Sub
End Class
