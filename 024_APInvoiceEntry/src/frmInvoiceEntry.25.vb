' Handles events for the invoice line-item grid gvILIS, the bank GL account combo and the header
' swap buttons. It also prepares data when a new grid row starts. Every handler uses the same
' wrapper: MethodTimeLogger.Enter, a stopwatch, FsThemeFix on success, Fault then rethrow on an
' outer exception, and elapsed time logged in Finally. Inner Try blocks log a warning through
' _logger and swallow the error, so grid edits keep going. The handlers share form state: the
' default indexer Me(rowHandle) maps grid row handles to InvoiceLineItem objects, and the flags
' bIsLoading, bLoadingLineItems, mbRunningEmptyRow and mbEmptyRowCount record loading and
' empty-row status.
Imports System.ComponentModel
Imports System.Reflection
Imports AlmeVo.Enums
Imports AlmeVo
Imports APClasses
Imports AP___Invoice_Entry.Enums
Imports Serilog
Imports LoggingService

Imports Common_Objects

Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Invoice Line Items Grid Events "

    ''' <summary>
    ''' Copies the visibility of the rental address and posting code columns into mRAddressVisible
    ''' and mPostingCodeVisible. If neither column is present, both fields keep their previous
    ''' values.
    ''' </summary>
    Private Sub gvILIS_ColumnChanged(sender As Object, e As EventArgs) Handles gvILIS.ColumnChanged
        Const METHOD_NAME As String = "gvILIS_ColumnChanged"
        MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod,
        "AP.New Invoice Entry",
        New Object() {sender, e},
        False)

        ' The stopwatch is stopped and logged in Finally, so the elapsed time is recorded even
        ' when the exception is rethrown.
        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            For Each curColumn As DevExpress.XtraGrid.Columns.GridColumn In gvILIS.Columns
                If curColumn IsNot Nothing Then
                    ' Matches on the column's Name, not its FieldName, so renaming the designer
                    ' column breaks this mapping.
                    Select Case curColumn.Name
                        Case "colRentalAddress"
                            mRAddressVisible = curColumn.Visible
                        Case "colPostingCode"
                            mPostingCodeVisible = curColumn.Visible
                    End Select
                End If
            Next

            ' Runs only on the success path; an exception skips it and goes straight to Fault and
            ' Throw.
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod,
            ex)
            ' A bare Throw keeps the original stack trace after Fault has logged it.
            Throw

        Finally
            stopWatch.Stop()

            MethodTimeLogger.Log(
            MethodBase.GetCurrentMethod,
            stopWatch.ElapsedMilliseconds,
            "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub gvILIS_FocusedColumnChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedColumnChangedEventArgs) Handles gvILIS.FocusedColumnChanged
        MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod,
        "AP.New Invoice Entry",
        New Object() {sender, e},
        False)

        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            ' A negative handle means focus is not on a data row, for example the grid's new-item
            ' row. mbEmptyRowCount counts column moves made in that state: three column moves on
            ' the new-item row leave it at 3. Focusing a real row resets it to 0.
            If gvILIS.FocusedRowHandle < 0 Then
                '-- This would indicate that we have removed or do not have a valid row
                '  Or that we are running the empty line at the end, and thus
                '   we are not adding a new entry just yet
                Me.mbRunningEmptyRow = True
                Me.mbEmptyRowCount += 1
            Else
                Me.mbRunningEmptyRow = False
                Me.mbEmptyRowCount = 0

                Try
                    ' The result is discarded. The lookup is evaluated so that an indexer failure
                    ' for this handle is logged as a warning instead of breaking focus changes.
                    Dim tmp = Me(gvILIS.FocusedRowHandle)
                Catch ex As Exception
                    _logger.ForContext("MethodName", MethodBase.GetCurrentMethod.Name, False).Warning(ex, ex.Message)
                End Try
            End If
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod,
            ex)
            Throw

        Finally
            stopWatch.Stop()

            MethodTimeLogger.Log(
            MethodBase.GetCurrentMethod,
            stopWatch.ElapsedMilliseconds,
            "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub gvILI_FocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvILIS.FocusedRowChanged
        Const METHOD_NAME As String = "gvILI_FocusedRowChanged"
        MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod,
        "AP.New Invoice Entry",
        New Object() {sender, e},
        False)

        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            Try
                ' Nothing to do when the handle did not change. Otherwise, only moves onto a
                ' negative handle are acted on.
                If e.FocusedRowHandle <> e.PrevFocusedRowHandle Then
                    If e.FocusedRowHandle < 0 Then

                        ' Commits pending edits of the row before testing whether the target
                        ' handle has a data object behind it.
                        gvILIS.UpdateCurrentRow()

                        ' Nothing here means the new-item row has not been started yet. Seeding
                        ' Expense GL Account with 0 and Description with an empty string makes it
                        ' a real row.
                        If gvILIS.GetRow(e.FocusedRowHandle) Is Nothing Then
                            ' The active editor is closed first, so its value cannot overwrite the
                            ' seeded cells when it is posted.
                            gvILIS.CloseEditor()
                            gvILIS.SetRowCellValue(e.FocusedRowHandle, "Expense GL Account", 0)
                            gvILIS.SetRowCellValue(e.FocusedRowHandle, "Description", "")
                            gvILIS.UpdateCurrentRow()

                            ' Redraws the seeded row so the defaults show before the user types.
                            gvILIS.RefreshRow(e.FocusedRowHandle)

                            ' Set Grid on edit mode
                            gvILIS.PostEditor()
                        End If

                    End If
                End If
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod.Name, False).Warning(ex, ex.Message)
            End Try
        Catch ex As Exception
            MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod,
            ex)
            Throw

        Finally
            stopWatch.Stop()

            MethodTimeLogger.Log(
            MethodBase.GetCurrentMethod,
            stopWatch.ElapsedMilliseconds,
            "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub dgILI_CellContentClick(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles gvILIS.RowCellClick
        Const METHOD_NAME As String = "dgILI_CellContentClick"
        MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod,
        "AP.New Invoice Entry",
        New Object() {sender, e},
        False)

        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            ' Only clicks in the "Search" column open the rental contact dialog. All other cells
            ' fall through to FsThemeFix.
            If e.Column.FieldName = "Search" Then
                ' This is meant to search one of the rental contacts
                Try
                    ' The dialog is built over mDSOwners, and Using disposes it once ShowDialog
                    ' returns.
                    Using frm As New frmSearchRentalContacts(Me.mDSOwners)
                        Dim curResponse As DialogResult

                        curResponse = frm.ShowDialog

                        If curResponse = Windows.Forms.DialogResult.OK Then
                            ' CInt throws if SelectedItem cannot be converted. The inner Catch
                            ' logs this as a warning, and the line item stays unchanged.
                            Dim iRentalOnwer As Integer = CInt(frm.SelectedItem)

                            '-- At this point, based on what was selected, we have to update the correct
                            '  record in the list of currently selected line items
                            Me(e.RowHandle).RentalOwnerID = iRentalOnwer

                            '-- And then update the row 
                            LoadCell(e.RowHandle + 1, "Rental Address", iRentalOnwer)
                        End If
                    End Using
                Catch ex As Exception
                    _logger.ForContext("MethodName", MethodBase.GetCurrentMethod.Name, False).Warning(ex, ex.Message)
                End Try
            End If
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod,
            ex)
            Throw

        Finally
            stopWatch.Stop()

            MethodTimeLogger.Log(
            MethodBase.GetCurrentMethod,
            stopWatch.ElapsedMilliseconds,
            "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub dgILI_CellEndEdit(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvILIS.CellValueChanged
        Const METHOD_NAME As String = "dgILI_CellEndEdit"
        MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod,
        "AP.New Invoice Entry",
        New Object() {sender, e},
        False)

        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            Try
                '-- Otherwise nothing is added to the list, as the row is not in edit mode
                Dim curView As DevExpress.XtraGrid.Views.Grid.GridView = GetDXDG_THREADSAFE(dgILIS)
                curView.UpdateCurrentRow()

                ' For a non-empty value typed into the new-item row (negative handle), the editor
                ' is posted and the row committed so the grid turns it into a data row. DoEvents
                ' lets the grid finish that before the handle is resolved below.
                If e.Value IsNot Nothing AndAlso e.Value.ToString <> "" AndAlso e.RowHandle < 0 Then
                    ' Then commit new row to the "Model"
                    curView.PostEditor()
                    curView.UpdateCurrentRow()

                    Application.DoEvents()
                End If

                Dim iRow As Integer = e.RowHandle
                ' If the edit started on a negative handle and focus has since moved to the
                ' committed row, the focused handle is used instead. A new row that became handle
                ' 5 is processed as row 5, not as the negative handle.
                If e.RowHandle < 0 And curView.FocusedRowHandle <> e.RowHandle Then
                    iRow = curView.FocusedRowHandle
                End If

                ' Exit Sub inside Try still runs Finally, so timing is logged. It skips
                ' UpdateValue, UpdateTotal and FsThemeFix.
                If curView.GetDataRow(iRow) Is Nothing Then Exit Sub

                Dim curLineItem As InvoiceLineItem
                curLineItem = Me(iRow)

                ' A row without a line item gets one created on demand as a NewRecord flagged as a
                ' 1099 item. It uses DT's connection settings and the current user's RefID.
                If curLineItem Is Nothing Then
                    curLineItem = New APClasses.InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr.RefID)
                    curLineItem.State = ObjectStates.NewRecord
                    curLineItem.Is1099Item = True
                    ' Stored in the indexer first, so later edits on this row find the same
                    ' object. It is also added to curInvoice.LineItems so it belongs to the
                    ' invoice.
                    Me(iRow) = curLineItem
                    curInvoice.LineItems.Add(curLineItem)
                End If

                ' Vendor code defaults apply only when the code column itself was edited, the cell
                ' is not empty, the value differs from the item's current VendorCode, and rVendor
                ' is checked. Because of plain And, the cell lookups run even for other columns.
                ' colCode here holds a field name, compared with FieldName and used as the row's
                ' column key.
                If curView.GetRow(iRow)(colCode).ToString <> "" And e.Column.FieldName = colCode AndAlso (curLineItem.VendorCode <> curView.GetRow(iRow)(colCode) And rVendor.Checked) Then
                    For Each curVendorCode As VendorCodeClientSetting In arVendorCodes
                        ' The first setting with the same non-empty code for curClientID wins. Its
                        ' description, expense GL account and cost center are written to both the
                        ' grid row and the line item, along with its VendorCodeID and code.
                        If curVendorCode.VendorCode = curView.GetRow(iRow)(colCode) And curVendorCode.VendorCode <> "" And _
                            curVendorCode.ClientID = curClientID Then
                            ' Then populate the data for each one
                            curView.GetRow(iRow)(colDescription) = curVendorCode.Description
                            curView.GetRow(iRow)(colExpenseGLAccount) = curVendorCode.ExpenseGLAccountID
                            curView.GetRow(iRow)(colCostCenter) = curVendorCode.CostCenterID

                            curLineItem.Description = curVendorCode.Description
                            curLineItem.ExpenseGLAccountID = curVendorCode.ExpenseGLAccountID
                            curLineItem.CostCenterID = curVendorCode.CostCenterID

                            curLineItem.VendorCodeID = curVendorCode.VendorCodeID
                            curLineItem.VendorCode = curVendorCode.VendorCode
                            Exit For
                        End If
                    Next
                End If

                ' For a line tied to a rental owner, editing the cost center writes the line
                ' item's stored CostCenterID back into the cell whenever that ID appears in
                ' arCostCenter. The typed value is then replaced by the item's value.
                If e.Column.FieldName = colCostCenter AndAlso curLineItem.RentalOwnerID > 0 Then
                    'Need to update the default Cost Center based on the rental owner
                    For Each curItem As Common_Objects.ListItem In arCostCenter
                        If curItem.Value = curLineItem.CostCenterID Then
                            curView.GetRow(iRow)(colCostCenter) = curItem.Value
                        End If
                    Next
                End If

                ' UpdateValue takes the column's AbsoluteIndex rather than its field name. The
                ' totals are recomputed after every handled edit.
                UpdateValue(iRow, e.Column.AbsoluteIndex)
                UpdateTotal()
            Catch ex As Exception
                _logger.ForContext("MethodName", MethodBase.GetCurrentMethod.Name, False).Warning(ex, ex.Message)
            End Try
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod,
            ex)
            Throw

        Finally
            stopWatch.Stop()

            MethodTimeLogger.Log(
            MethodBase.GetCurrentMethod,
            stopWatch.ElapsedMilliseconds,
            "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

    Private Sub cboBankGLAccounts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBankGLAccounts.SelectedIndexChanged
        Const METHOD_NAME As String = "cboBankGLAccounts_SelectedIndexChanged"
        MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod,
        "AP.New Invoice Entry",
        New Object() {sender, e},
        False)

        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            ' With no selected bank account, the payment methods are left untouched.
            If cboBankGLAccounts.SelectedItem IsNot Nothing Then
                ' Tag2 of the selected bank item identifies its integration bank. Only
                ' Bank_Mutual_Service_Pay offers the Mutual Pay payment method.
                If xNullFunctions.iNull(DirectCast(cboBankGLAccounts.SelectedItem, ListItem).Tag2, 0, True) = AdvancedIntegrationBanks.Bank_Mutual_Service_Pay Then
                    ' Then add the option for Mutual Pay if it was not already there
                    Dim bInList As Boolean = False
                    For Each curItem As ListItem In cboPaymentMethods.Items
                        If curItem.Value = PaymentTypes.MutualPay Then
                            bInList = True
                            Exit For
                        End If
                    Next
                    ' The new item is selected only when it has just been added. If Mutual Pay was
                    ' already listed, the user's current choice is kept.
                    If bInList = False Then
                        ' Add it to the list
                        Dim curMutual As New ListItem("Mutual Pay", PaymentTypes.MutualPay)
                        AddObjectToComboBox_THREADSAFE(cboPaymentMethods, curMutual)
                        cboPaymentMethods.SelectedItem = curMutual
                    End If
                Else ' Then Remove the Item from the Payment Methods if it exists in the list
                    Dim curRMutual As ListItem = Nothing
                    For Each curItem As ListItem In cboPaymentMethods.Items
                        If curItem.Value = PaymentTypes.MutualPay Then
                            curRMutual = curItem
                            Exit For
                        End If
                    Next
                    ' After Mutual Pay is removed, the first remaining method is selected. If the
                    ' list is now empty, the selection is not touched.
                    If curRMutual IsNot Nothing Then
                        cboPaymentMethods.Items.Remove(curRMutual)
                        If cboPaymentMethods.Items.Count > 0 Then
                            cboPaymentMethods.SelectedIndex = 0
                        End If
                    End If
                End If
            End If
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod,
            ex)
            Throw

        Finally
            stopWatch.Stop()

            MethodTimeLogger.Log(
            MethodBase.GetCurrentMethod,
            stopWatch.ElapsedMilliseconds,
            "AP.New Invoice Entry")
        End Try
    End Sub

#Region " Header Controls Move "

    Private Sub pbClient_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pbClient.Click
        Const METHOD_NAME As String = "pbClient_Click"
        MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod,
        "AP.New Invoice Entry",
        New Object() {sender, e},
        False)

        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            ' bSwitching is raised for the duration of the swap, and only the success path sets it
            ' back to False.
            bSwitching = True

            ' If the client panel is leftmost, the code panel moves to 4 and the client panel to
            ' 92, anchored left. Otherwise the client panel returns to 4 and the code panel sits
            ' at form width minus 536, anchored right so it follows resizing. A 1200-wide form
            ' puts it at 664.
            If pnlClient.Left < pnlCode.Left Then
                ' If cboClients is the left panel, then switch pnlclient with pnlcode
                pnlClient.Left = 92
                pnlCode.Left = 4
                cboCodes.Focus()
                pnlCode.Anchor = AnchorStyles.Left Or AnchorStyles.Top
            Else
                pnlClient.Left = 4
                pnlCode.Left = Me.Width - 536
                cboClients.Focus()
                pnlCode.Anchor = AnchorStyles.Right Or AnchorStyles.Top
            End If

            ' Skipped while bIsLoading is set, so layout changes made during loading are not saved
            ' as the user's preference.
            If bIsLoading = False Then
                ' Then save the switch setting
                SaveSwitchSetting()
            End If

            bSwitching = False
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod,
            ex)
            Throw

        Finally
            stopWatch.Stop()

            MethodTimeLogger.Log(
            MethodBase.GetCurrentMethod,
            stopWatch.ElapsedMilliseconds,
            "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub pbVendorSwitch_Click(sender As Object, e As EventArgs) Handles pbVendorSwitch.Click
        Const METHOD_NAME As String = "pbVendorSwitch_Click"
        MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod,
        "AP.New Invoice Entry",
        New Object() {sender, e},
        False)

        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            ' Same swap as pbClient_Click for the vendor combos, but the left position is 3 and no
            ' bSwitching flag is set.
            If cboVendors.Left < cboVendorCode.Left Then
                cboVendors.Left = 92
                cboVendorCode.Left = 3
                cboVendorCode.Anchor = AnchorStyles.Left Or AnchorStyles.Top
            Else
                cboVendors.Left = 3
                cboVendorCode.Left = Me.Width - 536
                cboVendorCode.Anchor = AnchorStyles.Right Or AnchorStyles.Top
            End If

            ' Called after the positions change, so focus goes to whichever vendor control now
            ' holds its new place.
            FocusVendorSection(False)

            If bIsLoading = False Then
                ' Then save the switch set
                SaveSwitchSetting()
            End If
            FsThemeFix()
        Catch ex As Exception
            MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod,
            ex)
            Throw

        Finally
            stopWatch.Stop()

            MethodTimeLogger.Log(
            MethodBase.GetCurrentMethod,
            stopWatch.ElapsedMilliseconds,
            "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

    '-- Variables for Empty Line and Delete update

    '-- used for rental addresses

    Private Sub dgILI_RowsAdded(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.InitNewRowEventArgs) Handles gvILIS.InitNewRow
        Const METHOD_NAME As String = "dgILI_RowsAdded"
        MethodTimeLogger.Enter(
        MethodBase.GetCurrentMethod,
        "AP.New Invoice Entry",
        New Object() {sender, e},
        False)

        Dim stopWatch = System.Diagnostics.Stopwatch.StartNew

        Try
            ' When a new grid row starts, outside a bulk load of line items, the rental owner and
            ' posting code lists are loaded for a rental client if they are missing or empty.
            If bLoadingLineItems = False Then
                ' bIsLoading is forced on while the lists load and restored to its prior value
                ' afterwards. Handlers that check it, such as the header swaps, do not save
                ' settings in the meantime.
                Dim wasLoading As Boolean = bIsLoading
                bIsLoading = True

                ' Affected when a new line is added ... if necessary
                Dim j As Integer = 25000
                Try

                    ' A list that loaded empty is loaded again on the next new row, because Count
                    ' = 0 is treated the same as Nothing.
                    If Me.mCurClientIsRental = 1 Then
                        If mArRentalOwners Is Nothing Then
                            Me.LoadRentalAccounts(False)
                        Else
                            If mArRentalOwners.Count = 0 Then
                                Me.LoadRentalAccounts(False)
                            End If
                        End If
                        If mARPostingCodes Is Nothing Then
                            Me.LoadPostingCodes(False)
                        Else
                            If mARPostingCodes.Count = 0 Then
                                Me.LoadPostingCodes(False)
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Load failures are logged with the marker j, which is 25000 here, instead of
                    ' being rethrown. Row creation continues, and bIsLoading is still restored
                    ' because the restore follows this Try.
                    AddItemToLog(CStr(j) + " : " + ex.Message + vbNewLine + ex.StackTrace,
                                      ex,
                                      MethodBase.GetCurrentMethod.Name)
                End Try
                j += 1
                bIsLoading = wasLoading
                FsThemeFix()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(
            MethodBase.GetCurrentMethod,
            ex)
            Throw

        Finally
            stopWatch.Stop()

            MethodTimeLogger.Log(
            MethodBase.GetCurrentMethod,
            stopWatch.ElapsedMilliseconds,
            "AP.New Invoice Entry")
        End Try
    End Sub

End Class
