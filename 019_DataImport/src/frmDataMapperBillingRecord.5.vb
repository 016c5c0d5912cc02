' Provides the reset, load, change-tracking, link-removal and menu handling for a form that maps
' spreadsheet columns to destination columns. Each grid row's Tag holds a Column, and a link is
' stored on both sides: in the source column's DestinationCols and in the destination column's
' SourceCols. pnlLines is redrawn after each link change. Every editable control shares one
' handler that raises mImportProcess.Changed, and this flag is what separates real edits from
' loading.
Option Strict On

Imports DataImport.ImportDefinition

Partial Public Class frmDataMapperBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Resets every input to its default: import everything, header in row 1, and data starting at
    ''' row 2. It empties both grids and zeroes mLinkCount, and the refresh removes any link lines
    ''' still drawn on pnlLines.
    ''' </summary>
    Private Sub ClearForm()

        Me.txtProcessName.Text = ""
        Me.txtExcelPath.Text = ""

        chkImportAll.Checked = True
        chkImportSpecific.Checked = False
        chkIncludesHeader.Checked = True

        ndEndingRow.Value = 1
        ndFirstDataRow.Value = 2
        ndHeaderRow.Value = 1
        ndStartingRow.Value = 1

        cmbImporttype.SelectedIndex = -1

        dgExcelSource.Rows.Clear()
        dgDestination.Rows.Clear()

        mLinkCount = 0
        pnlLines.Refresh()


    End Sub

    Private Sub LoadImportProcess()
        Me.txtProcessName.Text = mImportProcess.ImportDefinitionName
        Me.txtExcelPath.Text = mImportProcess.ExcelPath
        Me.chkImportAll.Checked = mImportProcess.ChkImportAll
        Me.chkImportSpecific.Checked = mImportProcess.ChkImportSpecific
        Me.chkIncludesHeader.Checked = mImportProcess.ChkIncludesHeader

        ' Finds the combo item by its ImportTypeEnum value rather than by reference. If no item
        ' matches, the current selection is left unchanged.
        For Each oImportObjects As ImportTypeObject In cmbImporttype.Items
            If mImportProcess.ImportTypeEnum = oImportObjects.ImportTypeEnum Then
                cmbImporttype.SelectedItem = oImportObjects
                Exit For
            End If
        Next

        Me.ndEndingRow.Value = mImportProcess.NDEndingRow
        Me.ndFirstDataRow.Value = mImportProcess.NDFirstDataRow
        Me.ndHeaderRow.Value = mImportProcess.NDHeaderRow
        Me.ndStartingRow.Value = mImportProcess.NDStartingRow

        ' Lets pending UI messages, such as the change events raised by the assignments above, run
        ' before the workbook is evaluated.
        Application.DoEvents()

        ' The source grid is rebuilt through btnEvaluate_Click only when a path was loaded, with a
        ' wait cursor shown while it runs.
        If Not Me.txtExcelPath.Text = "" Then
            Cursor.Current = Cursors.WaitCursor
            Me.btnEvaluate_Click(Me, EventArgs.Empty)
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        End If

        ' Cleared last because every control assignment above fires TextBox1_TextChanged, which
        ' sets Changed to True. Loading on its own therefore does not count as an edit.
        mImportProcess.Changed = False

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
             txtProcessName.TextChanged, txtExcelPath.TextChanged, cmbImporttype.SelectedIndexChanged, _
             ndEndingRow.ValueChanged, ndFirstDataRow.ValueChanged, ndHeaderRow.ValueChanged, ndStartingRow.ValueChanged, _
             chkImportAll.CheckedChanged, chkImportSpecific.CheckedChanged, chkIncludesHeader.CheckedChanged

        ' The guard matters because control events can fire while no process is loaded.
        If Not mImportProcess Is Nothing Then
            mImportProcess.Changed = True
        End If

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' In single-use mode the form always closes with Cancel and skips the change check.
        ' Otherwise it closes with OK only when CheckForChanges returns True, so a False result
        ' keeps the form open.
        If mSingleUse Then
            ' want process to indicate failure
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        Else
            If Me.CheckForChanges() Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    Private Sub cmLines_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmLines.Opening
        ' determine whether anything is selected
        If mCurrentSelection Is Nothing Then
            mniDeleteSelected.Enabled = False
        Else
            mniDeleteSelected.Enabled = True
        End If
    End Sub

    Private Sub mniDeleteSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniDeleteSelected.Click
        ' Removes the selected source column's links from both sides. First its own
        ' DestinationCols list is cleared, then it is taken out of each destination's SourceCols.
        ' This depends on mCurrentSelection being set, which is why cmLines_Opening disables this
        ' item when nothing is selected.
        If Not mImportProcess Is Nothing Then

            ' remove link here
            CType(mCurrentSelection.Tag, Column).DestinationCols.Clear()
            For Each oRow As Windows.Forms.DataGridViewRow In Me.dgDestination.Rows
                Dim oDestination As Column = CType(oRow.Tag, Column)
                ' determine if this is the current selection
                If oDestination.SourceCols.Contains(CType(mCurrentSelection.Tag, Column)) Then
                    oDestination.SourceCols.Remove(CType(mCurrentSelection.Tag, Column))
                End If
            Next
            pnlLines.Refresh()
            mImportProcess.Changed = True

        End If
    End Sub

    Private Sub mniClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniClearAll.Click
        If Not mImportProcess Is Nothing Then
            ' Clears the link lists on both grids so no one-sided link is left behind.
            For Each oRow As Windows.Forms.DataGridViewRow In Me.dgExcelSource.Rows
                CType(oRow.Tag, Column).DestinationCols.Clear()
            Next

            For Each oRow As Windows.Forms.DataGridViewRow In Me.dgDestination.Rows
                CType(oRow.Tag, Column).SourceCols.Clear()
            Next
            mImportProcess.Changed = True
            ' Invalidate followed by Update forces pnlLines to repaint at once instead of waiting
            ' for the next paint cycle.
            pnlLines.Invalidate()
            pnlLines.Update()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Routes this button through the same save path as the toolbar item.
        bbiSave.PerformClick()
    End Sub
    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbFile.ItemClick

    End Sub

    Private Sub bbiNew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiNew.ItemClick
        menuNew()

    End Sub

    Private Sub bbiOpen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiOpen.ItemClick
        menuOpen()
    End Sub

    Private Sub bbiSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSave.ItemClick
        menuSave()
    End Sub

    Private Sub bbiExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExit.ItemClick
        ' Exit goes through btnClose so that the same close and change-check rules apply.
        btnClose.PerformClick()
    End Sub
End Class
