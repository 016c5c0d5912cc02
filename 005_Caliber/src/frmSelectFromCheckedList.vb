''' <summary>
''' A multi-select dialog filled with either ComboObj or ListItem objects, each added checked or
''' unchecked according to the constructor's flag. The same flag sets the toggle button's caption on
''' load, and each toggle click then flips every item and the caption. After OK, callers read
''' IsValidated, SelectedIDs or SelectedItems, each taken from the items checked at the moment of
''' the call.
''' </summary>
Public Class frmSelectFromCheckedList
    ''' <summary>
    ''' Defaults to True, so the parameterless constructor, which adds no items, still shows
    ''' "Uncheck All" on load.
    ''' </summary>
    Private bAllChecked As Boolean = True
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    Public Sub New(lst As List(Of SharedObjects.ComboObj), bCheckAll As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        bAllChecked = bCheckAll
        For Each obj As SharedObjects.ComboObj In lst
            clstList.Items.Add(obj, bAllChecked)
        Next
    End Sub

    Public Sub New(lst As List(Of Common_Objects.ListItem), bCheckAll As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        bAllChecked = bCheckAll
        For Each obj As Common_Objects.ListItem In lst
            clstList.Items.Add(obj, bAllChecked)
        Next
    End Sub

    Public ReadOnly Property IsValidated() As Boolean
        Get
            Return clstList.CheckedItems.Count > 0
        End Get
    End Property

    Public ReadOnly Property SelectedIDs() As List(Of Integer)
        Get
            Dim lst As New List(Of Integer)
            For Each item In clstList.CheckedItems
                If TypeOf item Is SharedObjects.ComboObj Then
                    Dim obj As SharedObjects.ComboObj = item : lst.Add(obj.ID)
                ElseIf TypeOf item Is Common_Objects.ListItem Then
                    ' ListItem values go through CInt, so a Value that is not numeric throws here
                    ' instead of being skipped.
                    Dim obj As Common_Objects.ListItem = item : lst.Add(CInt(obj.Value))
                End If
            Next
            Return lst
        End Get
    End Property

    Public ReadOnly Property SelectedItems() As CheckedListBox.CheckedItemCollection
        Get
            Return clstList.CheckedItems
        End Get
    End Property

    Private Sub frmSelectFromCheckedList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If bAllChecked = True Then
            btnCheckAll.Text = "Uncheck All"
        Else
            btnCheckAll.Text = "Check All"
        End If
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub CheckAll_Click(sender As Object, e As EventArgs) Handles btnCheckAll.Click
        ' The caption serves as the state. "Uncheck All" means this click unchecks every item, so
        ' three checked items become unchecked and the caption turns to "Check All". Checking
        ' items one by one never changes the caption.
        Dim bCkAll As Boolean = btnCheckAll.Text = "Uncheck All"
        For i As Integer = 0 To clstList.Items.Count - 1
            clstList.SetItemChecked(i, bCkAll = False)
        Next
        If bCkAll = True Then
            btnCheckAll.Text = "Check All"
        Else
            btnCheckAll.Text = "Uncheck All"
        End If
    End Sub
End Class
