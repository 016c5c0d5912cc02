' Handles the billing-record mapping form's drag-and-drop linking of source columns
' (dgExcelSource) to destination columns (dgDestination), and the test, run, new, open and save
' commands built on those links. A link is stored as membership in a source Column's
' DestinationCols list. TestImport, menuSave and the transform editor each rebuild every
' destination Column's SourceCols from those lists before using them. TestImport creates mImport,
' which ShowTestedData and the run command then read, so a successful test must come first.
' CheckForChanges guards the new and open commands, and mImportProcess holds the process
' definition that the form edits and saves.
Imports AlmeVo

Partial Public Class frmDataMapperBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Toggles a link when a row from the other grid is dropped on a row of dgExcelSource. The
    ''' dropped row's Tag is added to, or removed from, the DestinationCols of the Tag on the row
    ''' under the pointer. Dropping the same row twice therefore undoes the link, and mLinkCount
    ''' moves up or down by one to match.
    ''' </summary>
    Private Sub dgExcelSource_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragDrop
        Try
            'If the user drags an excel column onto a destination column and it has already been linked to the source column then remove the link
            If (e.Data.GetDataPresent(GetType(DataGridViewRow))) Then
                Dim SelectedCell As DataGridView.HitTestInfo
                Dim SourceRow As DataGridViewRow
                Dim DestinationCol As Column
                Dim SourceCol As Column
                Dim ptClientDragDropPoint As Point

                ' Drag coordinates arrive in screen pixels, so they are converted to grid client
                ' coordinates before hit testing. Without this the hit row would be wrong whenever
                ' the grid is not at the screen origin.
                ptClientDragDropPoint = dgExcelSource.PointToClient(New Point(e.X, e.Y))
                SelectedCell = dgExcelSource.HitTest(ptClientDragDropPoint.X, ptClientDragDropPoint.Y)
                ' A drop on the header or on empty space gives RowIndex -1 and changes no link,
                ' but the process is still marked changed below.
                If SelectedCell.RowIndex >= 0 Then
                    SourceCol = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow).Tag
                    SourceRow = dgExcelSource.Rows(SelectedCell.RowIndex)
                    DestinationCol = SourceRow.Tag
                    If Not DestinationCol.DestinationCols.Contains(SourceCol) Then
                        DestinationCol.DestinationCols.Add(SourceCol)
                        mLinkCount += 1

                    Else
                        DestinationCol.DestinationCols.Remove(SourceCol)
                        mLinkCount -= 1

                    End If
                    ' Recolours the target column for its new link state and repaints pnlLines so
                    ' that panel reflects the change.
                    DestinationCol.SetColor()
                    pnlLines.Refresh()
                    mImportProcess.Changed = True
                End If
            End If
            mImportProcess.Changed = True
            Me.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether the pointer may drop here and keeps the row under it selected as a visual
    ''' cue. Rows dragged from this same grid are refused, so only rows from the other grid can be
    ''' dropped.
    ''' </summary>
    Private Sub dgExcelSource_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragOver
        'Performs the drag and drop action
        If (e.Data.GetDataPresent(GetType(DataGridViewRow))) Then
            Dim SourceRow As DataGridViewRow
            SourceRow = e.Data.GetData(GetType(DataGridViewRow))
            If dgExcelSource.Rows.Contains(SourceRow) Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            Dim SelectedCell As DataGridView.HitTestInfo
            Dim ptClientDragDropPoint As Point
            Dim tmpRow As DataGridViewRow

            ptClientDragDropPoint = dgExcelSource.PointToClient(New Point(e.X, e.Y))
            SelectedCell = dgExcelSource.HitTest(ptClientDragDropPoint.X, ptClientDragDropPoint.Y)
            ' With no displayed rows there is nothing to target, so the handler exits and leaves
            ' e.Effect as it stands.
            If dgExcelSource.FirstDisplayedScrollingRowIndex < 0 Then Exit Sub
            tmpRow = dgExcelSource.Rows(dgExcelSource.FirstDisplayedScrollingRowIndex)
            If SelectedCell.RowIndex = dgExcelSource.FirstDisplayedScrollingRowIndex Then
                tmpRow.Cells(0).Selected = True
            ElseIf SelectedCell.RowIndex < 0 Then
                ' When the pointer is over the column headers and the grid is scrolled down, the
                ' row just above the first visible one is selected and the hit test is repeated.
                If (ptClientDragDropPoint.Y <= dgExcelSource.ColumnHeadersHeight) Then
                    If (dgExcelSource.FirstDisplayedScrollingRowIndex > 0) Then
                        tmpRow = dgExcelSource.Rows(dgExcelSource.FirstDisplayedScrollingRowIndex - 1)
                        tmpRow.Cells(0).Selected = True
                        SelectedCell = dgExcelSource.HitTest(ptClientDragDropPoint.X, ptClientDragDropPoint.Y)
                    End If
                End If
            End If

            ' Only a hit on a real row allows the drop. SelectedRows is counted because selecting
            ' cell 0 marks the whole row only when the grid selects by full rows.
            If SelectedCell.RowIndex >= 0 Then
                dgExcelSource.Rows(SelectedCell.RowIndex).Cells(0).Selected = True
                If dgExcelSource.SelectedRows.Count > 0 Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts a drag from the row clicked with the left button. Its first cell is selected so that
    ''' the row becomes SelectedRows(0), which is the drag payload. DoDragDrop does not return until
    ''' the drop ends.
    ''' </summary>
    Private Sub dgExcelSource_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles dgExcelSource.MouseDown
        'Performs the drag and drop action
        If e.Button = MouseButtons.Left Then
            Dim SelectedCell As DataGridView.HitTestInfo
            SelectedCell = dgExcelSource.HitTest(e.X, e.Y)
            If SelectedCell.RowIndex >= 0 Then
                dgExcelSource.Rows(SelectedCell.RowIndex).Cells(0).Selected = True
                If dgExcelSource.SelectedRows.Count > 0 Then
                    dgExcelSource.DoDragDrop(dgExcelSource.SelectedRows(0), DragDropEffects.All)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a link when a dgExcelSource row is dropped on dgDestination: the destination's Tag is
    ''' put into the dropped row's DestinationCols. Unlike a drop on dgExcelSource, this never
    ''' removes a link, and an existing link is left as it is.
    ''' </summary>
    Private Sub dgDestination_DragDrop(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgDestination.DragDrop
        'Performs the drag and drop action
        Try
            If (e.Data.GetDataPresent(GetType(DataGridViewRow))) Then
                Dim SelectedCell As DataGridView.HitTestInfo
                Dim DestinationCol As Column
                Dim SourceCol As Column
                Dim ptClientDragDropPoint As Point

                ptClientDragDropPoint = dgDestination.PointToClient(New Point(e.X, e.Y))
                SelectedCell = dgDestination.HitTest(ptClientDragDropPoint.X, ptClientDragDropPoint.Y)
                If SelectedCell.RowIndex >= 0 Then
                    SourceCol = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow).Tag
                    DestinationCol = SourceCol
                    ' The target is taken from SelectedRows(0), not from the hit test, so this
                    ' relies on DragOver having selected the row under the pointer.
                    If Not DestinationCol.DestinationCols.Contains(dgDestination.SelectedRows(0).Tag) Then
                        DestinationCol.DestinationCols.Add(dgDestination.SelectedRows(0).Tag)
                        mLinkCount += 1

                    End If
                    DestinationCol.SetColor()
                End If
            End If
            mImportProcess.Changed = True
            Me.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Mirrors dgExcelSource_DragOver for this grid and refuses rows dragged from dgDestination
    ''' itself.
    ''' </summary>
    Private Sub dgDestination_DragOver(sender As Object, e As System.Windows.Forms.DragEventArgs) Handles dgDestination.DragOver
        'Performs the drag and drop action
        If (e.Data.GetDataPresent(GetType(DataGridViewRow))) Then
            Dim SourceRow As DataGridViewRow
            SourceRow = e.Data.GetData(GetType(DataGridViewRow))
            If dgDestination.Rows.Contains(SourceRow) Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            Dim SelectedCell As DataGridView.HitTestInfo
            Dim ptClientDragDropPoint As Point
            Dim tmpRow As DataGridViewRow

            ptClientDragDropPoint = dgDestination.PointToClient(New Point(e.X, e.Y))
            SelectedCell = dgDestination.HitTest(ptClientDragDropPoint.X, ptClientDragDropPoint.Y)
            If dgDestination.FirstDisplayedScrollingRowIndex < 0 Then Exit Sub
            tmpRow = dgDestination.Rows(dgDestination.FirstDisplayedScrollingRowIndex)
            If SelectedCell.RowIndex = dgDestination.FirstDisplayedScrollingRowIndex Then
                tmpRow.Cells(0).Selected = True
            ElseIf SelectedCell.RowIndex < 0 Then
                If (ptClientDragDropPoint.Y <= dgDestination.ColumnHeadersHeight) Then
                    If (dgDestination.FirstDisplayedScrollingRowIndex > 0) Then
                        tmpRow = dgDestination.Rows(dgDestination.FirstDisplayedScrollingRowIndex - 1)
                        tmpRow.Cells(0).Selected = True
                        SelectedCell = dgDestination.HitTest(ptClientDragDropPoint.X, ptClientDragDropPoint.Y)
                    End If
                End If
            End If
            If SelectedCell.RowIndex >= 0 Then
                dgDestination.Rows(SelectedCell.RowIndex).Cells(0).Selected = True
                If dgDestination.SelectedRows.Count > 0 Then
                    ' The Link effect is replaced at once, so the effect reported to the drag
                    ' source is Move, the same as on the other grid.
                    e.Effect = DragDropEffects.Link
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles Sorted for both grids. Sorting moves rows, so the grid that raised the event is
    ''' handed to ResizeRedrawHandler.
    ''' </summary>
    Private Sub dgExcelSource_Sorted(sender As Object, e As System.EventArgs) Handles dgExcelSource.Sorted, dgDestination.Sorted
        ResizeRedrawHandler(CType(sender, DataGridView))
    End Sub

    Private Sub btnTest_Click(sender As System.Object, e As System.EventArgs) Handles btnTest.Click
        'Tests the import and optionally displays the results
        Dim erMsg As String = ""

        If IsNothing(cmbImporttype.SelectedItem) Then
            MsgBox("You must first select an import type to run.", vbInformation, gBrandName)
            Exit Sub
        End If


        ' DoEvents lets the wait cursor appear before the test blocks the UI thread.
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        If Not TestImport(erMsg) Then
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            ' An empty message means TestImport already showed its own notice about a required
            ' column with no source, so nothing more is shown.
            If erMsg <> "" Then
                MsgBox(erMsg, vbExclamation, gBrandName)
            End If
        Else
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            If MsgBox("Test Succeeded, would you like to see the results?", vbYesNo Or vbQuestion, "Success") = vbYes Then
                ShowTestedData()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds a fresh Import in mImport and dry-runs the mapping. It returns True only if every
    ''' required destination column has a source and Import.TestImport succeeds. On any failure
    ''' mImport is set to Nothing, so ShowTestedData and RunImport must only follow a True result.
    ''' </summary>
    Private Function TestImport(ByRef erMsg As String) As Boolean
        Dim tmpDT As DataTable
        Dim tmpExDT As DataTable
        Dim destCol As Column
        Dim sourceCol As Column

        Try
            mImport = New Import(Globals.gCore)
            For Each destRow As DataGridViewRow In dgDestination.Rows
                destCol = destRow.Tag
                ' Example: if a required destination column appears in no source row's
                ' DestinationCols, the inner loop ends with bHasSource False and the test stops at
                ' that first such column.
                If destCol.IsRequired Then
                    Dim bHasSource As Boolean = False
                    For Each sourceRow As DataGridViewRow In dgExcelSource.Rows
                        If CType(sourceRow.Tag, Column).DestinationCols.Contains(destCol) Then
                            bHasSource = True
                            Exit For
                        End If
                    Next
                    If Not bHasSource Then
                        MsgBox("A source must be specified for all required columns." & vbNewLine & _
                               "The destination column '" & destCol.DisplayColumnName & _
                               "' has no source specified.", vbInformation, gBrandName)
                        mImport = Nothing
                        Return False
                    End If
                End If
            Next

            ' Each destination's SourceCols is cleared and rebuilt from the links every time, so
            ' it matches the grids. The Contains check keeps a source from being added twice.
            For Each destRow As DataGridViewRow In dgDestination.Rows
                destCol = destRow.Tag
                destCol.SourceCols.Clear()
                For Each sourceRow As DataGridViewRow In dgExcelSource.Rows
                    sourceCol = sourceRow.Tag
                    If sourceCol.DestinationCols.Contains(destCol) AndAlso _
                        Not destCol.SourceCols.Contains(sourceCol) Then
                        destCol.SourceCols.Add(sourceCol)
                    End If
                Next
            Next

            ' Clone takes only the schema, with no rows. Copy takes rows too. The header and
            ' first-data-row options were applied to the sheet when it was evaluated, so the copy
            ' is passed on as it is.
            tmpDT = mDS.Tables(0).Clone
            tmpExDT = mExDS.Tables(0).Copy

            ' The extra parentheses pass the property's value as an expression. If the parameter
            ' is ByRef, this stops VB from writing the callee's final value back into
            ' mImportProcess.DestinationCols.
            If Not mImport.TestImport((mImportProcess.DestinationCols), tmpDT, tmpExDT, erMsg, mImportProcess, False, 0) Then
                erMsg = "Test Failed: " & erMsg
                mImport = Nothing
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            erMsg = ex.Message
            mImport = Nothing
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Shows the rows produced by the last successful TestImport. It reads mImport.DTResults, so
    ''' mImport must be set. Source columns are passed in the grid's current display order.
    ''' </summary>
    Private Sub ShowTestedData()
        'Displays the test data
        Dim colArr As New ArrayList
        For Each r As DataGridViewRow In dgExcelSource.Rows
            colArr.Add(r.Tag)
        Next

        Dim frm As New frmShowTestData(mImportProcess.DestinationCols, colArr, mImport.DTResults, mExDS.Tables(0), chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, False, 0, mImport)
        frm.ShowDialog()
    End Sub

    ''' <summary>
    ''' A left click on column 4 of a destination row opens the transform editor for that
    ''' destination. SourceCols is rebuilt from the links first, so a transform can only be set up
    ''' once at least one source is linked.
    ''' </summary>
    Private Sub dgDestination_CellMouseDown(sender As Object, e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgDestination.CellMouseDown
        'Displays the form used to configure a transform on a source to destination link
        Dim col, tmpSourceCol As Column
        Dim t As frmTransform
        If e.ColumnIndex = 4 And e.Button = MouseButtons.Left Then
            If e.RowIndex >= 0 Then
                col = dgDestination.Rows.Item(e.RowIndex).Tag

                col.SourceCols.Clear()
                For Each r As DataGridViewRow In dgExcelSource.Rows
                    tmpSourceCol = r.Tag
                    If tmpSourceCol.DestinationCols.Contains(col) AndAlso _
                        Not col.SourceCols.Contains(tmpSourceCol) Then
                        col.SourceCols.Add(tmpSourceCol)
                    End If
                Next
                If col.SourceCols.Count = 0 Then
                    MsgBox("A source column must be specified before a data transform can be configured.", vbInformation, gBrandName)
                Else
                    t = New frmTransform(col, mExDS.Tables(0))
                    If t.ShowDialog = DialogResult.OK Then
                        ' col is a local variable, so this assignment does not replace the grid
                        ' row's Tag. The edit is recorded through Changed, which makes
                        ' CheckForChanges offer to save.
                        col = t.Col
                        mImportProcess.Changed = True
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Example: with the header at row 1, the first data row becomes 2. When unchecked, the header
    ''' spinner is disabled and the first data row takes its value, so data starts on that row.
    ''' </summary>
    Private Sub chkIncludesHeader_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkIncludesHeader.CheckedChanged
        'Allows you to specify which row the data actually starts
        If chkIncludesHeader.Checked Then
            ndHeaderRow.Enabled = True
            ndFirstDataRow.Value = ndHeaderRow.Value + 1
        Else
            ndHeaderRow.Enabled = False
            ndFirstDataRow.Value = ndHeaderRow.Value
        End If
    End Sub

    ''' <summary>
    ''' Keeps chkImportSpecific and chkImportAll as an either-or pair. Each handler writes the other
    ''' box only when it disagrees, so one change triggers at most one reciprocal event. For
    ''' example, unchecking chkImportAll checks this box, whose handler then finds chkImportAll
    ''' already clear and just enables the row range.
    ''' </summary>
    Private Sub chkImportSpecific_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkImportSpecific.CheckedChanged
        'Depending on the data specified option the starting and end row will be enabled/disabled
        If chkImportSpecific.Checked Then
            If chkImportAll.Checked Then
                chkImportAll.Checked = False
            End If
            ndStartingRow.Enabled = True
            ndEndingRow.Enabled = True
        Else
            If Not chkImportAll.Checked Then
                chkImportAll.Checked = True
            End If
            ndStartingRow.Enabled = False
            ndEndingRow.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The row-range spinners are switched only by the partner handler, so the range follows
    ''' chkImportSpecific whichever box the user clicked.
    ''' </summary>
    Private Sub chkImportAll_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkImportAll.CheckedChanged
        If chkImportAll.Checked Then
            If chkImportSpecific.Checked Then
                chkImportSpecific.Checked = False
            End If
        Else
            If Not chkImportSpecific.Checked Then
                chkImportSpecific.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the import for real after a fresh test. The test's own error message is replaced by a
    ''' general one telling the user to run the test.
    ''' </summary>
    Private Sub btnRunImport_Click(sender As System.Object, e As System.EventArgs)
        If IsNothing(cmbImporttype.SelectedItem) Then
            MsgBox("You must first select an import type to run.", vbInformation, gBrandName)
            Exit Sub
        End If

        Dim erMsg As String = ""

        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        ' The import is tested again before every run, so the current links, options and data are used.
        If Not TestImport(erMsg) Then
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox("The import process cannot continue, please run the test operation first to check for issues.", vbInformation, gBrandName)
            Exit Sub
        End If

        ' RunImport uses the Import object that TestImport just prepared, so the two calls must
        ' stay in this order.
        If Not mImport.RunImport(False, True, chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, False, 0, erMsg) Then
            Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(erMsg, vbExclamation, gBrandName)
            Exit Sub
        End If

        Cursor.Current = Cursors.Default
        Application.DoEvents()
        ' Rows in ErrorTable mean the run finished with some rejected data. Those rows are listed
        ' in frmErrorView rather than reported as a failure.
        If mImport.ErrorTable.Rows.Count > 0 Then
            MsgBox("The import has completed, but some data failed to import.", vbInformation, gBrandName)

            Dim frm As New frmErrorView(mImport.ErrorTable)
            frm.ShowDialog()
        Else
            MsgBox("The import process has completed successfully.", vbInformation, gBrandName)
        End If


        Cursor.Current = Cursors.Default
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Returns True when the caller may go on to replace the current process, and False when the
    ''' user cancels or saving fails. With no unsaved change, mr stays No, so the No branch also
    ''' runs without asking.
    ''' </summary>
    Private Function CheckForChanges() As Boolean
        'Checks if there are any changes on the current import job before performing other operations
        If Not mImportProcess Is Nothing Then
            Dim mr As MsgBoxResult = MsgBoxResult.No

            If mImportProcess.Changed Then
                mr = MsgBox("Do you wish to save your changes to this process.", vbYesNoCancel, "Save")
            End If

            Select Case mr
                Case MsgBoxResult.Yes
                    If Me.txtProcessName.Text = "" Then
                        MsgBox("A process name must be specified before saving.", vbInformation, gBrandName)
                        Me.txtProcessName.Focus()
                        Return False
                    End If

                    SetImportProcessProperties()
                    Dim erMsg As String = ""
                    If Not mImportProcess.SaveProcess(erMsg) Then
                        MsgBox(erMsg, vbExclamation, gBrandName)
                        Return False
                    Else
                        Return True
                    End If

                Case MsgBoxResult.No
                    ' A process that was never saved (ID not above zero) is dropped from
                    ' mArImportDefinitions when it is not saved. This means menuNew's placeholder
                    ' does not linger in the open list.
                    If mImportProcess.ImportDefinitionID <= 0 AndAlso _
                        mArImportDefinitions.Contains(mImportProcess) Then
                        mArImportDefinitions.Remove(mImportProcess)
                    End If
                    Return True
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If

        Return True

    End Function
    ''' <summary>
    ''' Copies the screen state into mImportProcess before a save. When no import type is selected,
    ''' the type ID and enum keep their previous values.
    ''' </summary>
    Private Sub SetImportProcessProperties()
        'gets the value from the screen
        mImportProcess.ChkImportAll = chkImportAll.Checked
        mImportProcess.ChkImportSpecific = chkImportSpecific.Checked
        mImportProcess.ChkIncludesHeader = chkIncludesHeader.Checked
        mImportProcess.ImportDefinitionName = Me.txtProcessName.Text
        mImportProcess.ExcelPath = Me.txtExcelPath.Text
        If Not IsNothing(cmbImporttype.SelectedItem) Then
            mImportProcess.ImportTypeID = CType(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeID
            mImportProcess.ImportTypeEnum = CType(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeEnum
        End If
        mImportProcess.NDEndingRow = ndEndingRow.Value
        mImportProcess.NDFirstDataRow = ndFirstDataRow.Value
        mImportProcess.NDHeaderRow = ndHeaderRow.Value
        mImportProcess.NDStartingRow = ndStartingRow.Value
    End Sub

    ''' <summary>
    ''' Starts a new process only if CheckForChanges lets the current one go. The new definition is
    ''' added to mArImportDefinitions at once, and CheckForChanges removes it later if it is left
    ''' without ever being saved.
    ''' </summary>
    Private Sub menuNew()
        If CheckForChanges() Then
            mImportProcess = New ImportDefinition
            mImportProcess.ImportTypeEnum = mBaseImportType

            mArImportDefinitions.Add(mImportProcess)
            ClearForm()
            EnableForm(True)
            LoadImportProcess()
            ' Cleared after loading so that a blank new process does not prompt for saving until
            ' the user edits it.
            mImportProcess.Changed = False
        End If
    End Sub

    Private Sub menuOpen()
        If CheckForChanges() Then
            Dim frm As New frmSelectProcess(mArImportDefinitions)
            Dim erMsg As String = ""
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If Not frm.SelectedProcess Is Nothing Then
                    EnableForm(True)
                    ' An ID of -1 in the selection dialog is handled as a request for a new
                    ' process, by clicking the new button.
                    If frm.SelectedProcess.ImportDefinitionID = -1 Then
                        bbiNew.PerformClick()
                    Else
                        mImportProcess = frm.SelectedProcess
                        ' LoadProcess runs only while Loaded is False, so a definition already
                        ' loaded is reused as it is.
                        If Not mImportProcess.Loaded AndAlso _
                            Not mImportProcess.LoadProcess(erMsg) Then
                            MsgBox(erMsg, vbExclamation, gBrandName)
                            Exit Sub
                        End If
                        LoadImportProcess()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Public entry for opening a stored process by ID without the selection dialog. It returns
    ''' False with erMsg set when loading fails. A new ImportDefinition is created on every call, so
    ''' Loaded is tested on a fresh object.
    ''' </summary>
    Public Function LoadImportProcess(ByVal ImportID As Integer, ByRef erMsg As String) As Boolean
        Try
            EnableForm(True)
            mImportProcess = New ImportDefinition
            mImportProcess.ImportDefinitionID = ImportID
            If Not mImportProcess.Loaded AndAlso Not mImportProcess.LoadProcess(erMsg) Then
                Return False
            End If
            ' The parameterless LoadImportProcess then fills the form from mImportProcess.
            LoadImportProcess()
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Saves the current process if it has unsaved changes. SourceCols are rebuilt from the links
    ''' first, even when the name check then stops the save.
    ''' </summary>
    Private Sub menuSave()
        'Saves the current import process
        Dim col, tmpSourceCol As Column
        For Each destRow As DataGridViewRow In dgDestination.Rows
            col = destRow.Tag
            col.SourceCols.Clear()
            For Each sourceRow As DataGridViewRow In dgExcelSource.Rows
                tmpSourceCol = sourceRow.Tag
                If tmpSourceCol.DestinationCols.Contains(col) AndAlso _
                Not col.SourceCols.Contains(tmpSourceCol) Then
                    col.SourceCols.Add(tmpSourceCol)
                End If
            Next
        Next

        If Me.txtProcessName.Text = "" Then
            MsgBox("A process name must be specified before saving.", vbInformation, gBrandName)
            Me.txtProcessName.Focus()
            Exit Sub
        End If
        If Not mImportProcess Is Nothing AndAlso mImportProcess.Changed Then
            SetImportProcessProperties()
            Dim erMsg As String = ""
            ' In single-use mode nothing is written here. The form closes with OK, and the caller
            ' reads the edited definition through ImportDef.
            If mSingleUse Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            End If
            If Not mImportProcess.SaveProcess(erMsg) Then
                MsgBox(erMsg, vbExclamation, gBrandName)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exposes the definition being edited. Setting it replaces the reference without reloading the
    ''' form.
    ''' </summary>
    Public Property ImportDef() As ImportDefinition
        Get
            Return mImportProcess
        End Get
        Set(ByVal value As ImportDefinition)
            mImportProcess = value
        End Set
    End Property

    ''' <summary>
    ''' Sets Enabled on the form's direct child controls of the listed types. Controls nested in
    ''' containers are not reached by this loop, and the two grids are set explicitly afterwards
    ''' whatever container holds them.
    ''' </summary>
    Private Sub EnableForm(ByVal bEnable As Boolean)
        For Each c As Control In Me.Controls
            If TypeOf c Is RadioButton Or
                TypeOf c Is CheckBox Or
                TypeOf c Is ControlsLib.DJButton Or
                TypeOf c Is Button Or
                TypeOf c Is TextBox Or
                TypeOf c Is ComboBox Or
                TypeOf c Is NumericUpDown Or
                TypeOf c Is DataGridView Or _
                TypeOf c Is ControlsLib.DJTextBox Or _
                TypeOf c Is ControlsLib.DJNumericUpDown Or _
                TypeOf c Is ControlsLib.TGCheckBox Or _
                TypeOf c Is ControlsLib.BMComboBox Or _
                TypeOf c Is ControlsLib.DJWindowsDataGridView Or _
                TypeOf c Is ControlsLib.DJDataGridView Then

                c.Enabled = bEnable

            Else

            End If
        Next

        dgExcelSource.Enabled = bEnable
        dgDestination.Enabled = bEnable

    End Sub

End Class
