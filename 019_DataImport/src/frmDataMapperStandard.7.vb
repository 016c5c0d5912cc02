' A partial form that lets the user edit, save, reopen and run import definitions that move rows
' from a spreadsheet into the application's data, with each definition's settings copied between
' the form controls and an ImportDefinition object. The form's shared state is mImportProcess (the
' definition being edited, whose Changed flag marks unsaved edits), the mArImportDefinitions list
' offered by the Open dialog, and mImport, the engine that RunImport calls. New, Open and Close
' each call CheckForChanges first, so unsaved edits are offered for saving before mImportProcess
' is replaced. Column links live in the Column objects tagged on the rows of the two grids. Saving
' first rebuilds each destination column's SourceCols from the source columns' DestinationCols.
Imports System.ComponentModel
Imports ControlsLib
Imports DevExpress.XtraEditors.Controls.Internal
Imports DevExpress.XtraEditors

Imports CaliberData
Imports ReportGenUtility

Partial Public Class frmDataMapperStandard
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Member Variables"
#End Region

#Region " Controls"
#End Region

#Region " Methods"
    ''' <summary>
    ''' Picks one engine method by the selected ImportTypeEnum, and passes it the form's update,
    ''' insert and row-range options. Every branch restores the default cursor and shows either the
    ''' engine's error text, a success message, or frmErrorView when ErrorTable holds rows that
    ''' failed.
    ''' </summary>
    Private Sub RunImport()
        ' This is the main method for running a conversion, which is controlled by the 
        ' properties present on the form.
        Dim sTestError As String = ""

        ' Without a selected type, the DirectCast calls on cmbImporttype.SelectedItem below would
        ' have nothing to read, so the method stops here.
        If cmbImporttype.SelectedItem Is Nothing Then
            MsgBox("You must first select an import type to run.", vbInformation, gBrandName)
            Exit Sub
        End If
        ' Ensure the cursor is present
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' DoEvents lets the wait cursor show before the long-running test and import block the UI
        ' thread.
        Application.DoEvents()

        ' The import is tested again before every run, so the current links, options and data are
        ' used. Every branch below relies on mImport being set by this point.
        If Not TestImport(sTestError) Then
            Windows.Forms.Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox("The import process cannot continue, please run the test operation first to check for issues.", vbInformation, gBrandName)
            Exit Sub
        End If

        ' Unit and owner imports take the client and group IDs, and use the row range only when
        ' chkImportSpecific is checked.
        If DirectCast(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeEnum = Globals.ImportTypes.UnitsAndOwners Then
            Application.DoEvents()
            If Not mImport.RunOwnerLotImport(mClientID, mGroupID, True, True, chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, False, 0, sTestError) Then
                SbMainTextChanged("")
                StepPBMain()
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                MsgBox(sTestError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                ' This flag is set only after a unit and owner import succeeds, even when some
                ' rows failed into ErrorTable; no other branch sets it.
                mOwnerLotImportHasBeenRun = True

                SbMainTextChanged("")
                StepPBMain()
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                If mImport.ErrorTable.Rows.Count > 0 Then
                    MsgBox("The import has completed, but some data failed to import.", vbInformation, gBrandName)

                    Dim eV As New frmErrorView(mImport.ErrorTable)
                    eV.ShowDialog()
                Else
                    MsgBox("The import process has completed successfully.", vbInformation, gBrandName)
                End If
            End If

        ElseIf DirectCast(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeEnum = Globals.ImportTypes.Clients Then
            If Not mImport.RunClientImport(sTestError) Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                MsgBox(sTestError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                If mImport.ErrorTable.Rows.Count > 0 Then
                    MsgBox("The import has completed, but some data failed to import.", vbInformation, gBrandName)

                    Dim eV As New frmErrorView(mImport.ErrorTable)
                    eV.ShowDialog()
                Else
                    MsgBox("The import process has completed successfully.", vbInformation, gBrandName)
                End If
            End If

        ElseIf DirectCast(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeEnum = Globals.ImportTypes.PostingCodes Then
            ' Posting code imports take only the client ID, and none of the form's update, insert
            ' or row-range options.
            If Not mImport.RunPOstingCodeImport(mClientID, sTestError) Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                MsgBox(sTestError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                If mImport.ErrorTable.Rows.Count > 0 Then
                    MsgBox("The import has completed, but some data failed to import.", vbInformation, gBrandName)

                    Dim eV As New frmErrorView(mImport.ErrorTable)
                    eV.ShowDialog()
                Else
                    MsgBox("The import process has completed successfully.", vbInformation, gBrandName)
                End If
            End If

        ElseIf DirectCast(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeEnum = Globals.ImportTypes.ACH Then
            If Not mImport.RunACHImport(sTestError) Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                MsgBox(sTestError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                If mImport.ErrorTable.Rows.Count > 0 Then
                    MsgBox("The import has completed, but some data failed to import.", vbInformation, gBrandName)

                    Dim eV As New frmErrorView(mImport.ErrorTable)
                    eV.ShowDialog()
                Else
                    MsgBox("The import process has completed successfully.", vbInformation, gBrandName)
                End If
            End If

        ElseIf DirectCast(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeEnum = Globals.ImportTypes.Vendors Then
            If Not mImport.RunVendorImport(rdoAllowUpdate.Checked, rdoInsertOnly.Checked, chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, False, 0, sTestError) Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                MsgBox(sTestError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                If mImport.ErrorTable.Rows.Count > 0 Then
                    MsgBox("The import has completed, but some data failed to import.", vbInformation, gBrandName)

                    Dim eV As New frmErrorView(mImport.ErrorTable)
                    eV.ShowDialog()
                Else
                    MsgBox("The import process has completed successfully.", vbInformation, gBrandName)
                End If
            End If
        ElseIf DirectCast(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeEnum = Globals.ImportTypes.Budget Then
            ' The budget year is copied from nudBudgYear onto the definition before the engine
            ' runs. The same year feeds the import, whatever year the definition last saved.
            mImportProcess.Year = nudBudgYear.Value
            If Not mImport.RunBudgetImport(rdoAllowUpdate.Checked, rdoInsertOnly.Checked, chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, False, 0, sTestError) Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                MsgBox(sTestError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                If mImport.ErrorTable.Rows.Count > 0 Then
                    MsgBox("The import has completed, but some data failed to import.", vbInformation, gBrandName)

                    Dim eV As New frmErrorView(mImport.ErrorTable)
                    eV.ShowDialog()
                Else
                    MsgBox("The import process has completed successfully.", vbInformation, gBrandName)
                End If
            End If
        Else
            ' Any type not matched above falls through to the general RunImport. This branch alone
            ' calls StopProgressBar, on every outcome, which re-enables the form and stops the
            ' status timer.
            If Not mImport.RunImport(rdoAllowUpdate.Checked, rdoInsertOnly.Checked, chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, False, 0, sTestError) Then
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                StopProgressBar()
                MsgBox(sTestError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                Windows.Forms.Cursor.Current = Cursors.Default
                Application.DoEvents()
                If mImport.ErrorTable.Rows.Count > 0 Then
                    StopProgressBar()
                    MsgBox("The import has completed, but some data failed to import.", vbInformation, gBrandName)

                    Dim eV As New frmErrorView(mImport.ErrorTable)
                    eV.ShowDialog()
                Else
                    StopProgressBar()
                    MsgBox("The import process has completed successfully.", vbInformation, gBrandName)
                End If
            End If
        End If

        Windows.Forms.Cursor.Current = Cursors.Default
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Returns True when the caller may go on and replace or close the current definition, and
    ''' False when the user cancels or the save cannot happen. iReply starts as No, so a definition
    ''' with no changes takes the No path silently.
    ''' </summary>
    Private Function CheckForChanges() As Boolean
        If mImportProcess IsNot Nothing Then
            Dim iReply As MsgBoxResult = MsgBoxResult.No
            If mImportProcess.Changed Then
                iReply = MsgBox("Do you wish to save your changes to this process.", MsgBoxStyle.YesNoCancel, "Save")

            End If
            ' Yes saves, No discards, and Cancel keeps the user on the current definition. With no
            ' current definition at all, the method returns True.
            Select Case iReply
                Case MsgBoxResult.Yes
                    ' If reply is to save then a process name must have been provided
                    If txtProcessName.Text = "" Then
                        MsgBox("A process name must be specified before saving.", MsgBoxStyle.Information, gBrandName)
                        txtProcessName.Focus()
                        Return False
                    Else
                        ' Assign properties
                        SetImportProcessProperties()
                        Dim sError As String = ""
                        If Not mImportProcess.SaveProcess(sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                            Return False
                        Else
                            ' Return that it is ok to continue
                            Return True
                        End If
                    End If
                Case MsgBoxResult.No
                    ' A definition with ID zero or below has never been saved. Discarding it also
                    ' takes it out of the list shown by Open. For example, a New definition that
                    ' was never edited has Changed = False and ID <= 0, so it is removed without a
                    ' prompt.
                    If mImportProcess.ImportDefinitionID <= 0 Then
                        If mArImportDefinitions.Contains(mImportProcess) Then
                            mArImportDefinitions.Remove(mImportProcess)
                        End If
                    End If
                    Return True
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function
    ''' <summary>
    ''' Copies the control values onto mImportProcess. Both save paths call this before SaveProcess,
    ''' so the stored definition matches what is on screen.
    ''' </summary>
    Private Sub SetImportProcessProperties()
        With mImportProcess
            .ChkImportAll = chkImportAll.Checked
            .ChkImportSpecific = chkImportSpecific.Checked
            .ChkIncludesHeader = chkIncludesHeader.Checked
            .ImportDefinitionName = txtProcessName.Text
            .ExcelPath = txtExcelPath.Text
            ' Only save if a value is selected
            If cmbImporttype.SelectedItem IsNot Nothing Then
                .ImportTypeID = DirectCast(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeID
                .ImportTypeEnum = DirectCast(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeEnum
            End If
            .NDEndingRow = ndEndingRow.Value
            .NDFirstDataRow = ndFirstDataRow.Value
            .NDHeaderRow = ndHeaderRow.Value
            .NDStartingRow = ndStartingRow.Value
            .RDOAllowUpdate = rdoAllowUpdate.Checked
            .RDOInsertOnly = rdoInsertOnly.Checked
            .RDOInsertAny = rdoInsertAny.Checked
        End With
    End Sub

#End Region

#Region " Events"

    ''' <summary>
    ''' The new definition is assigned before ClearForm and LoadImportProcess run. The change events
    ''' those calls raise therefore mark the new definition, and its Changed flag is reset to False
    ''' afterward.
    ''' </summary>
    Private Sub bbiNew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiNew.ItemClick
        If CheckForChanges() Then
            ' Set the current project to a new project.
            mImportProcess = New ImportDefinition
            ' A new definition starts with the form's base import type, so LoadImportProcess
            ' preselects the matching combo item.
            mImportProcess.ImportTypeEnum = Me.mBaseImportType
            ' The definition enters the list at once; if it is discarded without ever being saved,
            ' CheckForChanges takes it out again.
            mArImportDefinitions.Add(mImportProcess)
            ClearForm()
            EnableForm(True)
            LoadImportProcess()
            mImportProcess.Changed = False
        End If
    End Sub

    Private Sub bbiOpen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiOpen.ItemClick
        If CheckForChanges() Then
            Dim sError As String = ""
            Dim ipsForm As New frmSelectProcess(mArImportDefinitions)
            If ipsForm.ShowDialog = DialogResult.OK Then
                If ipsForm.SelectedProcess IsNot Nothing Then
                    EnableForm(True)
                    ' An ID of -1 marks the dialog's "create new" entry. bbiNew runs
                    ' CheckForChanges a second time, but the current definition has just been
                    ' saved or discarded, so no prompt is needed.
                    If ipsForm.SelectedProcess.ImportDefinitionID = -1 Then
                        ' This is a call to create a new process.
                        bbiNew.PerformClick()
                        Exit Sub
                    End If

                    mImportProcess = ipsForm.SelectedProcess
                    ' Definitions are loaded from storage only once, on the first open, and the
                    ' Loaded flag skips the reload later. If loading fails, the error is shown and
                    ' the form is not filled.
                    If Not mImportProcess.Loaded Then
                        If Not mImportProcess.LoadProcess(sError) Then
                            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                    End If
                    LoadImportProcess()
                End If
            End If
        End If
    End Sub

    Private Sub bbiSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSave.ItemClick
        ' Each destination column's SourceCols is rebuilt from scratch, from the source rows whose
        ' DestinationCols contain that column. The source side's lists decide the links, and the
        ' Contains check prevents duplicates. This runs even when the save below stops for a
        ' missing name.
        For Each row As System.Windows.Forms.DataGridViewRow In dgDestination.Rows
            Dim col As Column = DirectCast(row.Tag, Column)
            col.SourceCols.Clear()
            For Each srow As System.Windows.Forms.DataGridViewRow In dgExcelSource.Rows
                Dim srcolconst As Column = DirectCast(srow.Tag, Column)
                If srcolconst.DestinationCols.Contains(col) Then
                    If col.SourceCols.Contains(srcolconst) = False Then
                        col.SourceCols.Add(srcolconst)
                    End If
                End If
            Next
        Next

        ' Ensure a import definition name has been entered
        If txtProcessName.Text = "" Then
            MsgBox("A process name must be specified before saving.", MsgBoxStyle.Information, gBrandName)
            txtProcessName.Focus()
            Exit Sub
        End If

        ' Only a changed definition is written, so saving with no edits does nothing.
        If mImportProcess IsNot Nothing Then
            If mImportProcess.Changed Then
                ' Assign properties
                SetImportProcessProperties()
                Dim sError As String = ""
                If Not mImportProcess.SaveProcess(sError) Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
        End If
    End Sub

    Private Sub bbiExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExit.ItemClick
        btnClose.PerformClick()
    End Sub


    ''' <summary>
    ''' Only direct children of the form are checked against the listed control types; others, such
    ''' as labels, keep their state.
    ''' </summary>
    Private Sub EnableForm(ByVal bEnable As Boolean)
        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is RadioButton _
                    Or TypeOf ctl Is CheckBox _
                    Or TypeOf ctl Is DJButton _
                    Or TypeOf ctl Is System.Windows.Forms.Button _
                    Or TypeOf ctl Is System.Windows.Forms.TextBox _
                    Or TypeOf ctl Is ComboBox _
                    Or TypeOf ctl Is System.Windows.Forms.NumericUpDown _
                    Or TypeOf ctl Is System.Windows.Forms.DataGridView _
                    Or TypeOf ctl Is DJTextBox _
                    Or TypeOf ctl Is DJNumericUpDown _
                    Or TypeOf ctl Is TGCheckBox _
                    Or TypeOf ctl Is BMComboBox _
                    Or TypeOf ctl Is DJWindowsDataGridView _
                    Or TypeOf ctl Is DJDataGridView Then
                ctl.Enabled = bEnable
            Else ' Do nothing
            End If
        Next
        ' Both grids are set explicitly, so they follow bEnable even when they sit inside a
        ' container that the loop does not descend into.
        dgExcelSource.Enabled = bEnable
        dgDestination.Enabled = bEnable

    End Sub

    ''' <summary>
    ''' Resets the controls to defaults for a new definition: import all rows, header on row 1, data
    ''' from row 2, no import type, and empty grids.
    ''' </summary>
    Private Sub ClearForm()
        txtProcessName.Text = ""
        txtExcelPath.Text = ""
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
        ' No links remain, so the link count goes back to zero, and the refresh below repaints
        ' pnlLines so the old link lines disappear.
        mLinkCount = 0

        ' Repaint the control
        pnlLines.Refresh()
    End Sub
    Private Sub LoadImportProcess()
        txtProcessName.Text = mImportProcess.ImportDefinitionName
        txtExcelPath.Text = mImportProcess.ExcelPath
        chkImportAll.Checked = mImportProcess.ChkImportAll
        chkImportSpecific.Checked = mImportProcess.ChkImportSpecific
        chkIncludesHeader.Checked = mImportProcess.ChkIncludesHeader
        ' The combo item is matched by ImportTypeEnum rather than by ID. If no item matches, the
        ' current selection stays.
        For Each itd As ImportTypeObject In cmbImporttype.Items
            If mImportProcess.ImportTypeEnum = itd.ImportTypeEnum Then
                cmbImporttype.SelectedItem = itd
                Exit For
            End If
        Next
        ndEndingRow.Value = mImportProcess.NDEndingRow
        ndFirstDataRow.Value = mImportProcess.NDFirstDataRow
        ndHeaderRow.Value = mImportProcess.NDHeaderRow
        ndStartingRow.Value = mImportProcess.NDStartingRow
        rdoAllowUpdate.Checked = mImportProcess.RDOAllowUpdate
        rdoInsertOnly.Checked = mImportProcess.RDOInsertOnly
        rdoInsertAny.Checked = mImportProcess.RDOInsertAny
        Application.DoEvents()
        ' When a spreadsheet path is saved with the definition, btnEvaluate_Click is called
        ' directly to read the sheet and refill the grids, behind a wait cursor.
        If txtExcelPath.Text <> "" Then
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            btnEvaluate_Click(Me, EventArgs.Empty)
            Windows.Forms.Cursor.Current = Cursors.Default
            Application.DoEvents()
        End If
        ' Setting the controls above fired the shared change handler. Resetting the flag here
        ' keeps a freshly loaded definition from counting as edited.
        mImportProcess.Changed = False
    End Sub

    ''' <summary>
    ''' One handler serves every listed control event, and marks the current definition as changed.
    ''' Controls not listed here, such as rdoInsertAny and nudBudgYear, do not set the flag through
    ''' this handler.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtExcelPath.TextChanged, cmbImporttype.SelectedIndexChanged, chkIncludesHeader.CheckedChanged, ndHeaderRow.ValueChanged, ndFirstDataRow.ValueChanged, chkImportAll.CheckedChanged, chkImportSpecific.CheckedChanged, ndStartingRow.ValueChanged, ndEndingRow.ValueChanged, rdoAllowUpdate.CheckedChanged, rdoInsertOnly.CheckedChanged, txtProcessName.TextChanged
        If mImportProcess IsNot Nothing Then
            mImportProcess.Changed = True
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The form closes with OK only when CheckForChanges allows it; Cancel or a failed save
        ' keeps it open.
        If CheckForChanges() Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub cmLines_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmLines.Opening

        ' Delete is only enabled when a link row is selected. mniDeleteSelected_Click reads
        ' mCurrentSelection.Tag without a null check, so it depends on this.
        If mCurrentSelection Is Nothing Then
            Me.mniDeleteSelected.Enabled = False
        Else
            Me.mniDeleteSelected.Enabled = True
        End If

    End Sub

    Private Sub mniDeleteSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniDeleteSelected.Click
        If mImportProcess IsNot Nothing Then
            ' Removes the selected column's links from both sides: its own DestinationCols list is
            ' emptied, and it is taken out of every destination column's SourceCols. The link
            ' lines are then repainted.
            Dim destination As Column = CType(mCurrentSelection.Tag, Column)
            destination.DestinationCols.Clear()

            For Each row As System.Windows.Forms.DataGridViewRow In dgDestination.Rows
                Dim source As Column = DirectCast(row.Tag, Column)

                If source.SourceCols.Contains(CType(mCurrentSelection.Tag, Column)) Then
                    source.SourceCols.Remove(CType(mCurrentSelection.Tag, Column))
                End If
            Next
            pnlLines.Refresh()
            mImportProcess.Changed = True
        End If
    End Sub

    ''' <summary>
    ''' Empties every DestinationCols on the source grid and every SourceCols on the destination
    ''' grid, so no links remain on either side.
    ''' </summary>
    Private Sub mniClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniClearAll.Click
        If mImportProcess IsNot Nothing Then
            For Each row As System.Windows.Forms.DataGridViewRow In dgExcelSource.Rows
                Dim destination As Column = CType(row.Tag, Column)
                destination.DestinationCols.Clear()
            Next
            For Each row As System.Windows.Forms.DataGridViewRow In dgDestination.Rows
                Dim destination As Column = CType(row.Tag, Column)
                destination.SourceCols.Clear()
            Next
            mImportProcess.Changed = True
            pnlLines.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Steps the progress bar and moves the status text through a loop of dots. For example,
    ''' "Importing Records" becomes "Importing Records.", then "..", then "...", and then starts
    ''' over with no dots. Any other text is left as it is.
    ''' </summary>
    Private Sub tmrSTatus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSTatus.Tick
        StepPBMain()
        If GetSBMainText() = "Importing Records..." Then
            SbMainTextChanged("Importing Records")
        ElseIf GetSBMainText() = "Importing Records.." Then
            SbMainTextChanged("Importing Records...")
        ElseIf GetSBMainText() = "Importing Records." Then
            SbMainTextChanged("Importing Records..")
        ElseIf GetSBMainText() = "Importing Records" Then
            SbMainTextChanged("Importing Records.")
        End If
    End Sub
    ''' <summary>
    ''' The whole form is disabled while the status timer animates, until StopProgressBar re-enables
    ''' it.
    ''' </summary>
    Private Sub StartProgressBar(ByVal Status As String)
        Me.Enabled = False
        SbMainTextChanged(Status)
        tmrSTatus.Enabled = True
    End Sub
    ''' <summary>
    ''' Clears the status text and stops the timer. DoEvents lets the cleared text and re-enabled
    ''' form paint before the final progress step.
    ''' </summary>
    Private Sub StopProgressBar()
        Me.Enabled = True
        SbMainTextChanged("")
        tmrSTatus.Enabled = False
        Application.DoEvents()
        StepPBMain()

    End Sub
#End Region
End Class
