' Shows maintenance locations and their sales tax rates in a grid, and lets the user add, delete
' and edit them. LoadLocations fills the grid from the LoadMaintenanceCompanyLocations procedure,
' and each row's Tag holds the TaxType object behind it. The add, delete and edit handlers act on
' those tagged objects. After a save, they call LoadLocations again with the location name so that
' row is selected once more.
Imports Caliber.Base
Imports DevExpress.XtraEditors
Imports Common_Objects
Imports AlmeVo
Imports ThemeTools.Functions

Public Class frmMaintenanceLocations
    ''' <summary>
    ''' Makes the selection clear and the column resize run only on the form's first activation,
    ''' once the grid has its rows.
    ''' </summary>
    Dim bIsFirst As Boolean = True
    Dim bIsLoading As Boolean = True

    Private Sub frmMaintenanceLocations_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            bIsFirst = False
            Me.dgMain.ClearSelection()
            Me.dgMain.AutoResizeColumns()
        End If
    End Sub

    Private Sub frmMaintenanceLocations_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadLocations()
        Me.bIsLoading = False
    End Sub

    ''' <summary>
    ''' Rebuilds every grid row from the database. If Location matches a loaded row's Location, that
    ''' row's location cell is selected afterwards; for example, a match on the third row gives
    ''' SelectedR = 2. If the load fails, the error is shown and the grid is left empty.
    ''' </summary>
    Private Sub LoadLocations(Optional ByVal Location As String = "")
        Dim dSet As New DataSet
        Dim strError As String = ""
        Dim SelectedR As Integer = -1
        Dim SQL As String = ""

        dgMain.Rows.Clear()

        SQL = "EXEC LoadMaintenanceCompanyLocations"
        If Globals.DT.SelectFill(SQL, "C", dSet, strError) Then

            For Each dRow As DataRow In dSet.Tables("C").Rows
                Dim cMaintLoc As New TaxType(dRow)
                Dim vRow As New DataGridViewRow()
                vRow.Tag = cMaintLoc
                ' Cell values go in order: ID, location, then the rate to two decimals with a
                ' percent sign, so 7.5 shows as "7.50%".
                vRow.CreateCells(dgMain, cMaintLoc.MLocID, cMaintLoc.Location, Format(cMaintLoc.SalesTax, "0.00") & "%")
                dgMain.Rows.Add(vRow)
                If Location = cMaintLoc.Location Then SelectedR = vRow.Index
            Next
        Else
            MsgBox(strError, MsgBoxStyle.Exclamation, "Load Error")
        End If
        ' Clearing comes before the target cell is selected, so that cell ends up as the only
        ' selection.
        dgMain.ClearSelection()
        dgMain.AutoResizeColumns()
        If SelectedR >= 0 Then dgMain.Rows(SelectedR).Cells(1).Selected = True
    End Sub

    Private Sub AddToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToolStripMenuItem.Click
        Dim sLocation As String = InputBox("Please enter the new tax type", "Enter New Tax Type")
        Dim strError As String = ""

        ' Blank or whitespace-only input does nothing, and that includes Cancel, since InputBox
        ' returns an empty string.
        If sLocation.Trim <> "" Then
            ' The duplicate check compares the trimmed input with each row's tagged Location as an
            ' exact, case-sensitive match.
            For Each vRow As DataGridViewRow In Me.dgMain.Rows
                If CType(vRow.Tag, TaxType).Location = sLocation.Trim Then
                    MsgBox("This location already exists.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Tax Type")
                    Exit Sub
                End If
            Next
            sLocation = sLocation.Trim
            Dim sSalesTax As String

            sSalesTax = InputBox("Please enter the Sales Tax rate for this new location", "Enter Sales Tax Rate")
            ' The rate text goes through decNull after trimming, and the grid is then reloaded
            ' with the new location selected.
            Dim MLC As New Common_Objects.TaxType With {.Location = sLocation, .SalesTax = xNullFunctions.decNull(sSalesTax.Trim)}
            MLC.Save(strError)
            LoadLocations(sLocation)
        End If
    End Sub

    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        ' Only the first selected row is deleted, and it leaves the grid only when Delete reports
        ' no error.
        If dgMain.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to delete this maintenance tax type?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                Dim dRow As DataGridViewRow = dgMain.SelectedRows(0)
                Dim MLC As TaxType = CType(dRow.Tag, TaxType)
                Dim strError As String = ""
                MLC.Delete(strError)
                If strError <> "" Then
                    MsgBox(strError, MsgBoxStyle.Exclamation, "Delete Error")
                Else
                    dgMain.Rows.Remove(dRow)
                End If
            End If
        End If
    End Sub

    Private Sub dgMain_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
        Dim dRow As DataGridViewRow = dgMain.Rows(e.RowIndex)
        Dim MLC As TaxType = CType(dRow.Tag, TaxType)
        Dim strError As String = ""
        MLC.Location = dRow.Cells(colLocation.Index).Value
        ' Reads back the cell's text, which carries the "%" suffix added on load unless the user
        ' retyped the rate, so the suffix is dropped before the number is read.
        MLC.SalesTax = xNullFunctions.decNull(Convert.ToString(dRow.Cells(colSalesTax.Index).Value).Replace("%", "").Trim)
        MLC.Save(strError)
        ' BeginInvoke runs the reload after this handler returns, so the grid's rows are not
        ' cleared while it is still ending the edit.
        Me.BeginInvoke(New MethodInvoker(Sub() LoadLocations(MLC.Location)))
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmMaintenanceLocations_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Call PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
