' A DevExpress checked list box is driven by an observable collection that keeps one check flag
' per item. TGCheckedListBox mirrors that collection into the base control's own row list.
' Assigning Items copies every entry with its flag, and the collection's ItemAdded, ItemInserted
' and ItemRemoved events, plus its Reset notification, replay later changes at the same indices.
' When the user toggles a box, the handler writes the new state back into the flag list and
' re-raises it as a Windows Forms ItemCheck event. Rows, items and flags are all addressed by
' position, so they must stay in the same order and length.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data.Common
Imports DevExpress.XtraEditors.Controls

Public Class TGCheckedListBox
    Inherits DevExpress.XtraEditors.CheckedListBoxControl

    ''' <summary>
    ''' Shared result list for GetItems; it is cleared and refilled on every call, so a list
    ''' returned earlier changes as well.
    ''' </summary>
    Private ar As ArrayList = New ArrayList()
    Private Sub mItems_ItemRemoved(index As Integer) Handles mItems.ItemRemoved
        ' Removing by index drops the row at the same position where the collection removed its
        ' item and flag.
        MyBase.Items.RemoveAt(index)
    End Sub

    ''' <summary>
    ''' Hides the base event so subscribers receive Windows Forms arguments carrying both the new
    ''' and the previous check state.
    ''' </summary>
    Public Shadows Event ItemCheck(sender As Object, e As System.Windows.Forms.ItemCheckEventArgs)

    Public Sub New()
    End Sub

    Public Property FormattingEnabled As Boolean
        Set(value As Boolean)
        End Set
        Get
        End Get
    End Property

    Public Function CheckedItems() As ArrayList
        ' With no collection assigned yet, a new empty list is returned rather than Nothing.
        If mItems IsNot Nothing Then
            Return mItems.CheckedItems()
        Else
            Return New ArrayList
        End If
    End Function

    Public Function CheckUncheckAll(checkingAll As Boolean, ByRef erMsg As String) As Boolean
        Try
            ' The count comes from the mirrored collection, which the Items getter creates if
            ' absent, while the loop walks the base control's rows. An exception stops the loop,
            ' leaves earlier rows changed, and returns False with the exception text in erMsg.
            If Me.Items.Count > 0 Then
                For Each cil As CheckedListBoxItem In MyBase.Items
                    If checkingAll Then
                        cil.CheckState = CheckState.Checked
                    Else
                        cil.CheckState = CheckState.Unchecked
                    End If
                Next
            End If
        Catch ex As Exception
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    Public Function GetItems() As ArrayList
        ar.Clear()
        Dim listItems = MyBase.Items
        For Each cbi As CheckedListBoxItem In listItems
            ' Each value is converted to its own runtime type, so the list holds the stored values
            ' rather than the row wrappers.
            Dim itemType As Type = cbi.Value.[GetType]()
            ar.Add(CTypeDynamic(cbi.Value, itemType))
        Next
        Return ar
    End Function

    ''' <summary>
    ''' Assigning a collection replaces the visible list with its current items; later changes
    ''' are mirrored.
    ''' </summary>
    Private WithEvents mItems As ObservableCLBRangeCollection(Of Object)
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
    Public Property Items As ObservableCLBRangeCollection(Of Object)
        Set(value As ObservableCLBRangeCollection(Of Object))
            ' The old rows are dropped before the new collection is adopted. The reference is
            ' kept, not copied, and WithEvents moves the handlers to it, so later changes are
            ' mirrored.
            MyBase.Items.Clear()
            mItems = value
            If mItems IsNot Nothing Then
                For i As Integer = 0 To mItems.Count - 1
                    MyBase.Items.Add(mItems(i), mItems.GetItemChecked(i))
                Next
            End If
        End Set
        Get
            ' Created on first read, so callers can add items without assigning a collection
            ' first.
            If mItems Is Nothing Then
                mItems = New ObservableCLBRangeCollection(Of Object)
            End If
            Return mItems
        End Get
    End Property
    Private Sub mItems_CollectionChanged(sender As Object, e As System.Collections.Specialized.NotifyCollectionChangedEventArgs) Handles mItems.CollectionChanged
        ' The collection's own Add and Insert overloads write to its inner list and raise no
        ' CollectionChanged, so this handler sees only changes made through the inherited path.
        ' Clear, for example, reports Reset, and that empties both the rows and the flag list
        ' here.
        Select Case e.Action
            Case System.Collections.Specialized.NotifyCollectionChangedAction.Add
                For Each item In e.NewItems
                    MyBase.Items.Add(item)
                Next
            Case System.Collections.Specialized.NotifyCollectionChangedAction.Reset
                MyBase.Items.Clear()
                mItems.CheckedBoolList.Clear()
        End Select
    End Sub
    Private Sub mItems_ItemAdded(obj As Object, [checked] As Boolean) Handles mItems.ItemAdded
        MyBase.Items.Add(obj, [checked])
    End Sub

    Private Sub mItems_ItemInserted(index As Integer, obj As Object, [checked] As Boolean) Handles mItems.ItemInserted
        ' Wraps the object so its check state can be set before insertion; a False flag leaves the
        ' wrapper's default state.
        Dim itm As CheckedListBoxItem = New CheckedListBoxItem(obj)
        If [checked] Then
            itm.CheckState = CheckState.Checked
        End If
        MyBase.Items.Insert(index, itm)
    End Sub
    Private Sub TGCheckedListBox_ItemCheck(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles MyBase.ItemCheck
        ' The stored flag is read before it is overwritten so that the re-raised event can report
        ' the previous state.
        Dim prevState As CheckState = If(mItems.GetItemChecked(e.Index), CheckState.Checked, CheckState.Unchecked)
        Select Case e.State
            Case CheckState.Unchecked
                mItems.SetItemChecked(e.Index, False)
            Case CheckState.Checked
                mItems.SetItemChecked(e.Index, True)
            ' An indeterminate state is stored as unchecked, since the flag list holds only True
            ' or False.
            Case Else
                mItems.SetItemChecked(e.Index, False)
        End Select
        Dim temp As System.Windows.Forms.ItemCheckEventArgs = New System.Windows.Forms.ItemCheckEventArgs(e.Index, e.State, prevState)
        RaiseEvent ItemCheck(sender, temp)
    End Sub
    Public Overrides Property SelectedItem As Object
        Set(value As Object)
            Try
                ' A value held in the mirror selects its index directly; otherwise entries that
                ' are row wrappers holding the same object reference are matched. Exceptions are
                ' discarded, leaving the selection unchanged.
                If Items.Contains(value) Then
                    SelectedIndex = Items.IndexOf(value)
                Else
                    For Each itm In Items
                        If TypeOf itm Is CheckedListBoxItem Then
                            If CType(itm, CheckedListBoxItem).Value Is value Then
                                SelectedIndex = Items.IndexOf(itm)
                            End If
                        End If
                    Next
                End If
            Catch ex As Exception

            End Try

        End Set
        Get
            ' Reads the base row at SelectedIndex and unwraps its value when one is set; a failed
            ' lookup, such as having no selection, returns Nothing.
            Dim itm As Object = Nothing
            Try
                Dim l As Integer = SelectedIndex
                itm = MyBase.Items(l)
                If TypeOf itm Is CheckedListBoxItem Then
                    If Not CType(itm, CheckedListBoxItem).Value Is Nothing Then
                        itm = CType(itm, CheckedListBoxItem).Value
                    End If
                End If
            Catch ex As Exception

            End Try
            Return itm
        End Get
    End Property
    Public Shadows Sub ClearSelected()

    End Sub

    Public Overloads Property IntegralHeight As Boolean
        Set(value As Boolean)
        End Set
        Get
        End Get
    End Property
    Private mSorted As Boolean = False
    ''' <summary>
    ''' Stored and returned only; nothing in this class acts on it.
    ''' </summary>
    Public Overloads Property Sorted As Boolean
        Set(value As Boolean)
            mSorted = value
        End Set
        Get
            Return mSorted
        End Get
    End Property
    Private m3d As Boolean = False
    Public Overloads Property ThreeDCheckBoxes As Boolean
        Set(value As Boolean)
            m3d = value
        End Set
        Get
            Return m3d
        End Get
    End Property
End Class

''' <summary>
''' Extends ObservableCollection with a parallel list of Boolean check flags, where flag i belongs
''' to item i.
''' </summary>
Public Class ObservableCLBRangeCollection(Of T)
    Inherits ObservableCollection(Of T)

    Private mChecked As List(Of Boolean) = New List(Of Boolean)

    ''' <summary>
    ''' A replacement list must have exactly one flag per item, because every indexed method assumes
    ''' equal lengths.
    ''' </summary>
    Public Property CheckedBoolList As List(Of Boolean)
        Get
            Return mChecked
        End Get
        Set(value As List(Of Boolean))
            mChecked = value
        End Set
    End Property
    Public Sub New()
    End Sub
    Public Function CheckedItems() As ArrayList
        Dim ar As ArrayList = New ArrayList
        ' Walks the flag list; an index with no matching item is skipped by the empty handler.
        For i As Integer = 0 To mChecked.Count - 1 Step +1
            Try
                If mChecked(i) Then
                    ar.Add(Me.Items(i))
                End If
            Catch ex As Exception

            End Try
        Next
        Return ar
    End Function
    Public Function GetItemChecked(i As Integer) As Boolean
        Return mChecked(i)
    End Function

    ''' <summary>
    ''' Raises ItemChecked, whereas SetItemCheckedInternal updates the flag without notifying
    ''' anyone.
    ''' </summary>
    Public Sub SetItemChecked(i As Integer, checked As Boolean)
        mChecked(i) = checked
        RaiseEvent ItemChecked(i, checked)
    End Sub
    Public Sub SetItemCheckedInternal(i As Integer, checked As Boolean)
        mChecked(i) = checked
    End Sub

    ' adds an item to the collection
    Public Overloads Sub Add(ByVal obj As T, [checked] As Boolean)
        ' Writes to the inner list, so no CollectionChanged notification is raised; ItemAdded
        ' carries the item to the list box instead.
        MyBase.Items.Add(obj)
        Me.mChecked.Add([checked])
        RaiseEvent ItemAdded(obj, [checked])
    End Sub
    Public Overloads Sub Add(ByVal obj As T)
        MyBase.Items.Add(obj)
        Me.mChecked.Add(False)
        RaiseEvent ItemAdded(obj, False)
    End Sub

    ' adds a list of items to the collection
    Public Overloads Sub AddRange(ByVal collection As ICollection)
        ' Each element is cast to T; one that cannot be converted throws after the earlier
        ' elements have already been added.
        For Each i As T In collection
            MyBase.Items.Add(i)
            Me.mChecked.Add(False)
            RaiseEvent ItemAdded(i, False)
        Next
    End Sub
    Public Overloads Sub RemoveAt(ByVal i As Integer)
        MyBase.Items.RemoveAt(i)
        Me.mChecked.RemoveAt(i)
        RaiseEvent ItemRemoved(i)
    End Sub
    Public Overloads Sub Remove(ByVal obj As T)
        ' The index is taken before removal so that ItemRemoved can name the position; an object
        ' not present gives -1, and RemoveAt then throws.
        Dim index As Integer = MyBase.Items.IndexOf(obj)
        Me.mChecked.RemoveAt(index)
        MyBase.Items.Remove(obj)
        RaiseEvent ItemRemoved(index)
    End Sub
    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal obj As T)
        ' Inserts an unchecked flag at the same index so that items and flags stay aligned.
        MyBase.Items.Insert(iIndex, obj)
        Me.mChecked.Insert(iIndex, False)
        RaiseEvent ItemInserted(iIndex, obj, False)
    End Sub
    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal obj As T, ByVal bChecked As Boolean)
        MyBase.Items.Insert(iIndex, obj)
        Me.mChecked.Insert(iIndex, bChecked)
        RaiseEvent ItemInserted(iIndex, obj, bChecked)
    End Sub
    Public Event ItemAdded(obj As Object, checked As Boolean)
    Public Event ItemChecked(i As Integer, checked As Boolean)
    Public Event ItemInserted(index As Integer, obj As Object, checked As Boolean)
    Public Event ItemRemoved(index As Integer)

End Class
