Imports DevExpress.Data
Imports DevExpress.Data.Filtering

Partial Public Class DJDataGridView

    ''' <summary>
    ''' Distinct values of the column a lazy-load filter drop-down asks for, in the order they first
    ''' appear in the source table, taken from the rows that pass the current filter. Nulls are left out.
    ''' </summary>
    Private Function GetUniqueValues(ByVal dg As DJDataGridView, ByVal e As VirtualServerModeGetUniqueValuesEventArgs) As Object()
        If dg.mSource Is Nothing OrElse e.ValuesExpression Is Nothing Then Return New Object() {}
        Dim columnName As String = If(TypeOf e.ValuesExpression Is OperandProperty, CType(e.ValuesExpression, OperandProperty).PropertyName, e.ValuesExpression.ToString().Trim("["c, "]"c))
        If Not dg.mSource.Columns.Contains(columnName) Then Return New Object() {}
        Dim rows As DataRow()
        If e.ConfigurationInfo IsNot Nothing AndAlso e.ConfigurationInfo.Filter IsNot Nothing Then
            rows = dg.mSource.Select(ReplaceDevExpressTokens(e.ConfigurationInfo.Filter.LegacyToString))
        Else
            rows = dg.mSource.Select()
        End If
        Dim values As New List(Of Object)
        For Each dr As DataRow In rows
            e.CancellationToken.ThrowIfCancellationRequested()
            Dim v As Object = dr(columnName)
            If v IsNot DBNull.Value AndAlso v IsNot Nothing AndAlso Not values.Contains(v) Then values.Add(v)
        Next
        Return values.ToArray()
    End Function

End Class
