Imports System.Collections.ObjectModel
Imports System.Collections.Specialized

''' <summary>
''' An observable list. The Designer files see a combo's
''' Items as one: the conversion from a combo's item list gives a collection whose changes are
''' written through to that list.
''' </summary>
Public Class ObservableRangeCollection(Of T)
    Inherits ObservableCollection(Of T)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of T))
        MyBase.New(collection)
    End Sub

    Public Shared Narrowing Operator CType(ByVal list As DevExpress.XtraEditors.Controls.ComboBoxItemCollection) As ObservableRangeCollection(Of T)
        Dim view As New ObservableRangeCollection(Of T)(list.Cast(Of T)())
        AddHandler view.CollectionChanged,
            Sub(sender As Object, e As NotifyCollectionChangedEventArgs)
                If e.Action = NotifyCollectionChangedAction.Add Then
                    Dim at As Integer = e.NewStartingIndex
                    For Each item As Object In e.NewItems
                        list.Insert(at, item)
                        at += 1
                    Next
                Else
                    list.Clear()
                    For Each item As T In view
                        list.Add(item)
                    Next
                End If
            End Sub
        Return view
    End Operator
End Class
