' Orders the list box items by ascending DisplayOrder of the ChildReportGroup held in each
' ComboObj item's Tag, using an in-place bubble sort instead of the base sort.
Imports SharedObjects

Public Class ComboTagSortedListBox
    Inherits ControlsLib.TGListBox

    Public Sub New()
    End Sub

    Protected Overrides Sub DoSort()
        If Me.Items.Count > 1 Then
            Dim swapped As Boolean
            Do
                Dim i As Int32 = Me.Items.Count - 1
                swapped = False
                While i > 0
                    ' Equal orders are never swapped, so ties keep their relative order, and an
                    ' item or Tag of another type makes the cast throw.
                    If CType(CType(Me.Items.Item(i), ComboObj).Tag, Reports.ChildReportGroup).DisplayOrder < CType(CType(Me.Items.Item(i - 1), ComboObj).Tag, Reports.ChildReportGroup).DisplayOrder Then
                        Dim movedItem = Me.Items(i)
                        Me.Items(i) = Me.Items(i - 1)
                        Me.Items(i - 1) = movedItem
                        swapped = True
                    End If
                    i -= 1
                End While
            Loop While swapped
        End If
    End Sub

End Class
