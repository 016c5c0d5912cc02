''' <summary>
''' Copies values between paired DataTable columns, FedTaxID to EIN, StateTaxIDNum to StateTaxID and
''' SSNum to SSN, running each one through a decrypt delegate the caller supplies. Populate walks
''' ColumnPairs, calls PopulateColumn for each pair, then calls AcceptChanges so the edits leave the
''' rows in the unchanged state. The shared members need no instance, and the private constructor
''' allows none.
''' </summary>
Public Class VendorTaxIdSearchData
    Private Sub New()
    End Sub
    Public Shared ReadOnly Property ColumnPairs() As IEnumerable(Of KeyValuePair(Of String, String))
        Get
            Return New List(Of KeyValuePair(Of String, String))() From {
                New KeyValuePair(Of String, String)("FedTaxID", "EIN"),
                New KeyValuePair(Of String, String)("StateTaxIDNum", "StateTaxID"),
                New KeyValuePair(Of String, String)("SSNum", "SSN")
            }
        End Get
    End Property

    Public Shared Sub Populate(table As DataTable, decrypt As Func(Of String, String))
        If decrypt Is Nothing Then
            Throw New ArgumentNullException("decrypt")
        End If

        If table Is Nothing Then Exit Sub

        For Each pair As KeyValuePair(Of String, String) In ColumnPairs
            PopulateColumn(table, pair.Key, pair.Value, decrypt)
        Next

        table.AcceptChanges()
    End Sub

    Public Shared Sub PopulateColumn(table As DataTable, encryptedColumn As String, plainColumn As String, decrypt As Func(Of String, String))
        If decrypt Is Nothing Then
            Throw New ArgumentNullException("decrypt")
        End If

        If table Is Nothing Then Exit Sub
        If Not table.Columns.Contains(encryptedColumn) Then Exit Sub
        If Not table.Columns.Contains(plainColumn) Then Exit Sub

        For Each row As DataRow In table.Rows
            Dim encryptedValue As String = sNull(row(encryptedColumn))

            If encryptedValue = "" Then Continue For

            Dim plainValue As String = decrypt(encryptedValue)

            ' A non-empty result overwrites both columns, so the source column holds the
            ' delegate's result afterwards; an empty result blanks the source column and leaves
            ' the paired column as it was.
            If plainValue <> "" Then
                row(plainColumn) = plainValue
                row(encryptedColumn) = plainValue
            Else
                row(encryptedColumn) = ""
            End If
        Next
    End Sub
End Class
