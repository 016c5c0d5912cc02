' Shows a modal dialog with one combo box and reports the user's pick through read-only properties
' once the Select or Cancel button sets DialogResult. Each constructor fills the combo from a
' different kind of list: an ArrayList of ComboObj, ListItem objects, ComboObj objects matched
' against an ID, or arbitrary objects. They differ in whether they set the caption and label and
' whether they preselect an item. SelectedID turns the chosen item into an Integer according to
' its runtime type.
Imports SharedObjects.Globals
Imports Common_Objects
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Combobox

Public Class frmSelectFromList
    ''' <summary>
    ''' True only when an item is chosen; the Select button does not check this, so callers must.
    ''' </summary>
    Public ReadOnly Property ISValidated() As Boolean
        Get
            If cboList.SelectedItem Is Nothing Then Return False
            Return True
        End Get
    End Property
    Public ReadOnly Property SelectedID() As Integer
        Get
            ' Returning Nothing from an Integer property yields 0, so "no selection", an
            ' unrecognised item type and an item whose ID is 0 all give the same result.
            If cboList.SelectedItem Is Nothing Then Return Nothing

            ' The type is tested because the object-list constructor can load items of any type;
            ' ComboObj supplies ID and ListItem supplies Value.
            If TypeOf (cboList.SelectedItem) Is SharedObjects.ComboObj Then
                Return DirectCast(cboList.SelectedItem, SharedObjects.ComboObj).ID
            ElseIf TypeOf (cboList.SelectedItem) Is Common_Objects.ListItem Then
                Return DirectCast(cboList.SelectedItem, Common_Objects.ListItem).Value
            End If

            Return 0
        End Get
    End Property
    Public ReadOnly Property SelectedIndex() As Integer
        Get
            Return cboList.SelectedIndex
        End Get
    End Property
    Public ReadOnly Property SelectedItem() As Object
        Get
            Return cboList.SelectedItem
        End Get
    End Property
    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub
    Public Sub New(lst As ArrayList)
        ''*******************************************************************************
        ''   Purpose:    Class Constructor.
        ''
        ''   Args:       lst As ArrayList - ArrayList of SharedObjects.ComboObj
        ''*******************************************************************************
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' The loop variable is typed ComboObj, so an ArrayList element of any other type throws
        ' InvalidCastException here.
        Dim ci As SharedObjects.ComboObj
        For Each ci In lst
            Me.cboList.Items.Add(ci)
        Next
    End Sub
    Public Sub New(lst As List(Of Common_Objects.ListItem), bDisplayFirstItem As Boolean, Optional caption As String = "Select From List", Optional label As String = "Please make a selection from the following list:")
        ''*******************************************************************************
        ''   Purpose:    Class Constructor.
        ''
        ''   Args:       lst As List(Of Common_Objects.ListItem) - List of Common_Objects.ListItem
        ''*******************************************************************************
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        Me.Text = caption
        lblMessage.Text = label

        For Each li In lst
            Me.cboList.Items.Add(li)
        Next
        ' The Count check matters because setting SelectedIndex to 0 on an empty combo throws;
        ' with an empty list nothing is preselected.
        If bDisplayFirstItem And lst.Count > 0 Then
            cboList.SelectedIndex = 0
        End If
    End Sub
    Public Sub New(lst As List(Of SharedObjects.ComboObj), title As String, caption As String, selectedID As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        Dim defObj As SharedObjects.ComboObj = Nothing
        For Each co In lst
            Me.cboList.Items.Add(co)
            ' If several items share selectedID, the last one wins because defObj is overwritten;
            ' if none match, nothing is preselected.
            If co.ID = selectedID Then defObj = co
        Next
        ' Here title becomes the window caption and caption becomes the label text, unlike the
        ' other constructors.
        Me.Text = title
        lblMessage.Text = caption

        If Not defObj Is Nothing Then
            cboList.SelectedItem = defObj
        End If
    End Sub

    Public Sub New(lst As List(Of Object), Optional caption As String = "Select From List", Optional label As String = "Please make a selection from the following list:")
        ''*******************************************************************************
        ''   Purpose:    Class Constructor.
        ''
        ''*******************************************************************************
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        Me.Text = caption
        lblMessage.Text = label

        ' A Nothing list is accepted and leaves the combo empty.
        If lst IsNot Nothing Then
            For Each itm In lst
                Me.cboList.Items.Add(itm)
            Next
        End If
    End Sub
    Public Sub ClearList()
        ' Clearing also drops any current selection, so ISValidated becomes False.
        Me.cboList.Items.Clear()
    End Sub
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' Setting DialogResult closes a modal dialog with OK even when no item is selected.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmSelectFromList_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Repaints the gradient over the whole client area on every Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
