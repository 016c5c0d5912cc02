' Edits a billing-record import definition. It copies the header controls into the current
' ImportDefinition, fills the controls back from a definition, and keeps the links between Excel
' source columns and destination columns on the Column objects stored in each grid row's Tag.
' Saving runs menuSave on a BackgroundWorker while a status dialog is shown modally; menuSave
' reports problems through the shared proccessError and errorDetail fields, which
' RunWorkerCompleted shows and then resets. Most change handlers set mImportProcess.Changed, and
' LoadImportProcess clears it after filling the controls, so only later user edits count as
' changes.
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports ControlsLib
Imports MCBClasses
Imports MCBClasses.BillingImport

Partial Public Class frmDataMapperMCBBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Called from menuSave only when the definition is marked changed. When no import type is
    ''' selected, the definition keeps its previous ImportTypeID and ImportTypeEnum.
    ''' </summary>
    Private Sub SetImportProcessProperties()

        mImportProcess.ChkImportAll = chkImportAll.Checked
        mImportProcess.ChkImportSpecific = chkImportSpecific.Checked
        mImportProcess.ChkIncludesHeader = chkIncludesHeader.Checked
        mImportProcess.ImportDefinitionName = txtProcessName.Text
        mImportProcess.ExcelPath = txtExcelPath.Text
        If cmbImporttype.SelectedItem IsNot Nothing Then
            mImportProcess.ImportTypeID = CType(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeID
            mImportProcess.ImportTypeEnum = CType(cmbImporttype.SelectedItem, ImportTypeObject).ImportTypeEnum
        End If

        mImportProcess.NDEndingRow = ndEndingRow.Value
        mImportProcess.NDFirstDataRow = ndFirstDataRow.Value
        mImportProcess.NDHeaderRow = ndHeaderRow.Value
        mImportProcess.NDStartingRow = ndStartingRow.Value

    End Sub

    ''' <summary>
    ''' Proceeds only when CheckForChanges returns True. The new definition is added to
    ''' mArImportDefinitions before it is saved, so it also appears in the list that menuOpen
    ''' offers.
    ''' </summary>
    Private Sub menuNew()
        If CheckForChanges() Then
            Me.mImportProcess = New ImportDefinition
            Me.mImportProcess.ImportTypeEnum = mBaseImportType
            Me.mArImportDefinitions.Add(Me.mImportProcess)
            ' ClearForm empties the grids and the link count left by the previous definition;
            ' LoadImportProcess then writes the new definition's values back into the controls.
            ClearForm()
            EnableForm(True)
            LoadImportProcess()
            mImportProcess.Changed = False
        End If

    End Sub

    ''' <summary>
    ''' Shows frmSelectProcess over the in-memory list of definitions. A definition is read from
    ''' storage only while Loaded is False, so reopening one reuses the cached object. If
    ''' LoadProcess fails, its message is shown and the controls keep their old contents, although
    ''' mImportProcess already refers to the selected definition.
    ''' </summary>
    Private Sub menuOpen()
        If CheckForChanges() Then
            Dim frmSelect As New frmSelectProcess(Me.mArImportDefinitions)
            Dim erMsg As String = ""

            If frmSelect.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                If frmSelect.SelectedProcess IsNot Nothing Then
                    EnableForm(True)
                    'Select New was selected.
                    If frmSelect.SelectedProcess.ImportDefinitionID = -1 Then
                        ' An entry with ID -1 means "new". PerformClick raises bbiNew_ItemClick,
                        ' which goes through menuNew and its own CheckForChanges call.
                        bbiNew.PerformClick()
                        Exit Sub
                    End If
                    Me.mImportProcess = frmSelect.SelectedProcess
                    If mImportProcess.Loaded = False Then
                        If Me.mImportProcess.LoadProcess(erMsg) Then
                            LoadImportProcess()
                        Else
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                        End If
                    Else
                        LoadImportProcess()
                    End If


                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Public entry point that opens a definition by ID. It returns False with erMsg set either by
    ''' LoadProcess or by a caught exception, and True once the controls are filled. The Loaded
    ''' check runs on a freshly constructed object.
    ''' </summary>
    Public Function LoadImportProcess(ImportID As Integer, ByRef erMsg As String) As Boolean
        Try
            EnableForm(True)
            mImportProcess = New ImportDefinition
            mImportProcess.ImportDefinitionID = ImportID
            If mImportProcess.Loaded = False Then
                If Me.mImportProcess.LoadProcess(erMsg) Then
                    LoadImportProcess()
                Else
                    Return False

                End If
            Else
                LoadImportProcess()
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Runs on the worker thread. It first rebuilds each destination column's SourceCols from the
    ''' source columns' DestinationCols, so DestinationCols is the side the links are read from. For
    ''' example, if source A links to X and Y, then afterwards X.SourceCols and Y.SourceCols each
    ''' hold A once. The checks then run in order (name, clients, required columns), and the first
    ''' failure returns without saving.
    ''' </summary>
    Private Sub menuSave()

        For Each row As DataGridViewRow In dgDestination.Rows

            Dim col As Column = CType(row.Tag, Column)
            ' Clearing first drops links that were removed in the UI; the Contains check below
            ' stops duplicates.
            col.SourceCols.Clear()

            For Each srow As DataGridViewRow In dgExcelSource.Rows

                Dim srcol As Column = CType(srow.Tag, Column)
                If srcol.DestinationCols.Contains(col) Then
                    If Not col.SourceCols.Contains(srcol) Then
                        col.SourceCols.Add(srcol)
                    End If
                End If
            Next

        Next

        If txtProcessName.Text = "" Then

            proccessError = True
            errorDetail = "A process name must be specified before saving."

            ' Invoke moves the focus call onto the UI thread, because this code runs on the
            ' background worker.
            If txtProcessName.InvokeRequired Then
                txtProcessName.Invoke(Sub()
                                          txtProcessName.Focus()
                                      End Sub)

            Else
                txtProcessName.Focus()
            End If

            Exit Sub
        End If

        ' This fills mMasterClientDefaults from the client grid, so the Any() check below counts
        ' only the rows that were added there.
        SetClientDefaultProperties()

        If Not mMasterClientDefaults.ClientDefaults.Any() Then

            proccessError = True
            errorDetail = "You need to configure at least one client."
            If Me.clientDefaultsdgv.InvokeRequired Then
                Me.clientDefaultsdgv.Invoke(Sub()
                                                Me.clientDefaultsgv.Focus()
                                            End Sub)
            Else
                Me.clientDefaultsgv.Focus()
            End If

            If tabControlMain.InvokeRequired Then
                tabControlMain.Invoke(Sub()
                                          tabControlMain.SelectedIndex = 1
                                      End Sub)

            Else

                tabControlMain.Focus()
            End If

            Exit Sub

        End If

        ' When nothing is marked changed, nothing is saved and no error is set, so
        ' RunWorkerCompleted still reports success and closes the form.
        If mImportProcess IsNot Nothing Then
            If mImportProcess.Changed Then
                SetImportProcessProperties()

                ' ValidateRequieredColumns reads the SourceCols that the loop at the top of this
                ' method has just rebuilt.
                If ValidateRequieredColumns() = False Then
                    proccessError = True
                    errorDetail = $"You need to configure at least one of the following fields for the file: {String.Join(", ", MUST_HAVE_ONE_OF_THESE)}."
                    Exit Sub

                End If

                Dim msg As String = ""

                ' In single-use mode nothing is persisted here. RunWorkerCompleted sets DialogResult to
                ' OK and closes the form on the UI thread, and the caller reads the definition through
                ' ImportDef.
                If Not mSingleUse Then
                    ' The client defaults take the definition's ID as it stands after SaveProcess,
                    ' and they are saved only when SaveProcess succeeds.
                    If mImportProcess.SaveProcess(msg) Then
                        Me.mMasterClientDefaults.ImportDefinitionId = mImportProcess.ImportDefinitionID

                        If Not Me.mMasterClientDefaults.Save() Then
                            proccessError = True
                            errorDetail = "The process cannot be saved."

                        End If
                    Else
                        proccessError = True
                        errorDetail = msg

                    End If

                End If
            End If
        End If

    End Sub


    Private Sub cmbPostingCodes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPostingCodes.SelectedIndexChanged
        If mImportProcess IsNot Nothing Then mImportProcess.Changed = True
    End Sub

    ''' <summary>
    ''' The setter only replaces the field. It neither fills the controls nor marks a change.
    ''' </summary>
    Property ImportDef As ImportDefinition
        Set(value As ImportDefinition)
            mImportProcess = value
        End Set
        Get
            Return mImportProcess
        End Get
    End Property

    ''' <summary>
    ''' Me.Controls yields only top-level controls, so controls of these types inside containers are
    ''' not reached here. The two mapping grids are therefore set explicitly afterwards.
    ''' </summary>
    Private Sub EnableForm(bEnable As Boolean)

        For Each ctl As Control In Me.Controls

            If TypeOf ctl Is RadioButton _
            OrElse TypeOf ctl Is CheckBox _
            OrElse TypeOf ctl Is DJButton _
            OrElse TypeOf ctl Is Button _
            OrElse TypeOf ctl Is TextBox _
            OrElse TypeOf ctl Is DevExpress.XtraEditors.ComboBoxEdit _
            OrElse TypeOf ctl Is NumericUpDown _
            OrElse TypeOf ctl Is DataGridView _
            OrElse TypeOf ctl Is DJTextBox _
            OrElse TypeOf ctl Is DJNumericUpDown _
            OrElse TypeOf ctl Is TGCheckBox _
            OrElse TypeOf ctl Is BMComboBox _
            OrElse TypeOf ctl Is DJWindowsDataGridView _
            OrElse TypeOf ctl Is DJDataGridView Then
                ctl.Enabled = bEnable
            Else
            End If
        Next
        dgExcelSource.Enabled = bEnable
        dgDestination.Enabled = bEnable

    End Sub

    ''' <summary>
    ''' The header row is set to 1 and the first data row to 2, the layout of a sheet with one
    ''' header line. Resetting mLinkCount and refreshing pnlLines removes the drawn link lines
    ''' together with the rows.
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
        mLinkCount = 0
        pnlLines.Refresh()
    End Sub

    ''' <summary>
    ''' The import type is matched by enum value rather than by item reference, and the first match
    ''' wins. With no match, the current selection stays. Setting these controls fires the shared
    ''' change handler, which is why Changed is reset at the end.
    ''' </summary>
    Private Sub LoadImportProcess()
        txtProcessName.Text = mImportProcess.ImportDefinitionName
        txtExcelPath.Text = mImportProcess.ExcelPath
        chkImportAll.Checked = mImportProcess.ChkImportAll
        chkImportSpecific.Checked = mImportProcess.ChkImportSpecific
        chkIncludesHeader.Checked = mImportProcess.ChkIncludesHeader

        For Each cmbitem As ImportTypeObject In cmbImporttype.Items
            If mImportProcess.ImportTypeEnum = cmbitem.ImportTypeEnum Then
                cmbImporttype.SelectedItem = cmbitem
                Exit For
            End If
        Next
        ndEndingRow.Value = mImportProcess.NDEndingRow
        ndFirstDataRow.Value = mImportProcess.NDFirstDataRow
        ndHeaderRow.Value = mImportProcess.NDHeaderRow
        ndStartingRow.Value = mImportProcess.NDStartingRow

        ' DoEvents lets pending paint and change events run before the grids are rebuilt.
        Application.DoEvents()

        If txtExcelPath.Text <> "" Then
            Cursor.Current = Cursors.WaitCursor
            ' The evaluate handler is called directly to rebuild the source and destination grids
            ' from the Excel path. It runs only when a path is set.
            btnEvaluate_Click(Me, System.EventArgs.Empty)
            Cursor.Current = Cursors.Default
            Application.DoEvents()
        End If
        FillClientDefaults(mImportProcess.ImportDefinitionID)
        LoadMcbClientBillingItems()
        FillMcbBillingTypes()
        FillMcbPostingCodes()
        FillMcbTransactionAccounts()
        FillMcbCostCenters()

        mImportProcess.Changed = False

    End Sub

    ''' <summary>
    ''' All header controls share this handler. Any change marks the loaded process as changed.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles txtExcelPath.TextChanged, chkIncludesHeader.CheckedChanged, ndHeaderRow.ValueChanged, ndFirstDataRow.ValueChanged, chkImportAll.CheckedChanged, chkImportSpecific.CheckedChanged, ndStartingRow.ValueChanged, ndEndingRow.ValueChanged, txtProcessName.TextChanged, cmbImporttype.SelectedIndexChanged
        If mImportProcess IsNot Nothing Then
            mImportProcess.Changed = True
        End If
    End Sub

    ''' <summary>
    ''' In single-use mode the form closes with Cancel and does not check for changes. Otherwise it
    ''' closes with OK only after CheckForChanges allows it.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If mSingleUse Then
            DialogResult = DialogResult.Cancel
            Me.Close()
        Else
            If CheckForChanges() Then
                DialogResult = DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete is offered only while a link is selected in mCurrentSelection.
    ''' </summary>
    Private Sub cmLines_Opening(sender As Object, e As CancelEventArgs) Handles cmLines.Opening
        If mCurrentSelection Is Nothing Then
            mniDeleteSelected.Enabled = False
        Else
            mniDeleteSelected.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Removes every link of the selected source column on both sides: its DestinationCols, and its
    ''' entry in each destination's SourceCols. This keeps the model consistent for drawing before
    ''' menuSave rebuilds it.
    ''' </summary>
    Private Sub mniDeleteSelected_Click(sender As Object, e As EventArgs) Handles mniDeleteSelected.Click
        If mImportProcess Is Nothing Then Exit Sub
        CType(mCurrentSelection.Tag, Column).DestinationCols.Clear()

        For Each row As DataGridViewRow In dgDestination.Rows
            Dim col As Column = CType(row.Tag, Column)
            If col.SourceCols.Contains(CType(mCurrentSelection.Tag, Column)) Then
                col.SourceCols.Remove(CType(mCurrentSelection.Tag, Column))
            End If
        Next
        pnlLines.Refresh()
        mImportProcess.Changed = True

    End Sub

    ''' <summary>
    ''' Invalidate followed by Update repaints pnlLines at once instead of waiting for the next
    ''' paint cycle.
    ''' </summary>
    Private Sub mniClearAll_Click(sender As Object, e As EventArgs) Handles mniClearAll.Click
        If mImportProcess Is Nothing Then Exit Sub
        For Each row As DataGridViewRow In dgExcelSource.Rows
            CType(row.Tag, Column).DestinationCols.Clear()
        Next
        For Each row As DataGridViewRow In dgDestination.Rows
            CType(row.Tag, Column).SourceCols.Clear()
        Next
        mImportProcess.Changed = True

        pnlLines.Invalidate()
        pnlLines.Update()
    End Sub


    ''' <summary>
    ''' Routes this button through the same background save path as the menu.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        bbiSave.PerformClick()
    End Sub

    Private Sub BarButtonItem1_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbFile.ItemClick

    End Sub

    Private Sub bbiNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiNew.ItemClick
        menuNew()


    End Sub

    Private Sub bbiOpen_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiOpen.ItemClick
        menuOpen()


    End Sub

    ''' <summary>
    ''' Because bwSaveProcess is declared WithEvents, assigning a new worker attaches the DoWork and
    ''' RunWorkerCompleted handlers to it. ShowDialog blocks this handler until RunWorkerCompleted
    ''' closes fSTatus.
    ''' </summary>
    Private Sub bbiSave_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSave.ItemClick
        Me.bwSaveProcess = New System.ComponentModel.BackgroundWorker()
        Me.bwSaveProcess.RunWorkerAsync()
        Me.fSTatus = New Common_Objects.frmStatus("Saving Process.", True, False, False)
        Me.fSTatus.ShowDialog(Me)
    End Sub

    Private Sub bbiExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExit.ItemClick
        btnClose.PerformClick()
    End Sub

    ''' <summary>
    ''' Runs only when the client grid has a data source. Decimal.Parse throws on non-numeric floor
    ''' text, and during a save that exception reaches RunWorkerCompleted as e.Error. Rows are added
    ''' only with a billing matrix ID above 0, using 0 as the null fallback. For example, rows
    ''' (client 5, matrix 3) and (client 7, null) add only (5, 3).
    ''' </summary>
    Private Sub SetClientDefaultProperties()
        If Me.clientDefaultsdgv.DataSource IsNot Nothing Then
            mMasterClientDefaults.ImportDefinitionId = mImportProcess.ImportDefinitionID

            Me.mMasterClientDefaults.BillingTypeId = DirectCast(Me.cmbBillingTypes.EditValue, MCBBillingType).BillingTypeID
            Me.mMasterClientDefaults.PostingCodeId = DirectCast(Me.cmbPostingCodes.EditValue, CaliberData.PostingCode).ID
            Me.mMasterClientDefaults.TransactionAccountId = DirectCast(Me.cmbTransactionAccount.EditValue, Common_Objects.TransactionAccount).TAcctID
            Me.mMasterClientDefaults.CorporateCostCenterId = DirectCast(Me.cmbCorporateCostCenter.EditValue, MCBCostCenter).CostCenterId
            Me.mMasterClientDefaults.Floor = Decimal.Parse(Me.txtFloor.Text)

            Dim table As DataTable = TryCast(Me.clientDefaultsdgv.DataSource, DataTable)

            If table IsNot Nothing Then
                For Each row As DataRow In table.Rows

                    Dim billingMatrixId As Integer = xNullFunctions.iNull(row.Item(BILLING_MATRIX_ID_COLUMN_NAME), 0, True)

                    If billingMatrixId > 0 Then

                        Me.mMasterClientDefaults.AddClientDetail(xNullFunctions.iNull(row.Item("ClientID"), 0, True),
                                                                 billingMatrixId)

                    End If
                Next
            End If
        End If
    End Sub


    Private Sub txtFloor_TextChanged(sender As Object, e As EventArgs) Handles txtFloor.TextChanged
        If mImportProcess IsNot Nothing Then mImportProcess.Changed = True
    End Sub

    ''' <summary>
    ''' DoWork runs on a thread-pool thread, so menuSave runs off the UI thread.
    ''' </summary>
    Private Sub bwSaveProcess_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwSaveProcess.DoWork

        Me.menuSave()

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. Closing fSTatus returns control to bbiSave_ItemClick. An exception
    ''' thrown inside menuSave arrives here as e.Error and is treated like a validation failure. The
    ''' flags are cleared at the end, so the next save starts clean.
    ''' </summary>
    Private Sub bwSaveProcess_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwSaveProcess.RunWorkerCompleted
        Me.fSTatus.Close()

        If e.Error IsNot Nothing Then
            Me.proccessError = True
            Me.errorDetail = e.Error.Message
        End If

        If Not Me.proccessError Then
            'All is good
            MessageBox.Show(Me, "Import process saved correctly.", gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show(Me, errorDetail, gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
        Me.errorDetail = String.Empty
        Me.proccessError = False
    End Sub


    ''' <summary>
    ''' Returns True when at least one destination column named in MUST_HAVE_ONE_OF_THESE has a
    ''' source. For example, with two listed names and only one mapped, the result is True; with
    ''' neither mapped, or with no destination matching a listed name, it is False.
    ''' </summary>
    Private Function ValidateRequieredColumns() As Boolean

        Return mImportProcess _
                    .DestinationCols _
                    .Cast(Of Column) _
                    .ToList() _
                    .Where(Function(x) _
                               MUST_HAVE_ONE_OF_THESE.Contains(x.SystemColName)) _
                    .Any(Function(x) x.SourceCols.Count > 0)

    End Function

    Private Sub cmbBillingTypes_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBillingTypes.SelectedIndexChanged
        If mImportProcess IsNot Nothing Then mImportProcess.Changed = True
    End Sub

    ''' <summary>
    ''' These lookup combos mark the definition as changed, as the header controls do.
    ''' </summary>
    Private Sub cmb_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbBillingTypes.SelectedIndexChanged, cmbTransactionAccount.SelectedIndexChanged, cmbCorporateCostCenter.SelectedIndexChanged
        If mImportProcess IsNot Nothing Then mImportProcess.Changed = True
    End Sub

End Class
