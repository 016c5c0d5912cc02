' Shows a dialog where the user reorders a grid's columns and chooses which are shown. On load it
' copies the grid's columns into a list and sorts them with DataGridViewColumnSorter. It then
' fills a checked list with one item per column, checked when the column is visible. The move
' buttons shift the selected item and keep its check state. Save writes each item's list position
' back as the column's DisplayIndex and its check as Visible, while Cancel changes nothing on the
' grid.
Imports ControlsLib

Public Class frmConfigureDataGridViewColumns
    ''' <summary>
    ''' Only one of the two grid fields is set, by whichever constructor ran; Load reads the DJ grid
    ''' when it is set and the plain grid otherwise.
    ''' </summary>
    Dim dgMain As DataGridView
    Dim dgDJMain As DJDataGridView
    Dim listColumns As New List(Of DataGridViewColumn)

    Sub New(ByRef dg As DataGridView)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        dgMain = dg
    End Sub

    Sub New(ByRef dg As DJDataGridView)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        dgDJMain = dg
    End Sub

    Private Sub frmConfigureDataGridViewColumns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        clstColumns.Items.Clear()

        For Each column As DataGridViewColumn In If(dgDJMain IsNot Nothing, dgDJMain.Columns, dgMain.Columns)
            listColumns.Add(column)
        Next

        ' Sorting puts visible columns first in their current on-screen order, so the list starts
        ' out matching what the user sees.
        Dim comparer As New DataGridViewColumnSorter
        listColumns.Sort(comparer)

        For Each column As DataGridViewColumn In listColumns
            Dim li As New Common_Objects.ListItem(column.HeaderText, column)
            clstColumns.Items.Add(li, column.Visible)
        Next
    End Sub

    Private Sub pbColumnsMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbColumnsMoveUp.Click
        Dim selected_index As Integer = clstColumns.SelectedIndex
        Dim selected_item As Common_Objects.ListItem = clstColumns.SelectedItem
        ' The check state is read before the item is removed, because Remove drops it; it is then
        ' reapplied at the new position.
        Dim checked As Boolean = clstColumns.GetItemChecked(selected_index)

        clstColumns.Items.Remove(selected_item)
        ' For example, an item at index 3 is removed and reinserted at index 2, swapping it with
        ' the item above.
        clstColumns.Items.Insert(selected_index - 1, selected_item)
        clstColumns.SelectedItem = selected_item
        clstColumns.SetItemChecked(selected_index - 1, checked)
    End Sub

    Private Sub pbColumnsMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbColumnsMoveDown.Click
        Dim selected_index As Integer = clstColumns.SelectedIndex
        Dim selected_item As Common_Objects.ListItem = clstColumns.SelectedItem
        Dim checked As Boolean = clstColumns.GetItemChecked(selected_index)

        clstColumns.Items.Remove(selected_item)
        clstColumns.Items.Insert(selected_index + 1, selected_item)
        clstColumns.SelectedItem = selected_item
        clstColumns.SetItemChecked(selected_index + 1, checked)
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Changes reach the live columns only here; the item at list position 2, for example, gets
        ' DisplayIndex 2.
        For i As Integer = 0 To clstColumns.Items.Count - 1
            Dim col As DataGridViewColumn = CType(clstColumns.Items(i), Common_Objects.ListItem).Value
            col.DisplayIndex = i
            col.Visible = clstColumns.GetItemChecked(i)
        Next

        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub clstColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clstColumns.SelectedIndexChanged
        pbColumnsMoveUp.Enabled = False
        pbColumnsMoveDown.Enabled = False

        ' Up is enabled only below the first row and Down only above the last, so the handlers
        ' above never insert outside the list.
        If clstColumns.SelectedIndex > 0 Then
            pbColumnsMoveUp.Enabled = True
        End If

        If clstColumns.SelectedIndex < clstColumns.Items.Count - 1 Then
            pbColumnsMoveDown.Enabled = True
        End If
    End Sub

    Private Sub frmConfigureDataGridViewColumns_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class


Public Class DataGridViewColumnSorter
    Inherits Object
    Implements IComparer(Of DataGridViewColumn)

    ''' <summary>
    ''' Visible columns sort before hidden ones whatever their DisplayIndex. For example, a visible
    ''' x with DisplayIndex 4 against a hidden y with DisplayIndex 0 returns -1. Ties fall back to
    ''' DisplayIndex, then to HeaderText compared as strings.
    ''' </summary>
    Public Function Compare(ByVal x As DataGridViewColumn, ByVal y As DataGridViewColumn) As Integer Implements IComparer(Of DataGridViewColumn).Compare
        Dim result As Integer = 0

        If x.Visible Then
            If Not y.Visible Then
                result = -1
            End If
        ElseIf y.Visible Then
            result = 1
        End If

        If result = 0 Then
            If x.DisplayIndex > y.DisplayIndex Then
                result = 1
            ElseIf x.DisplayIndex < y.DisplayIndex Then
                result = -1
            ElseIf x.HeaderText > y.HeaderText Then
                result = 1
            ElseIf x.HeaderText < y.HeaderText Then
                result = -1
            End If
        End If

        Return result
    End Function
End Class
