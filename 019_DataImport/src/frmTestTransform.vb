''' <summary>
''' Shows what the transforms make of the sample data: one row per data row, with the source
''' value(s) and the output, worked out as the import does (Column.GetDisplayDataForThisColumn).
''' </summary>
Public Class frmTestTransform
    Inherits Form

    Private ReadOnly dg As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}

    ''' <summary>One transform on one source column.</summary>
    Public Sub New(dt As DataTable, sourceColName As String, tr As Transform)
        Me.New(dt, New ArrayList From {sourceColName}, New ArrayList From {tr}, "")
    End Sub

    ''' <summary>Several transforms, joined by the completed output template.</summary>
    Public Sub New(dt As DataTable, sourceColNames As ArrayList, transforms As ArrayList, completedOutput As String)
        Text = "Test Transform"
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(600, 400)
        Controls.Add(dg)
        Dim col As New Column
        col.TransformCompleteOutput = completedOutput
        col.DestinationTransforms = transforms
        Dim names As New List(Of String)
        For Each n As String In sourceColNames
            If Not names.Contains(n) Then names.Add(n)
        Next
        For Each n As String In names
            col.SourceCols.Add(New Column With {.SystemColName = n})
            dg.Columns.Add(n, n)
        Next
        dg.Columns.Add("Output", "Output")
        If dt Is Nothing Then Return
        For Each dr As DataRow In dt.Rows
            Dim cells As New List(Of Object)
            For Each n As String In names
                cells.Add(If(dt.Columns.Contains(n), AlmeVo.xNullFunctions.sNull(dr(n), 0), ""))
            Next
            cells.Add(col.GetDisplayDataForThisColumn(dr))
            dg.Rows.Add(cells.ToArray)
        Next
    End Sub
End Class
