Imports Xunit

' The sign-in sheet's order of homes (SignInSheet sorts its items with the address sorters).
Public Class SignInSheetJobTests
    ' By unit address: units two, ten and ten-A at one street address come as 2, 10, 10A.
    <Fact>
    Public Sub SignInSheet_ByUnitAddress_PutsNumberedUnitsBeforeLetteredOnes()
        Dim items As New ArrayList
        For Each unit In {"10A", "2", "10"}
            items.Add(New Reports.SignInSheetItem With {.Address = "100 Main St", .UnitNumber = unit})
        Next
        items.Sort(New Reports.AddressSorter(False))
        Assert.Equal({"2", "10", "10A"}, items.Cast(Of Reports.SignInSheetItem)().Select(Function(i) i.UnitNumber).ToArray())
    End Sub
End Class
