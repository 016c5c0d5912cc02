''' <summary>
''' Lets the user pick one of the AP transactions that a GL entry came from (table TD of
''' LoadAPTransactionsFromGL). SelectedItem is the chosen row.
''' </summary>
Public Class frmChooseTransaction
    Inherits Form

    ''' <summary>
    ''' The grid is bound to this table, so each grid line's DataBoundItem is a DataRowView over one
    ''' of its rows.
    ''' </summary>
    Private ReadOnly mTable As DataTable
    Friend WithEvents dgMain As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells}
    Friend WithEvents btnOK As New Button With {.Text = "Open"}
    Friend WithEvents btnCancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal ds As DataSet)
        ' Uses the table named TD when the DataSet has one; otherwise it falls back to the first
        ' table.
        mTable = If(ds.Tables.Contains("TD"), ds.Tables("TD"), ds.Tables(0))
        Text = "Choose Transaction"
        Size = New Size(640, 320)
        StartPosition = FormStartPosition.CenterParent
        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True, .FlowDirection = FlowDirection.RightToLeft}
        bottom.Controls.AddRange(New Control() {btnCancel, btnOK})
        Controls.Add(dgMain)
        Controls.Add(bottom)
        AcceptButton = btnOK
        CancelButton = btnCancel
        Icon = SharedObjects.Globals.Favicon
        dgMain.DataSource = mTable
    End Sub

    ''' <summary>The row of the selected grid line; Nothing when no line is selected.</summary>
    Public ReadOnly Property SelectedItem As DataRow
        Get
            ' CurrentRow is Nothing when the grid has no rows, for example when the table is
            ' empty.
            If dgMain.CurrentRow Is Nothing Then Return Nothing
            Return CType(dgMain.CurrentRow.DataBoundItem, DataRowView).Row
        End Get
    End Property

    ''' <summary>
    ''' btnOK has no DialogResult of its own, so the dialog closes with OK only here, once a row is
    ''' selected; otherwise it stays open.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If SelectedItem Is Nothing Then
            MsgBox("You have not selected a transaction.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub dgMain_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        ' A RowIndex of -1 is the header row, so double-clicking a column header does not choose
        ' anything; a data row goes through the same check as the Open button.
        If e.RowIndex >= 0 Then btnOK.PerformClick()
    End Sub
End Class
