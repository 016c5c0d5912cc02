''' <summary>
''' The text of one cell of the grid the report prints, as the grid shows it: a WinForms grid's
''' formatted value (DJDataGridView rows in the order GetOrderedRows gave), or a DevExpress view's
''' display text for the column whose FieldName is headerText. The BMDataGridView branch takes the
''' row number as the row handle; the GridControl branch turns the visible index into a handle.
''' </summary>
Partial Public Class DataGridReport

    Private Function GetDGCellValue(ByVal row As Integer, ByVal columnIndex As Integer, ByVal headerText As String, ByVal columnName As String, ByVal orderedRows As List(Of DataGridViewRow)) As String
        Try
            Dim gridRow As DataGridViewRow = Nothing
            If mFormsDG IsNot Nothing Then
                gridRow = mFormsDG.Rows(row)
            ElseIf orderedRows IsNot Nothing Then
                gridRow = orderedRows(row)
            End If
            If gridRow IsNot Nothing Then
                Dim cell As DataGridViewCell = If(columnName <> "" AndAlso gridRow.DataGridView IsNot Nothing AndAlso gridRow.DataGridView.Columns.Contains(columnName), gridRow.Cells(columnName), gridRow.Cells(columnIndex))
                Return AlmeVo.xNullFunctions.sNull(If(cell.FormattedValue, cell.Value))
            End If
            Dim view As DevExpress.XtraGrid.Views.Grid.GridView = Nothing
            Dim handle As Integer = row
            If TypeOf mDXDG1 Is ControlsLib.BMDataGridView Then
                view = CType(CType(mDXDG1, ControlsLib.BMDataGridView).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
            ElseIf TypeOf mDXDG1 Is DevExpress.XtraGrid.GridControl Then
                view = CType(CType(mDXDG1, DevExpress.XtraGrid.GridControl).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                handle = view.GetRowHandle(row)
            End If
            If view Is Nothing Then Return ""
            Return AlmeVo.xNullFunctions.sNull(view.GetRowCellDisplayText(handle, headerText))
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
