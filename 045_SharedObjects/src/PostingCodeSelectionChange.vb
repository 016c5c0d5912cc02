' Tracks granular add/remove diffs of posting-code selection.

Public NotInheritable Class PostingCodeSelectionChange
    Private ReadOnly mAdded As Integer()
    Private ReadOnly mRemoved As Integer()
    Private ReadOnly mUnchanged As Integer()

    Private Sub New(added As Integer(), removed As Integer(), unchanged As Integer())
        mAdded = added
        mRemoved = removed
        mUnchanged = unchanged
    End Sub

    Public ReadOnly Property Added() As Integer()
        Get
            Return mAdded
        End Get
    End Property

    Public ReadOnly Property Removed() As Integer()
        Get
            Return mRemoved
        End Get
    End Property

    Public ReadOnly Property Unchanged() As Integer()
        Get
            Return mUnchanged
        End Get
    End Property

    ''' <summary>
    ''' Only Added and Removed count, so a selection whose IDs all fall in Unchanged has no changes.
    ''' </summary>
    Public ReadOnly Property HasChanges() As Boolean
        Get
            Return mAdded.Length > 0 OrElse mRemoved.Length > 0
        End Get
    End Property

    ''' <summary>
    ''' Either argument may be Nothing and is then treated as empty. The HashSets drop duplicates,
    ''' and each result array is sorted ascending. For example, before {3, 1, 2, 2} and after {4, 3}
    ''' give Added [4], Removed [1, 2] and Unchanged [3].
    ''' </summary>
    Public Shared Function Compute(ByVal before As IEnumerable(Of Integer), ByVal after As IEnumerable(Of Integer)) As PostingCodeSelectionChange
        Dim beforeSet As New HashSet(Of Integer)(If(before, Enumerable.Empty(Of Integer)()))
        Dim afterSet As New HashSet(Of Integer)(If(after, Enumerable.Empty(Of Integer)()))

        Dim added As Integer() = afterSet.Where(Function(id) Not beforeSet.Contains(id)).OrderBy(Function(id) id).ToArray()
        Dim removed As Integer() = beforeSet.Where(Function(id) Not afterSet.Contains(id)).OrderBy(Function(id) id).ToArray()
        Dim unchanged As Integer() = beforeSet.Where(Function(id) afterSet.Contains(id)).OrderBy(Function(id) id).ToArray()

        Return New PostingCodeSelectionChange(added, removed, unchanged)
    End Function

    ''' <summary>
    ''' Keeps input order and duplicates. It skips Nothing, DBNull and anything whose
    ''' invariant-culture text is not a whole number, so {5, "7", DBNull, "x", 2.5} gives [5, 7]. A
    ''' Nothing argument gives an empty array.
    ''' </summary>
    Public Shared Function IdsOf(ByVal ids As System.Collections.IEnumerable) As Integer()
        Dim parsed As New List(Of Integer)()
        If ids Is Nothing Then
            Return parsed.ToArray()
        End If
        For Each obj In ids
            If obj Is Nothing OrElse TypeOf obj Is DBNull Then
                Continue For
            End If
            Dim id As Integer
            ' Going through the invariant string form lets boxed integers and numeric strings
            ' parse the same way whatever the current culture is.
            If Integer.TryParse(System.Convert.ToString(obj, System.Globalization.CultureInfo.InvariantCulture), System.Globalization.NumberStyles.Integer, System.Globalization.CultureInfo.InvariantCulture, id) Then
                parsed.Add(id)
            End If
        Next
        Return parsed.ToArray()
    End Function
End Class
