' Handles the billing record form's toolbar and combo events: previewing a billing run, keeping
' the cost center in step with the chosen posting code, and filling the unit grid by loading all,
' clearing all or editing selections. Each dgMain row carries a Common_Objects.BillingRecordTag in
' its Tag, and that tag's UnitID is the key used to compare grid rows with the choices made in the
' unit selection dialog. The grid-changing handlers move State from Normal to Changed, enable both
' save buttons unless the form is read-only, and refresh the count label through UpdateRowCount.
' Every handler is wrapped in MethodTimeLogger Enter, Fault and Log calls timed by a Stopwatch,
' and rethrows after logging.
Imports DevExpress.XtraBars
Imports AlmeVo

Partial Public Class frmBillingRecord

    Inherits DevExpress.XtraEditors.XtraForm

#Region "   Public Functions"

    ''' <summary>
    ''' Preview needs a saved record (mCurBR set). It offers to save pending edits first; choosing
    ''' No still opens the preview, which may then show stale values. When mManualDate is set, the
    ''' eligibility gate is skipped and the record's NextPostingDate is passed to the preview as
    ''' ManualPostDate instead.
    ''' </summary>
    Private Sub bbiPreview_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiPreview.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim frmPreview As frmBillingPreviewDX
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If mCurBR Is Nothing Then
                MsgBox("You must first save this billing record.", MsgBoxStyle.Exclamation, "Preview Error")
                Exit Sub
            End If

            ' Any State other than Normal counts as unsaved work. State is reset to Normal only
            ' after the user answers Yes and SaveBillingRecord(True) has returned.
            If State <> AlmeVo.Enums.ObjectStates.Normal Then
                If MsgBox("Would you like to save your changes before proceeding?  Unsaved changes may not be properly reflected in the billing preview.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Save") = MsgBoxResult.Yes Then
                    SaveBillingRecord(True)
                    State = AlmeVo.Enums.ObjectStates.Normal
                End If
            End If

            ' Eligibility is enforced only for records without a manual date, and
            ' NotEligibleReason supplies the text shown to the user.
            If Not mManualDate Then
                If Not bIsEligible Then
                    MsgBox("This billing record is not eligible to be run for the following reason:  " & NotEligibleReason, MsgBoxStyle.Exclamation, "Billing Record Not Eligible")
                    Exit Sub
                End If
            End If

            ' The preview is sized from this form's height and width and opens maximized when this
            ' form is maximized.
            frmPreview = New frmBillingPreviewDX(True, Me.Height, Me.Width, Me.WindowState = FormWindowState.Maximized)

            frmPreview.CurrentBillingRecordID1 = mCurBR.BillingRecordID
            frmPreview.CurrentClientID = mCurClient.ClientID

            If mManualDate Then frmPreview.ManualPostDate = mCurBR.NextPostingDate

            ' Only an OK result refreshes the next posting date label from
            ' GetNextPostingDateString. Any other result leaves the label as it was.
            If frmPreview.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.lblNextPostingDate.Text = GetNextPostingDateString()
            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
            frmPreview.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            ' A bare Throw rethrows the same exception with its original stack trace after the
            ' fault has been logged.
            Throw
        Finally
            ' The Finally block also runs on the early Exit Sub paths above, so the elapsed time
            ' is logged for guard exits as well.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the posting code's ACH flag to the checkbox. When the code names a cost center, the
    ''' matching combo item is selected and the combo is locked. For example, CostCenterID 7 selects
    ''' the item whose Value is 7 and disables the combo; if no item has Value 7, the combo keeps
    ''' its current selection and enabled state. A CostCenterID of 0 or less re-enables the combo
    ''' and clears it.
    ''' </summary>
    Private Sub cboPostingCodes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboPostingCodes.SelectedIndexChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' With no selected posting code, nothing changes: the ACH box and the cost center
            ' combo keep their current values.
            If Not cboPostingCodes.SelectedItem Is Nothing Then
                Dim CurrentPC As CaliberData.PostingCode = CType(cboPostingCodes.SelectedItem, CaliberData.PostingCode)

                chkACH.Checked = CurrentPC.IsACH

                If CurrentPC.CostCenterID > 0 Then
                    For Each li As Common_Objects.ListItem In Me.cboCostCenters.Items
                        If li.Value = CurrentPC.CostCenterID Then
                            Me.cboCostCenters.SelectedItem = li
                            Me.cboCostCenters.Enabled = False
                            Exit For
                        End If
                    Next
                Else
                    Me.cboCostCenters.Enabled = True
                    Me.cboCostCenters.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with every unit of the client, or every rental group when the rental
    ''' option applies. Only index 0 of cboBilledItemTypes builds a query. Any other index leaves
    ''' SQL empty, so the grid simply ends up cleared and the form is still marked Changed.
    ''' </summary>
    Private Sub bbiSelectAll_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiSelectAll.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet, BRIF As String = "", SQL As String = ""

            SQL = ""
            ' Rows are cleared before the query runs, so the grid stays empty if either load fails
            ' below.
            dgMain.Rows.Clear()

            Select Case Me.cboBilledItemTypes.SelectedIndex
                Case 0
                    SQL = "EXEC LoadAllUnitsFromClientID " & xNullFunctions.iNull(mCurClient.ClientID, 1, True)

                    ' The rental group query replaces the unit query only when the rental groups
                    ' option is checked and the client is a rental client.
                    If rdoRentalGroups.Checked And mRentalClient Then
                        SQL = "EXEC [LoadAllRentalGroupsFromClientID] " & xNullFunctions.iNull(mCurClient.ClientID, 1, True)
                    End If
                Case 1
            End Select

            If SQL <> "" Then
                ' On failure SelectFill leaves its message in BRIF, and that message is shown.
                ' Here BRIF is only the error text, while "BRIF" in quotes below is a table name.
                If Not Globals.DT.SelectFill(SQL, "U", ds, BRIF) Then
                    MsgBox(BRIF, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' The item field table is loaded into the same DataSet, and that DataSet is handed
                ' to every BillingRecordTag built in the loop.
                SQL = "EXEC [LoadUnitBillingRecordItemFields] " & xNullFunctions.iNull(mCurClient.ClientID, 1, True)
                If Not Globals.DT.SelectFill(SQL, "BRIF", ds, BRIF) Then
                    MsgBox(BRIF, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                For Each dr As DataRow In ds.Tables("U").Rows
                    Dim dgr As New DataGridViewRow
                    Dim tag As Common_Objects.BillingRecordTag
                    Dim itemID As Integer = 0

                    ' The two result sets name their key column either UnitID or ItemID. Whichever
                    ' column exists becomes the tag's item ID, and a null value becomes 0.
                    If dr.Table.Columns.Contains("UnitID") Then
                        itemID = xNullFunctions.iNull(dr("UnitID"), 0, True)
                    Else
                        itemID = xNullFunctions.iNull(dr("ItemID"), 0, True)
                    End If

                    tag = New Common_Objects.BillingRecordTag(itemID, xNullFunctions.iNull(dr("BillableSQFT"), 0, True), xNullFunctions.decNull(dr("BillingValue"), 0, True, Nothing), xNullFunctions.decNull(dr("RentalAmount"), 0, True, Nothing), ds)
                    dgr.Tag = tag

                    Dim oList As New ArrayList


                    ' Cell values must follow the grid's column order: group, lot, address, unit
                    ' number, one value per tagged percent column, then SQFT when that column is
                    ' visible. For the address, "12 Main" and "Apt 4" give "12 Main Apt 4", and an
                    ' empty Address2 gives "12 Main".
                    oList.Add(xNullFunctions.sNull(dr("GroupName"), 0, True))
                    oList.Add(xNullFunctions.sNull(dr("LotNumber"), 0, True))
                    oList.Add(xNullFunctions.sNull(dr("Address1"), 0, True) & IIf(xNullFunctions.sNull(dr("Address2"), 0, True) <> "", " " & xNullFunctions.sNull(dr("Address2"), 0, True), ""))
                    oList.Add(xNullFunctions.sNull(dr("UnitNumber"), 0, True))

                    ' Only columns whose Tag holds a field ID get a value. A missing percent field
                    ' still adds an empty string so the later cells stay in their columns.
                    For Each dc As DataGridViewColumn In Me.dgMain.Columns
                        If Not dc.Tag Is Nothing Then
                            Dim BRPF As Common_Objects.BRPercentField
                            BRPF = tag.GetPercentField(CInt(dc.Tag))
                            If Not BRPF Is Nothing Then
                                oList.Add(BRPF.ParamValue.ToString)
                            Else
                                oList.Add("")
                            End If
                        End If
                    Next

                    ' CreateCells fills cells in list order, so the SQFT value is added only when
                    ' its column is visible.
                    If Me.colSQFT.Visible Then
                        oList.Add(tag.SQFT)
                    End If

                    Dim oArray As Object()
                    oArray = oList.ToArray(GetType(Object))

                    dgr.CreateCells(Me.dgMain, oArray)
                    Me.dgMain.Rows.Add(dgr)

                Next

            End If

            UpdateRowCount()
            dgMain.ClearSelection()

            ' Only a Normal state becomes Changed; other states are left as they are. The save
            ' buttons are enabled only for an editable form.
            If State = AlmeVo.Enums.ObjectStates.Normal Then
                State = AlmeVo.Enums.ObjectStates.Changed
                If Not mbIsReadOnly Then
                    Me.btnSave.Enabled = True
                    Me.bbiSave.Enabled = True
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' After a Yes confirmation, only the grid rows are cleared. mCurBR is not touched here. The
    ''' form is marked Changed so that the save buttons become available.
    ''' </summary>
    Private Sub bbiClearAll_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiClearAll.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim msg As String

            msg = "Clearing all assigned units will remove all units that are assigned to this billing record and future billing runs (using this billing record) will not produce any assessment charges. This action cannot be undone." & _
            ControlChars.CrLf & ControlChars.CrLf & "Are you sure you want to take this action?"

            If MsgBox(msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Action") = MsgBoxResult.Yes Then
                dgMain.Rows.Clear()

                UpdateRowCount()

                If State = AlmeVo.Enums.ObjectStates.Normal Then
                    State = AlmeVo.Enums.ObjectStates.Changed
                    If Not mbIsReadOnly Then
                        Me.btnSave.Enabled = True
                        Me.bbiSave.Enabled = True
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the unit selection dialog seeded with the unit IDs already in the grid. It then adds
    ''' rows for newly selected units or rental accounts and removes rows for ones that were
    ''' deselected. Only groups listed in the dialog's LoadedGroups are examined, so units in other
    ''' groups are neither added nor removed.
    ''' </summary>
    Private Sub bbiEditSelections_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiEditSelections.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim frmSelect As frmUnitSelection
            Dim oUnitIDList As New ArrayList, ds As New DataSet, BRIF As String = "", Cmd As String = "", idx As Integer

            ' With no saved record, an empty one is created for the client. Its ClientID is then
            ' available for the query below, and mCurBR.Items can be used when rows are removed.
            If mCurBR Is Nothing Then
                mCurBR = New Common_Objects.BillingRecord()
                mCurBR.ClientID = mCurClient.ClientID
            End If

            Cmd = "EXEC [LoadUnitBillingRecordItemFields] " & xNullFunctions.iNull(mCurBR.ClientID, 1, True)
            If Not Globals.DT.SelectFill(Cmd, "BRIF", ds, BRIF) Then
                MsgBox(BRIF, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' oUnitIDList is a snapshot of the grid taken before the dialog opens. It both
            ' preselects units in the dialog and decides, afterwards, whether a selection is new
            ' or a deselection removes an existing row.
            For idx = 0 To dgMain.Rows.Count - 1
                oUnitIDList.Add(CType(dgMain.Rows(idx).Tag, Common_Objects.BillingRecordTag).UnitID)
            Next

            frmSelect = New frmUnitSelection(mCurClient.ClientID, oUnitIDList, AlmeVo.Enums.ObjectTypes.Client, True, mRentalClient, rdoRentalGroups.Checked)

            If frmSelect.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim grps As ArrayList = frmSelect.LoadedGroups
                Dim alAdditions As New ArrayList, alDeletions As New ArrayList
                Dim alRemove As ArrayList

                ' Changes made while bIsLoading is set do not flip State here.
                If Not bIsLoading And State = AlmeVo.Enums.ObjectStates.Normal Then
                    State = AlmeVo.Enums.ObjectStates.Changed
                    If Not mbIsReadOnly Then
                        btnSave.Enabled = True
                        bbiSave.Enabled = True
                    End If
                End If

                For Each dgr1 As DataGridViewRow In frmSelect.dgGroups.Rows
                    Dim grp As Common_Objects.Group

                    grp = CType(dgr1.Tag, Common_Objects.Group)

                    If grps.Contains(grp.ID) Then
                        ' In rental group mode each group contributes one row keyed by its
                        ' RentalGroupUnitAccount's UnitAccountID. The row holds only the group
                        ' name, and SQFT, billing value and rental amount are all zero.
                        If mRentalClient And rdoRentalGroups.Checked Then
                            Dim RentalGroupUnitAccount As Common_Objects.RentalGroupUnitAccount = Nothing

                            If Not grp.RentalGroupUnitAccount Is Nothing Then
                                RentalGroupUnitAccount = grp.RentalGroupUnitAccount
                            End If

                            If RentalGroupUnitAccount IsNot Nothing AndAlso RentalGroupUnitAccount.Selected Then
                                If Not oUnitIDList.Contains(RentalGroupUnitAccount.UnitAccountID) Then
                                    Dim tmplist As New ArrayList
                                    tmplist.Add(grp.Name)

                                    Dim dgr As New DataGridViewRow
                                    Dim oArray As Object()
                                    oArray = tmplist.ToArray(GetType(Object))
                                    dgr.Tag = New Common_Objects.BillingRecordTag(RentalGroupUnitAccount.UnitAccountID, 0, 0D, 0D, ds)
                                    ' With a single value, CreateCells fills only the first column
                                    ' and the remaining cells stay empty.
                                    dgr.CreateCells(Me.dgMain, oArray)
                                    Me.dgMain.Rows.Add(dgr)
                                End If
                            ElseIf RentalGroupUnitAccount IsNot Nothing Then
                                If oUnitIDList.Contains(RentalGroupUnitAccount.UnitAccountID) Then
                                    alDeletions.Add(RentalGroupUnitAccount.UnitAccountID)
                                End If
                            End If
                        Else
                            ' In unit mode the row layout matches the one built in
                            ' bbiSelectAll_ItemClick, but its values come from the Unit object
                            ' rather than a query row.
                            For Each u As Common_Objects.Unit In grp.Units
                                If u.Selected Then
                                    If Not oUnitIDList.Contains(u.UnitID) Then
                                        Dim tmplist As New ArrayList

                                        tmplist.Add(grp.Name)
                                        tmplist.Add(u.LotNumber)
                                        tmplist.Add(u.Address1 & IIf(u.Address2 <> "", " " & u.Address2, ""))
                                        tmplist.Add(u.UnitNumber)

                                        For Each dc As DataGridViewColumn In Me.dgMain.Columns
                                            If Not dc.Tag Is Nothing Then
                                                Dim BRPF As Common_Objects.BRPercentField
                                                BRPF = CType(u.GetPercentField(CInt(dc.Tag)), Common_Objects.BRPercentField)
                                                If Not BRPF Is Nothing Then
                                                    tmplist.Add(BRPF.ParamValue.ToString)
                                                Else
                                                    tmplist.Add("")
                                                End If
                                            End If
                                        Next

                                        If Me.colSQFT.Visible Then
                                            tmplist.Add(u.SQFT)
                                        End If

                                        Dim oArray As Object()
                                        Dim dgr As New DataGridViewRow

                                        oArray = tmplist.ToArray(GetType(Object))
                                        dgr.Tag = New Common_Objects.BillingRecordTag(u.UnitID, u.SQFT, u.BillingValue, u.RentalAmount, ds)
                                        dgr.CreateCells(Me.dgMain, oArray)
                                        Me.dgMain.Rows.Add(dgr)
                                    End If
                                Else
                                    ' A deselected unit that is already in the grid is queued for
                                    ' removal. Removal happens after every group has been
                                    ' processed.
                                    If oUnitIDList.Contains(u.UnitID) Then
                                        alDeletions.Add(u.UnitID)
                                    End If
                                End If
                            Next
                        End If
                    End If
                Next

                ' Matching rows are gathered into alRemove first and removed in a second loop, so
                ' the Rows collection is not changed while the loop is enumerating it.
                alRemove = New ArrayList

                For Each dgr As DataGridViewRow In Me.dgMain.Rows
                    Dim tag As Common_Objects.BillingRecordTag

                    tag = CType(dgr.Tag, Common_Objects.BillingRecordTag)
                    If alDeletions.Contains(tag.UnitID) Then
                        alRemove.Add(dgr)
                        ' The row's tag object is also removed from mCurBR.Items, so the billing
                        ' record's item list drops it together with the grid row.
                        mCurBR.Items.Remove(dgr.Tag)
                    End If
                Next

                For Each dgr As DataGridViewRow In alRemove
                    Me.dgMain.Rows.Remove(dgr)
                Next

                UpdateRowCount()

                If State = AlmeVo.Enums.ObjectStates.Normal Then
                    State = AlmeVo.Enums.ObjectStates.Changed
                    If Not mbIsReadOnly Then
                        Me.btnSave.Enabled = True
                        Me.bbiSave.Enabled = True
                    End If
                End If
            End If

            ' The selection is cleared even when the dialog is cancelled.
            dgMain.ClearSelection()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

    ''' <summary>
    ''' Shows the grid's row count with trailing spaces, for example "Record Count: 3   " for three
    ''' rows. An empty grid blanks the caption instead of showing a zero count.
    ''' </summary>
    Private Sub UpdateRowCount()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "AR.Billing Entry", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgMain.Rows.Count > 0 Then
                Me.bbiRecordCountLabel.Caption = "Record Count: " & dgMain.Rows.Count & "   "
            Else
                Me.bbiRecordCountLabel.Caption = ""
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "AR.Billing Entry")
        End Try
    End Sub

#End Region

End Class
