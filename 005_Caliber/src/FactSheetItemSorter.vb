''' <summary>
''' Orders FactSheetItem objects by ascending DisplayOrder for IComparer-based sorts such as
''' ArrayList.Sort; equal DisplayOrder values compare as equal.
''' </summary>
Public Class FactSheetItemSorter
    Implements IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim item1 As Common_Objects.FactSheetItem
        Dim item2 As Common_Objects.FactSheetItem
        ' CType throws InvalidCastException when either argument is not a FactSheetItem.
        item1 = CType(x, Common_Objects.FactSheetItem)
        item2 = CType(y, Common_Objects.FactSheetItem)
        ' For DisplayOrder 3 against 5 this returns -1, so the item with 3 sorts first.
        If item1.DisplayOrder > item2.DisplayOrder Then
            Compare = 1
        ElseIf item1.DisplayOrder < item2.DisplayOrder Then
            Compare = -1
        Else
            Compare = 0
        End If
    End Function
End Class
