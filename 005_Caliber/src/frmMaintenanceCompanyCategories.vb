' Lets the user list, add, edit and delete maintenance company categories in a grid, where each
' row carries its MaintenanceCategory object in its Tag. LoadCategories rebuilds the grid from the
' LoadMaintenanceCompanyCategories procedure and can reselect a category by name. The add and edit
' handlers save through the object and then reload the grid. Delete removes the row in place. Each
' handler that casts Tag expects rows built by LoadCategories.
Imports Common_Objects

Public Class frmMaintenanceCompanyCategories

    ''' <summary>
    ''' Cleared on the first activation, so the selection clear and column resize run once rather
    ''' than each time the form regains focus.
    ''' </summary>
    Private bIsFirst As Boolean = True
    Private bIsLoading As Boolean = True

    Private Sub frmMaintenanceCompanyCategories_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated

        If bIsFirst Then
            bIsFirst = False
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()
        End If

    End Sub

    Private Sub frmMaintenanceCompanyCategories_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        LoadCategories()
        bIsLoading = False
    End Sub

#Region "Create"

    ''' <summary>
    ''' Clears and refills the grid. If the query fails, the grid is left empty. Category names the
    ''' row to select afterward and is matched by exact, case-sensitive equality.
    ''' </summary>
    Private Sub LoadCategories(Optional ByVal Category As String = "")

        Dim ds As New DataSet
        Dim msg As String = ""
        ' Index of the row to reselect; it stays -1 when no category matches.
        Dim i As Integer = -1

        dgMain.Rows.Clear()

        Dim sSQL As String = "EXEC LoadMaintenanceCompanyCategories"

        If DT.SelectFill(sSQL, "C", ds, msg) Then
            For Each dr As DataRow In ds.Tables("C").Rows
                Dim oCAt As New MaintenanceCategory(dr)
                Dim row As New DataGridViewRow
                row.Tag = oCAt
                ' Cells are filled in the order ID, category, line item code, so the grid columns
                ' must be in that order.
                row.CreateCells(dgMain, oCAt.CategoryID, oCAt.Category, oCAt.LineItemCode)
                dgMain.Rows.Add(row)

                ' A later match overwrites an earlier one, so the last matching row is selected.
                If Category = oCAt.Category Then
                    i = row.Index
                End If
            Next
        End If

        ' Clearing first drops the grid's default selection, so only the matched cell ends up
        ' selected.
        dgMain.ClearSelection()
        dgMain.AutoResizeColumns()

        If i >= 0 Then
            ' Cell 1 is the category column, following the cell order set above.
            dgMain.Rows(i).Cells(1).Selected = True
        End If

    End Sub

#End Region

    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click

        ' InputBox returns an empty string on Cancel, which the blank check below treats as an
        ' abort.
        Dim category As String = InputBox("Please enter the new category", "Enter New Category", "")
        Dim iNewID As String = ""

        If category.Trim = "" Then
            Exit Sub
        End If

        ' The comparison is case-sensitive against the trimmed input, so "Pumps" is allowed when
        ' "pumps" already exists.
        For Each row As DataGridViewRow In dgMain.Rows

            Dim oCat As MaintenanceCategory = DirectCast(row.Tag, MaintenanceCategory)

            If oCat.Category = category.Trim Then
                MsgBox("This category already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Category")
                Exit Sub
            End If

        Next

        Dim newCategory As String = category.Trim

        'ask for line item code

        category = InputBox("Please enter a Line Item Code for this new category", "Enter Line Item Code", "")

        Dim newOCATLineItem As MaintenanceCategory = New MaintenanceCategory
        newOCATLineItem.Category = newCategory
        newOCATLineItem.LineItemCode = category.Trim()

        newOCATLineItem.Save(iNewID)

        ' Reloading from the database shows the saved row and selects the new category.
        LoadCategories(newCategory)

    End Sub

    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click

        'remove the first selected row

        If dgMain.SelectedRows.Count > 0 Then

            If MsgBox("Are you sure you want to delete this maintenance category?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then

                Dim row As DataGridViewRow = dgMain.SelectedRows(0)
                Dim oCat As MaintenanceCategory = DirectCast(row.Tag, MaintenanceCategory)
                Dim sMsg As String = ""

                ' Delete reports failure through sMsg. A non-empty message stops before the row is
                ' removed, which keeps the grid in step with the database.
                oCat.Delete(sMsg)
                If sMsg <> "" Then
                    MsgBox(sMsg, MsgBoxStyle.Exclamation, "Delete Failed")
                    Exit Sub
                End If
                ' The row is removed directly, without reloading the grid.
                dgMain.Rows.Remove(row)

            End If

        End If

    End Sub

    Private Sub dgMain_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellEndEdit

        Dim row As DataGridViewRow = dgMain.Rows(e.RowIndex)
        Dim oCat As MaintenanceCategory = DirectCast(row.Tag, MaintenanceCategory)
        Dim Msg As String = ""

        ' Both values are copied back after any cell edit, not just the edited cell.
        oCat.Category = row.Cells(colCategory.Index).Value
        oCat.LineItemCode = row.Cells(colLineItemCode.Index).Value

        oCat.Save(Msg)

        ' BeginInvoke defers the reload until CellEndEdit has returned, because clearing rows
        ' while the grid is still ending the edit can throw. The edited category is reselected.
        Me.BeginInvoke(New MethodInvoker(Sub() LoadCategories(oCat.Category)))

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it was shown with ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmMaintenanceCompanyCategories_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Fills the client area with the theme gradient on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

End Class
