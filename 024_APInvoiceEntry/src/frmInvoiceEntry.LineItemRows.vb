Partial Public Class frmInvoiceEntry

    ''' <summary>The line item behind each row of the line item source's Master table.</summary>
    Private ReadOnly mRowLineItems As New Dictionary(Of DataRow, APClasses.InvoiceLineItem)

    ''' <summary>
    ''' The line item shown in row index of the line item grid: the same index as the Master table's
    ''' rows (LoadCell's rowIndex less one). Nothing for a row that holds none or an index out of range.
    ''' A deleted row takes its line item with it, so the later rows keep theirs.
    ''' </summary>
    Default Public Property Item(index As Integer) As APClasses.InvoiceLineItem
        Get
            Dim r = MasterRow(index)
            Dim li As APClasses.InvoiceLineItem = Nothing
            If r IsNot Nothing AndAlso mRowLineItems.TryGetValue(r, li) Then Return li
            Return Nothing
        End Get
        Set(value As APClasses.InvoiceLineItem)
            Dim r = MasterRow(index)
            If r Is Nothing Then Return
            If mRowLineItems.Count > 0 AndAlso r.Table.Rows.Count = 1 Then mRowLineItems.Clear()
            mRowLineItems(r) = value
        End Set
    End Property

    ''' <summary>The line item of a grid row, by the row's index.</summary>
    Private ReadOnly Property curILIS(row As Integer) As APClasses.InvoiceLineItem
        Get
            Return Item(row)
        End Get
    End Property

    Private Function MasterRow(index As Integer) As DataRow
        If mLISource Is Nothing OrElse Not mLISource.Tables.Contains("Master") Then Return Nothing
        Dim rows = mLISource.Tables("Master").Rows
        If index < 0 OrElse index >= rows.Count Then Return Nothing
        Return rows(index)
    End Function
End Class
