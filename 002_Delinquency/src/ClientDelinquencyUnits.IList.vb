''' <summary>
''' The rest of IList for ClientDelinquencyUnits. The callers look units up by their unit account
''' id (Contains(id), IndexOf(id)), which mARUnitIds holds index-aligned with mDelinquencyUnits; an
''' item itself is looked up in mDelinquencyUnits. Every change keeps both lists aligned.
''' </summary>
Partial Public Class ClientDelinquencyUnits

    Public Function Contains(ByVal value As Object) As Boolean Implements IList.Contains
        Return IndexOf(value) >= 0
    End Function

    Public Function IndexOf(ByVal value As Object) As Integer Implements IList.IndexOf
        If TypeOf value Is DelinquencyUnitItems Then
            Return mDelinquencyUnits.IndexOf(value)
        End If
        Return mARUnitIds.IndexOf(CInt(value))
    End Function

    ''' <summary>
    ''' The items of a unit account on one transaction account, or Nothing: a unit account's items on
    ''' another transaction account are a separate entry.
    ''' </summary>
    Public Function Find(ByVal unitAccountID As Integer, ByVal tAcctID As Integer) As DelinquencyUnitItems
        For Each items As DelinquencyUnitItems In mDelinquencyUnits
            If items.UnitAccountID = unitAccountID AndAlso items.TAcctID = tAcctID Then Return items
        Next
        Return Nothing
    End Function

    Public Sub Insert(ByVal index As Integer, ByVal value As Object) Implements IList.Insert
        mDelinquencyUnits.Insert(index, value)
        mARUnitIds.Insert(index, DirectCast(value, DelinquencyUnitItems).UnitAccountID)
    End Sub

    Public Sub Remove(ByVal value As Object) Implements IList.Remove
        Dim i As Integer = IndexOf(value)
        If i >= 0 Then RemoveAt(i)
    End Sub

    Public Sub RemoveAt(ByVal index As Integer) Implements IList.RemoveAt
        mDelinquencyUnits.RemoveAt(index)
        mARUnitIds.RemoveAt(index)
    End Sub

    Public Sub Clear() Implements IList.Clear
        mDelinquencyUnits.Clear()
        mARUnitIds.Clear()
    End Sub

    Public Sub CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
        mDelinquencyUnits.CopyTo(array, index)
    End Sub

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return mDelinquencyUnits.GetEnumerator()
    End Function

End Class
