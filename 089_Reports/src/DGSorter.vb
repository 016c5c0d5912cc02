' Compares two DataGridViewRow objects so a grid sorts ascending by the DisplayOrder of the
' ChildReportGroup reached through each row's ReportComboObj Tag, the same key
' ComboTagSortedListBox sorts by.
Imports System.Collections

Public Class DGSorter
    Implements IComparer

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Try
            ' Nothing sorts before any row, and two Nothing values are equal.
            If x Is Nothing Then
                If y Is Nothing Then
                    Return 0
                Else
                    Return -1
                End If
            Else
                If y Is Nothing Then
                    Return 1
                End If
            End If
            Dim ldgRowa As DataGridViewRow = CType(x, DataGridViewRow)
            Dim ldgRowb As DataGridViewRow = CType(y, DataGridViewRow)
            ' For example, DisplayOrder 5 against 3 returns 1, and 3 against 5 returns -1.
            If CType(CType(ldgRowa.Tag, ReportComboObj).Tag, Reports.ChildReportGroup).DisplayOrder > CType(CType(ldgRowb.Tag, ReportComboObj).Tag, Reports.ChildReportGroup).DisplayOrder Then
                Return 1
            ElseIf CType(CType(ldgRowa.Tag, ReportComboObj).Tag, Reports.ChildReportGroup).DisplayOrder < CType(CType(ldgRowb.Tag, ReportComboObj).Tag, Reports.ChildReportGroup).DisplayOrder Then
                Return -1
            Else
                Return 0
            End If
        Catch ex As Exception
            Return 0
        End Try
    End Function


End Class
