''' <summary>
''' A dialog for reordering a list of DisplayColumn objects, choosing which are visible and picking
''' a sort column. The constructor sorts the caller's ArrayList in place, fills the checked list and
''' the sort combo, and preselects the combo entry that matches the given sort string. Up and Down
''' move the selected row by one while keeping its check state. Save rebuilds the list in on-screen
''' order, then sets DialogResult to OK so the caller can read ColumnSettings and SortString.
''' </summary>
Public Class frmInterestListColumnConfig

    Private mARCols As ArrayList
    Private mSortString As String = ""

    Sub New(ByVal arCols As ArrayList, ByVal sSort As String)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        mARCols = arCols
        ' Sorting changes the caller's own list, and that sorted order is the first order the user
        ' sees.
        mARCols.Sort()
        Dim shoSort As SharedObjects.ComboObj = Nothing
        ' Entry 0 is the fallback sort, chosen when sSort is empty or already "DEFAULT BEHAVIOR".
        cmbSort.Items.Add(New SharedObjects.ComboObj(0, "DEFAULT BEHAVIOR"))
        If sSort = "DEFAULT BEHAVIOR" Or sSort = "" Then shoSort = cmbSort.Items(0)

        For Each DsplyCol As DisplayColumn In mARCols
            clstFields.Items.Add(DsplyCol, DsplyCol.Visible)
            cmbSort.Items.Add(New SharedObjects.ComboObj(DsplyCol.DisplayOrder, DsplyCol.ColumnName))
            If DsplyCol.ColumnName = sSort Then  'we assume here for now that ColumnName and Display Header are the same...
                ' If several columns have the name sSort, the last one becomes the selection.
                shoSort = cmbSort.Items(cmbSort.Items.Count - 1)
            End If
        Next

        ' When no entry matched, the combo is left with nothing selected, and Save falls back to
        ' item 0.
        If Not shoSort Is Nothing Then cmbSort.SelectedItem = shoSort

    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If clstFields.SelectedItem Is Nothing Then Exit Sub
        Dim DsplyCol As DisplayColumn = CType(clstFields.SelectedItem, DisplayColumn)
        Dim iSelIndex As Integer = clstFields.SelectedIndex
        If iSelIndex > 0 Then

            Dim bIsChecked As Boolean = False
            bIsChecked = clstFields.GetItemChecked(iSelIndex)

            ' Removing the row and inserting it at the neighbouring index moves it by one. The
            ' check state was read first because the inserted row comes back unchecked.
            clstFields.Items.Remove(DsplyCol)
            clstFields.Items.Insert(iSelIndex - 1, DsplyCol)
            clstFields.SelectedIndex = iSelIndex - 1
            clstFields.SetItemChecked(iSelIndex - 1, bIsChecked)
        End If
    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        If clstFields.SelectedItem Is Nothing Then Exit Sub
        Dim DsplyCol As DisplayColumn = CType(clstFields.SelectedItem, DisplayColumn)
        Dim iSelIndex As Integer = clstFields.SelectedIndex
        If iSelIndex < clstFields.Items.Count - 1 Then

            Dim bIsChecked As Boolean = False
            bIsChecked = clstFields.GetItemChecked(iSelIndex)

            clstFields.Items.Remove(DsplyCol)
            clstFields.Items.Insert(iSelIndex + 1, DsplyCol)
            clstFields.SelectedIndex = iSelIndex + 1
            clstFields.SetItemChecked(iSelIndex + 1, bIsChecked)
        End If
    End Sub

    Public ReadOnly Property SortString As String
        Get
            Return mSortString
        End Get
    End Property

    Public ReadOnly Property ColumnSettings As ArrayList
        Get
            Return mARCols
        End Get
    End Property

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' DisplayOrder is numbered from 1 in list order, so the third row gets DisplayOrder 3.
        mARCols = New ArrayList
        For idx As Integer = 0 To clstFields.Items.Count - 1
            Dim DsplyCol As DisplayColumn = CType(clstFields.Items(idx), DisplayColumn)
            DsplyCol.DisplayOrder = idx + 1
            DsplyCol.Visible = clstFields.GetItemChecked(idx)
            mARCols.Add(DsplyCol)

            ' With no columns the loop body never runs, so SortString stays empty.
            If cmbSort.SelectedItem IsNot Nothing Then
                mSortString = cmbSort.SelectedItem.ToString
            Else
                mSortString = cmbSort.Items(0).ToString
            End If

        Next

        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmInterestListColumnConfig_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub clstFields_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstFields.SelectedIndexChanged
        Dim iSelIndex As Integer = clstFields.SelectedIndex
        btnUp.Enabled = False
        btnDown.Enabled = False
        ' With no selection the index is -1, so Up stays disabled.
        If iSelIndex > 0 Then
            btnUp.Enabled = True
        End If
        If iSelIndex < clstFields.Items.Count - 1 Then
            btnDown.Enabled = True
        End If
    End Sub

End Class
