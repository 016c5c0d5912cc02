' Fills the combo-box cells of one row in the billing grid dgMain with client-specific choices,
' and handles the grid's mouse, key and row events. Each client's lists are loaded through stored
' procedures and cached in mARClientSettings, so later rows for the same client reuse them until
' Reload is set. LoadClientBasedCombos fills the transaction account, posting code, cost center
' and group cells. It then narrows the account, owner, address and unit cells by group, either
' through dgMain_CellEndEdit or by calling LoadGroupBasedCombos directly. For rental clients,
' SetCostCenter sets the group and cost center from the group ID. The other handlers make Enter
' act as Tab, open a calendar for posting dates and recompute totals when rows are added.
Imports System.ComponentModel
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmBillingEntry
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' row is a grid row index and idx an index into arClients; a negative idx leaves the row
    ''' untouched.
    ''' </summary>
    Private Sub LoadClientBasedCombos(row As Integer, idx As Integer)

        If (idx >= 0) Then
            Dim DS As New DataSet
            Dim strError As String = ""
            Dim strSQL As String = ""

            ' These casts throw if any of the five columns is not a combo-box column.
            Dim CellTransAcct As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colTransAccount.Index), DataGridViewComboBoxCell)
            Dim CellPostCode As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colPostingCode.Index), DataGridViewComboBoxCell)
            Dim CellCostCenter As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colCostCenter.Index), DataGridViewComboBoxCell)
            Dim CellGroupCodes As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colGroupCode.Index), DataGridViewComboBoxCell)
            Dim CellGroupNames As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colGroup.Index), DataGridViewComboBoxCell)

            ' Only these three cells are cleared here; the group cells are cleared further down,
            ' and the account cells inside LoadGroupBasedCombos.
            CellTransAcct.Items.Clear()
            CellPostCode.Items.Clear()
            CellCostCenter.Items.Clear()

            Dim CSI As ClientSpecificRowSettings = Nothing
            ' Linear search of the cache by client ID; the first match is used.
            For Each settings As ClientSpecificRowSettings In mARClientSettings
                If settings.ClientID = xNullFunctions.iNull(CType(arClients(idx), Client).ClientID, 0, True) Then
                    CSI = settings
                    Exit For
                End If
            Next
            If CSI Is Nothing Then
                ' The new entry is cached so later rows for this client skip the database until
                ' Reload is set.
                CSI = New ClientSpecificRowSettings(xNullFunctions.iNull(CType(arClients(idx), Client).ClientID, 0, True))
                mARClientSettings.Add(CSI)
            End If

            ' A client with no accounts has an empty OBJAccounts after every load, so its lists
            ' are reloaded on every call.
            If CSI.OBJAccounts.Count = 0 Or CSI.Reload = True Then
                ' The flag is cleared before reloading, so the next call uses the cached lists.
                CSI.Reload = False
                CSI.OBJAddresses.Clear()
                CSI.OBJAccounts.Clear()
                CSI.OBJOwners.Clear()
                CSI.OBJUnitNumbers.Clear()
                CSI.STRAccounts.Clear()
                strSQL = "EXEC LoadAccountsOwnersAddresses " & xNullFunctions.iNull(CType(arClients(idx), Client).ClientID, 1, True)
                ' Each query fills its own named table in the same DataSet, so the results of the
                ' queries stay apart.
                Globals.DT.SelectFill(strSQL, "AOA", DS, strError)

                'add cost center if client requires it
                If dgMain.Columns(colCostCenter.Index).Visible = False Then
                    Try
                        ' If this lookup throws, the column stays hidden; once shown, this method
                        ' never hides it again.
                        If SharedObjects.Globals.CCSettings.ForceCostCenters(CType(arClients(idx), Client).ClientID) Then
                            dgMain.Columns(colCostCenter.Index).Visible = True
                        End If
                    Catch ex As Exception

                    End Try
                End If

                Dim str As String = ""
                ' The sort string is passed to DataTable.Select; an empty string keeps the
                ' procedure's row order. With Address sorting, rows with the same SortAddress list
                ' the current account first.
                Select Case mSortType
                    Case SortType.AccountNumber
                        str = ""
                    Case SortType.Address
                        str = "SortAddress, IsCurrent DESC"
                    Case SortType.LastName
                        str = "LastName1"
                    Case SortType.DisplayName
                        str = "Owner"
                End Select

                Dim drs() As DataRow = DS.Tables("AOA").Select("", str)
                For Each AccountAddressInfoRow As DataRow In drs

                    Dim acct As New UnitAccount

                    ' Every row overwrites this flag, so the last row decides; with no rows, the
                    ' earlier value remains.
                    CSI.RentalClient = xNullFunctions.bNull(AccountAddressInfoRow.Item("RentalClient"), 0, True)

                    acct.ID = xNullFunctions.iNull(AccountAddressInfoRow.Item("UnitAccountID"), 0, True)
                    acct.AccountNumber = xNullFunctions.sNull(AccountAddressInfoRow.Item("AccountNumber"), 0, True)
                    acct.DoNotAcceptPayment = xNullFunctions.bNull(AccountAddressInfoRow.Item("Hold"), 0, True)
                    acct.IsCurrent = xNullFunctions.bNull(AccountAddressInfoRow.Item("IsCurrent"), 0, True)
                    acct.GroupID = xNullFunctions.iNull(AccountAddressInfoRow.Item("GroupID"), 0, True)
                    acct.AccountingHold = xNullFunctions.bNull(AccountAddressInfoRow.Item("AccountingHold"), 0, True)
                    ' These five lists are appended together, so index i in each describes the
                    ' same account; LoadGroupBasedCombos reads them by that shared index.
                    CSI.OBJAccounts.Add(acct)
                    CSI.STRAccounts.Add(acct.ToString)
                    CSI.OBJOwners.Add(xNullFunctions.sNull(AccountAddressInfoRow.Item("Owner"), 0, True))
                    CSI.OBJAddresses.Add(xNullFunctions.sNull(AccountAddressInfoRow.Item("Address"), 0, True))
                    CSI.OBJUnitNumbers.Add(xNullFunctions.sNull(AccountAddressInfoRow.Item("UnitNumber"), 0, True))

                Next

                CSI.GroupCodes.Clear()
                CSI.GroupNames.Clear()
                strSQL = "EXEC LoadGroupsShortByClientID " & xNullFunctions.iNull(CSI.ClientID, 1, True)
                Globals.DT.SelectFill(strSQL, "Groups", DS, strError)
                ' For rental clients an [ALL] entry with ID 0 comes first, and ID 0 makes
                ' LoadGroupBasedCombos list every account.
                If CSI.RentalClient = True Then
                    CSI.GroupNames.Add(New ComboObj(0, "[ALL]"))
                    CSI.GroupCodes.Add(New ComboObj(0, "[ALL]"))
                End If
                For Each drG As DataRow In DS.Tables("Groups").Rows
                    CSI.GroupNames.Add(New ComboObj(xNullFunctions.iNull(drG("GroupID"), 0, True), xNullFunctions.sNull(drG("GroupName"), 0, True)))
                    CSI.GroupCodes.Add(New ComboObj(xNullFunctions.iNull(drG("GroupID"), 0, True), xNullFunctions.sNull(drG("GroupCode"), 0, True)))
                Next

                CSI.TransAccounts.Clear()
                strSQL = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(CType(arClients(idx), Client).ClientID, 1, True)
                Globals.DT.SelectFill(strSQL, "TA", DS, strError)
                For Each taRow As DataRow In DS.Tables("TA").Rows
                    ' A row is kept only when LinkIsDeleted is present and false; rows with a null
                    ' value are skipped too.
                    If IsDBNull(taRow.Item("LinkIsDeleted")) = False AndAlso Not xNullFunctions.bNull(taRow.Item("LinkIsDeleted"), 0, True) Then
                        Dim TA As New TransactionAccount(taRow)
                        CSI.TransAccounts.Add(TA)
                    End If
                Next

                CSI.PostingCodes.Clear()
                strSQL = "EXEC LoadPostingCodes " & xNullFunctions.iNull(CType(arClients(idx), Client).ClientID, 1, True)
                Globals.DT.SelectFill(strSQL, "PC", DS, strError)
                For Each pcRow As DataRow In DS.Tables("PC").Rows
                    Dim PC As New PostingCode(pcRow)
                    CSI.PostingCodes.Add(PC)
                Next


                CSI.CostCenters.Clear()
                strSQL = "EXEC LoadBRCostCenters " & xNullFunctions.iNull(CType(arClients(idx), Client).ClientID, 1, True)
                Globals.DT.SelectFill(strSQL, "CC", DS, strError)
                For Each ccRow As DataRow In DS.Tables("CC").Rows
                    ' The number and name are joined with " - " only when both are non-empty, so
                    ' "101" and "Lobby" give "101 - Lobby", while "101" with an empty name gives
                    ' "101". The row's group ID is passed as the last argument.
                    Dim item As New ListItem(xNullFunctions.sNull(ccRow.Item("CostCenterNumber"), 0, True) & IIf((xNullFunctions.sNull(ccRow.Item("CostCenterNumber"), 0, True) = "") Or (xNullFunctions.sNull(ccRow.Item("CostCenterName"), 0, True) = ""), "", " - ") & xNullFunctions.sNull(ccRow.Item("CostCenterName"), 0, True), xNullFunctions.iNull(ccRow.Item("CostCenterID"), 0, True), xNullFunctions.iNull(ccRow.Item("GroupID"), 0, True))
                    CSI.CostCenters.Add(item)
                Next
            End If

            ' itm keeps the first group code, which for a rental client is [ALL].
            Dim itm As ComboObj = Nothing
            CellGroupCodes.Items.Clear()
            CellGroupNames.Items.Clear()
            For Each codeObj As ComboObj In CSI.GroupCodes
                CellGroupCodes.Items.Add(codeObj.ToString)
                If itm Is Nothing Then itm = codeObj
            Next

            Try
                ' When a group column is shown, the first group code is put in the cell and the
                ' CellEndEdit handler is run for this row's group code cell, as if the user had
                ' edited it. DoEvents then lets pending window messages run.
                If colGroup.Visible Or colGroupCode.Visible Then
                    For Each groupObj As ComboObj In CSI.GroupNames
                        CellGroupNames.Items.Add(groupObj.ToString)
                    Next
                    ' If the client has no groups, itm is still Nothing here, and every account
                    ' for the client is listed.
                    If itm IsNot Nothing Then
                        CellGroupCodes.Value = itm.ToString
                        dgMain_CellEndEdit(Me, New DataGridViewCellEventArgs(colGroupCode.Index, row))
                        Application.DoEvents()
                    Else
                        ' GroupID 0 lists every account of the client.
                        LoadGroupBasedCombos(0, CSI, row, True)
                    End If
                Else
                    LoadGroupBasedCombos(0, CSI, row, True)
                End If
            Catch ex As Exception

            End Try

            ' Any exception in the group step is swallowed, so these cells are still filled.
            For Each transAccount As TransactionAccount In CSI.TransAccounts
                CellTransAcct.Items.Add(transAccount.TAcctName)
            Next

            For Each code As PostingCode In CSI.PostingCodes
                CellPostCode.Items.Add(code.PostingCode)
            Next

            For Each item As ListItem In CSI.CostCenters
                ' Set inside the loop, so a rental client's cost center cell becomes read-only
                ' only when it has at least one cost center; SetCostCenter chooses the value from
                ' the group instead.
                If CSI.RentalClient Then
                    CellCostCenter.ReadOnly = True
                End If
                CellCostCenter.Items.Add(item.Text)
            Next
        End If

    End Sub

    ''' <summary>
    ''' The bByGroup argument is replaced at once by the visibility of the group columns, so the
    ''' value callers pass has no effect.
    ''' </summary>
    Private Sub LoadGroupBasedCombos(GroupID As Integer, CurrCSI As ClientSpecificRowSettings, row As Integer, bByGroup As Boolean)

        Dim AcctCell As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colAccount.Index), DataGridViewComboBoxCell)
        Dim OwnerCell As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colOwner.Index), DataGridViewComboBoxCell)
        Dim AddressCell As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colAddress.Index), DataGridViewComboBoxCell)
        Dim UnitCell As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colUnitNumber.Index), DataGridViewComboBoxCell)

        AcctCell.Items.Clear()
        OwnerCell.Items.Clear()
        AddressCell.Items.Clear()
        UnitCell.Items.Clear()

        If colGroup.Visible Or colGroupCode.Visible Then
            bByGroup = True
        Else
            bByGroup = False
        End If

        Dim cntr As Integer = 0
        ' cntr follows the account's position in the parallel owner, address and unit lists.
        For Each LeaseItem As UnitAccount In CurrCSI.OBJAccounts

            If bByGroup Then
                ' GroupID 0 matches every account; GroupID 5 lists only accounts whose GroupID is
                ' 5.
                If LeaseItem.GroupID = GroupID Or GroupID = 0 Then
                    AcctCell.Items.Add(LeaseItem.AccountNumber)
                    OwnerCell.Items.Add(CurrCSI.OBJOwners(cntr))
                    AddressCell.Items.Add(CurrCSI.OBJAddresses(cntr))
                    UnitCell.Items.Add(CurrCSI.OBJUnitNumbers(cntr))
                End If
            Else
                AcctCell.Items.Add(LeaseItem.AccountNumber)
                OwnerCell.Items.Add(CurrCSI.OBJOwners(cntr))
                AddressCell.Items.Add(CurrCSI.OBJAddresses(cntr))
                UnitCell.Items.Add(CurrCSI.OBJUnitNumbers(cntr))
            End If

            ' This runs once per account, matched or not, with the same GroupID each time; a
            ' client with no accounts never reaches it.
            If CurrCSI.RentalClient Then SetCostCenter(GroupID, row, CurrCSI)
            cntr += 1
        Next

    End Sub

    ''' <summary>
    ''' GroupID 0, as with [ALL], leaves the group and cost center cells unchanged.
    ''' </summary>
    Private Sub SetCostCenter(GroupID As Integer, row As Integer, currcsi As ClientSpecificRowSettings)

        If GroupID <> 0 Then
            Dim GroupCell As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colGroup.Index), DataGridViewComboBoxCell)
            Dim GroupCodeCell As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colGroupCode.Index), DataGridViewComboBoxCell)

            ' The loop is bounded by the group code cell's items but indexes GroupNames and
            ' GroupCodes, so it relies on all three having the same order and length, as
            ' LoadClientBasedCombos fills them. There is no early exit, so the last match wins.
            For i As Integer = 0 To GroupCodeCell.Items.Count - 1
                If CType(currcsi.GroupNames(i), ComboObj).ID = GroupID Then
                    dgMain.Rows(row).Cells(colGroup.Index).Value = currcsi.GroupNames(i).ToString
                    dgMain.Rows(row).Cells(colGroupCode.Index).Value = currcsi.GroupCodes(i).ToString
                End If
            Next

            Dim CostCenterCell As DataGridViewComboBoxCell = CType(dgMain.Rows(row).Cells(colCostCenter.Index), DataGridViewComboBoxCell)
            ' The cost center cell items follow the CostCenters order; the first cost center
            ' tagged with this group is chosen.
            For i As Integer = 0 To CostCenterCell.Items.Count - 1
                If CType(currcsi.CostCenters(i), ListItem).Tag = GroupID Then
                    dgMain.Rows(row).Cells(colCostCenter.Index).Value = CostCenterCell.Items(i).ToString
                    Exit Sub
                End If
            Next
        End If

    End Sub

    Private Sub dgMain_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles dgMain.RowsAdded

        ' While a billing record is loading, LoadManualRow is skipped, but totals are recomputed
        ' either way.
        If Not bBillingRecordLoading Then
            LoadManualRow()
        End If

        CalculateTotals()

    End Sub

    Private Sub dgMain_EditingControlShowing(ByVal sender As Object, ByVal e As DataGridViewEditingControlShowingEventArgs) Handles dgMain.EditingControlShowing

        ' Both are reset on every edit, so cb refers only to the current combo editor and stays
        ' Nothing while loading or for other editors.
        cb = Nothing
        dp = Nothing
        If Not bBillingRecordLoading Then
            If TypeOf e.Control Is ComboBox Then
                cb = CType(e.Control, ComboBox)
                ' DropDown style allows typed text that is not in the list, and autocomplete is
                ' turned off.
                cb.DropDownStyle = ComboBoxStyle.DropDown
                cb.DropDownStyle = ComboBoxStyle.DropDown
                cb.AutoCompleteMode = AutoCompleteMode.None
                cb.AutoCompleteSource = AutoCompleteSource.None
                ' The drop-down list is at least 200 pixels wide, or the width of the selected
                ' cell's column if that is wider.
                cb.DropDownWidth = Math.Max(200, dgMain.Columns(dgMain.SelectedCells(0).ColumnIndex).Width)
            End If
        End If

    End Sub

    Private Sub dgMain_CellLeave(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellLeave

    End Sub

    ''' <summary>
    ''' Because a DataError handler is attached, the grid does not show its default error dialog;
    ''' invalid values are ignored silently.
    ''' </summary>
    Private Sub dgMain_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgMain.DataError

    End Sub

    Private Sub dgMain_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMain.CellMouseClick

        ' Header clicks have index -1 and are ignored.
        If (e.ColumnIndex >= 0 And e.RowIndex >= 0) = False Then Exit Sub

        If (e.ColumnIndex = dgMain.Columns.IndexOf(colPostingDate)) And Not dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).ReadOnly Then
            Dim frm As New Global.APVBCheckPrinting.frmCalendar
            ' Today is the default when the cell holds no valid date.
            Dim dtSelect As Date = Today
            Dim rect As Rectangle = dgMain.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, True)

            If IsDate(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value) Then
                dtSelect = CDate(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
            End If

            frm.calMain.SelectionStart = dtSelect
            ' The calendar's right edge lines up with the cell's right edge plus 4 pixels. It
            ' opens 22 pixels below the cell if it fits in the screen's working height, otherwise
            ' above the cell. For example, a top of 100, a grid offset of 30, a cell bottom of 400
            ' and a height of 200 give 752, which is below 768, so y is 552; otherwise y is 330.
            frm.Location = New Point(Me.Left + pnlMain.Left + dgMain.Left + rect.Right - frm.Width + 4, IIf((Me.Top + pnlMain.Top + dgMain.Top + rect.Bottom + 22 + frm.Height) < Screen.GetWorkingArea(Me).Height, Me.Top + pnlMain.Top + dgMain.Top + rect.Bottom + 22, Me.Top + pnlMain.Top + dgMain.Top + rect.Bottom - frm.Height))

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The date is stored as a short date string, not as a Date.
                dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = frm.calMain.SelectionStart.ToShortDateString()
                ' Selects the cell to the right and then the date cell again, leaving the date
                ' cell selected after the new value is set.
                dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex + 1).Selected = True
                dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Selected = True
            End If
        ElseIf (e.ColumnIndex = colCheck.Index) Then
            ' Check box clicks are committed at once, so the value changes without leaving the
            ' cell.
            dgMain.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
        End If

    End Sub

    Private Sub dgMain_KeyDown(sender As Object, e As KeyEventArgs) Handles dgMain.KeyDown

        If Me.IsDisposed Then Exit Sub

        ' Enter is turned into a Tab keystroke to move to the next cell, and Handled stops the
        ' grid's own Enter handling.
        If e.KeyCode = Keys.Return Then
            Windows.Forms.SendKeys.Send("{TAB}")
            e.Handled = True
        Else
            If dgMain.SelectedCells.Count > 0 Then
                If Me.IsDisposed Then Exit Sub
                If dgMain.SelectedCells(0).ColumnIndex = colPostingDate.Index Then
                    ' Up or Down in the posting date column opens the calendar through the click
                    ' handler, using synthetic click arguments for the selected cell; Handled
                    ' keeps the arrow key from moving rows.
                    If e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
                        If Me.IsDisposed Then Exit Sub
                        dgMain_CellMouseClick(sender, New DataGridViewCellMouseEventArgs(dgMain.SelectedCells(0).ColumnIndex, dgMain.SelectedCells(0).RowIndex, 0, 0, New MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0)))
                        e.Handled = True
                    End If
                End If
            End If
        End If

    End Sub

    Private Sub dgMain_MouseClick(sender As Object, e As MouseEventArgs) Handles dgMain.MouseClick

    End Sub

End Class
