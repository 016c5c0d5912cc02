Imports System.ComponentModel

''' <summary>
''' The program's combo box: a ComboBoxEdit that also takes the WinForms ComboBox settings its
''' Designer files write (Items, DropDownStyle, MaxDropDownItems, Sorted, DroppedDown ...).
''' Items are the editor's Properties.Items; DropDownList allows no typed text.
''' </summary>
Public Class BMComboBox
    Inherits DevExpress.XtraEditors.ComboBoxEdit

    Public Event DropDownClosed As EventHandler

    Public Sub New()
        MyBase.New()
        AddHandler Me.Closed, Sub(s, e) RaiseEvent DropDownClosed(Me, EventArgs.Empty)
    End Sub

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Items As DevExpress.XtraEditors.Repository.ComboBoxItemCollection
        Get
            Return Properties.Items
        End Get
    End Property

    ''' <summary>Adds an item to the list.</summary>
    Public Sub AddItem(ByVal item As Object)
        Properties.Items.Add(item)
    End Sub

    ''' <summary>Empties the list.</summary>
    Public Sub ClearItems()
        Properties.Items.Clear()
    End Sub

    ''' <summary>The list's items, in order: the live list, so an item added to it shows in the combo.</summary>
    Public Function GetItems() As DevExpress.XtraEditors.Repository.ComboBoxItemCollection
        Return Properties.Items
    End Function

    Public Property AutoCompleteCustomSource As AutoCompleteStringCollection
    Public Property AutoCompleteMode As AutoCompleteMode = AutoCompleteMode.None
    Public Property AutoCompleteSource As AutoCompleteSource = AutoCompleteSource.None
    Public Property DrawMode As DrawMode = DrawMode.Normal
    Public Property DropDownWidth As Integer
    Public Property FormattingEnabled As Boolean

    Public Property DropDownStyle As ComboBoxStyle
        Get
            Return If(Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard, ComboBoxStyle.DropDown, ComboBoxStyle.DropDownList)
        End Get
        Set(value As ComboBoxStyle)
            Properties.TextEditStyle = If(value = ComboBoxStyle.DropDownList, DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor, DevExpress.XtraEditors.Controls.TextEditStyles.Standard)
        End Set
    End Property

    Public Property MaxDropDownItems As Integer
        Get
            Return Properties.DropDownRows
        End Get
        Set(value As Integer)
            Properties.DropDownRows = value
        End Set
    End Property

    Public Property Sorted As Boolean
        Get
            Return Properties.Sorted
        End Get
        Set(value As Boolean)
            Properties.Sorted = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DroppedDown As Boolean
        Get
            Return IsPopupOpen
        End Get
        Set(value As Boolean)
            If value Then
                ShowPopup()
            ElseIf IsPopupOpen Then
                ClosePopup()
            End If
        End Set
    End Property

End Class
