' Dialog for reordering a list of column settings and toggling their visibility. The constructor
' puts one grid row per setting in the grid and keeps the setting in the row's Tag. The up and
' down buttons move the selected row, and SelectionChanged enables each button only where that
' move is possible. Save reads the grid in its current order, writes position and visibility into
' each tagged setting, and closes with OK. ColSett then returns that rebuilt list.
Imports SharedObjects

Public Class frmColumnOrder
    Private mARColumns As ArrayList

    Public Sub New(ar As ArrayList)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        mARColumns = ar
        For Each cs As Common_Objects.ColumnSettings.ColSetting In ar
            Dim row As DataGridViewRow
            row = New DataGridViewRow
            ' CreateCells takes dgMain as its template, so the grid's columns must match the value
            ' order from GetDGVRArray.
            row.CreateCells(dgMain, GetDGVRArray(cs))
            row.Tag = cs
            dgMain.Rows.Add(row)
        Next
    End Sub

    ''' <summary>
    ''' Values are in column order, visibility first and name second; Save reads visibility back
    ''' from cell 0.
    ''' </summary>
    Public Function GetDGVRArray(cs As Common_Objects.ColumnSettings.ColSetting) As Object()
        Dim ar As New ArrayList
        ar.Add(cs.Visible)
        ar.Add(cs.DisplayName)
        Return ar.ToArray(GetType(Object))
    End Function

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim idx As Integer = -1
                idx = dgMain.SelectedRows(0).Index
                Dim row As DataGridViewRow
                row = dgMain.Rows(idx)
                dgMain.Rows.RemoveAt(idx)
                ' On the top row this inserts at -1, which throws and is caught. SelectionChanged
                ' keeps the button disabled there.
                dgMain.Rows.Insert(idx - 1, row)
                ' Making the moved row current keeps it selected, so repeated clicks keep moving
                ' the same row.
                dgMain.CurrentCell = row.Cells(0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim idx As Integer = -1
                idx = dgMain.SelectedRows(0).Index
                Dim row As DataGridViewRow
                row = dgMain.Rows(idx)
                dgMain.Rows.RemoveAt(idx)
                ' After the removal, the last row's idx + 1 is past the end, which throws and is
                ' caught.
                dgMain.Rows.Insert(idx + 1, row)
                dgMain.CurrentCell = row.Cells(0)
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Positions start at 1, so three rows get DisplayIndex 1, 2 and 3 from top to bottom.
        Dim i As Integer = 1
        mARColumns = New ArrayList
        For Each v As DataGridViewRow In dgMain.Rows
            Dim c As Common_Objects.ColumnSettings.ColSetting
            c = DirectCast(v.Tag, Common_Objects.ColumnSettings.ColSetting)
            c.DisplayIndex = i
            c.Visible = CBool(v.Cells(0).Value)
            mARColumns.Add(c)
            i += 1
        Next
        ' Setting DialogResult closes a form shown with ShowDialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Public ReadOnly Property ColSett As Common_Objects.ColumnSettings
        Get
            ' Each read wraps the current list. After Save this is the grid order; otherwise it is
            ' the list passed to the constructor.
            Return New Common_Objects.ColumnSettings With {.Columns = mARColumns}
        End Get
    End Property

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim idx As Integer = -1
                idx = dgMain.SelectedRows(0).Index
                ' For example, with 3 rows, row 0 enables only down, row 2 only up, and row 1
                ' both.
                If idx > 0 Then
                    btnUp.Enabled = True
                Else
                    btnUp.Enabled = False
                End If
                If idx < dgMain.Rows.Count - 1 Then
                    btnDown.Enabled = True
                Else
                    btnDown.Enabled = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmColumnOrder_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
