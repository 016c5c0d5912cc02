''' <summary>
''' Holds a serializable copy of a DataRow's column names and values in two parallel lists, filled
''' in column order by the constructor, and reads or writes a value by column name, matched after
''' trimming and ignoring case. Unknown names read as Nothing, and writes to them are ignored.
''' </summary>
<Serializable> _
Public Class ObjectDataRow
    Default Public Property Item(ByVal ItemName As String) As Object
        Get
            For Each tcol As String In mARColNames
                If tcol.Trim.ToLower = ItemName.Trim.ToLower Then
                    Return mARValues(mARColNames.IndexOf(tcol))
                End If
            Next
            Return Nothing
        End Get
        Set(ByVal value As Object)
            For Each tcol As String In mARColNames
                If tcol.Trim.ToLower = ItemName.Trim.ToLower Then
                    mARValues(mARColNames.IndexOf(tcol)) = value
                End If
            Next
        End Set
    End Property
    Public Sub New(ByVal dr As DataRow)
        For i As Integer = 0 To dr.Table.Columns.Count - 1
            mARColNames.Add(dr.Table.Columns(i).ColumnName)
            mARValues.Add(dr(i))
        Next
    End Sub
    Private mARColNames As New List(Of String)
    Private mARValues As New List(Of Object)
End Class
