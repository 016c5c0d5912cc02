' Keeps one billing grid row consistent after the user finishes editing a cell: it fills related
' cells from per-client lookup lists, normalizes amount and date text, and recomputes totals. The
' client code on the row selects a Client from arClients and a settings entry from
' mARClientSettings. That entry holds lists that the code reads by a shared index: OBJAccounts,
' OBJOwners, OBJAddresses and OBJUnitNumbers line up with each other, GroupNames lines up with
' GroupCodes, and PostingCodes lines up with the posting code combo. Account, owner, address and
' unit number edits end by calling this handler again for the posting code column when that cell
' is not empty, so the ACH flag, cost center, deposit checkbox and description follow the new
' account. bBillingRecordLoading switches the whole handler off while rows are filled by code, and
' mCurClientID is form-wide state that the client columns write and the settings lookup reads.
Imports AlmeVo.Enums
Imports SharedObjects
Imports Common_Objects
Imports CaliberData
Imports AlmeVo


Partial Public Class frmBillingEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Clients List Arraylist From databaseconnection + Combo Object (id = ClientID)
    'Used to determine column widths and posting code information per client
    'Switch used to prevent codes from executing when records are added programatically

    'Current clientId


    Private Sub dgMain_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellEndEdit
        'Selecting different values from the drop down menus prompt different row Changes, including auto value 
        'filling and toggling which dropdown values are offered
        If bBillingRecordLoading = False Then
            ' These five cells are assigned to DataGridViewComboBoxCell variables, so the columns
            ' must hold combo box cells or the conversion throws before any branch runs.
            Dim ComboBoxClientName As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colClientName.Index)
            Dim ComboBoxClientCode As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colClientCode.Index)
            Dim ComboBoxPostingCode As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colPostingCode.Index)
            Dim ComboBoxGroup As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colGroup.Index)
            Dim ComboBoxGroupCode As DataGridViewComboBoxCell = dgMain.Rows(e.RowIndex).Cells(colGroupCode.Index)


            ' Stays -1 when the typed client name or code matches no combo item, and is still
            ' passed to LoadClientBasedCombos in that case.
            Dim clientIndex As Integer = -1
            Dim dRoot As ClientSpecificRowSettings = Nothing
            Dim dcSettings As ClientSpecificRowSettings
            ' dRoot is picked before the Select runs, from the client whose code is on this row,
            ' or mCurClientID when no client has that code. It stays Nothing when no settings
            ' entry has that client.
            Dim rowClient As Client = Nothing
            ' Takes the first client whose Code equals the row's client code cell; with no match,
            ' rowClient stays Nothing and the settings lookup below falls back to mCurClientID.
            For Each oClient As Object In arClients
                If DirectCast(oClient, Client).Code = dgMain.Rows(e.RowIndex).Cells(colClientCode.Index).Value Then
                    rowClient = DirectCast(oClient, Client)
                    Exit For
                End If
            Next
            For Each dcSettings In mARClientSettings
                If (rowClient Is Nothing AndAlso dcSettings.ClientID = mCurClientID) OrElse (rowClient IsNot Nothing AndAlso dcSettings.ClientID = rowClient.ClientID) Then
                    dRoot = dcSettings
                    Exit For
                End If
            Next
            ' The account, owner, address, unit number and posting code branches read dRoot
            ' without a Nothing check, so they need a settings entry for the row's client; only
            ' the two group branches are wrapped in Try blocks.
            Select Case e.ColumnIndex
                'Client Name + Client  Code Update -> Combo Box Sync -> Accounts List Sync -> Combo Sync
                Case colClientName.Index
                    ' The combo item index i is reused to index arClients, so the name combo must
                    ' list clients in the same order as arClients; picking the third name reads
                    ' arClients(2).
                    For i As Integer = 0 To ComboBoxClientName.Items.Count - 1
                        If ComboBoxClientName.Items.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                            ' mCurClientID is one value for the whole form. Later edits use the
                            ' row's own client code and fall back to the client last chosen here.
                            mCurClientID = DirectCast(arClients.Item(i), Client).ClientID
                            ' Writing the code cell from here does not end an edit, so the
                            ' colClientCode branch does not run as well; the name is resolved
                            ' once.
                            dgMain.Rows(e.RowIndex).Cells(colClientCode.Index).Value = DirectCast(arClients.Item(i), Client).Code
                            clientIndex = i
                            Exit For
                        End If
                    Next
                    LoadClientBasedCombos(e.RowIndex, clientIndex)
                Case colClientCode.Index
                    ' Mirror of the name branch: the code combo's item order must also match
                    ' arClients, and the name cell is filled from the same client.
                    For i As Integer = 0 To ComboBoxClientCode.Items.Count - 1
                        If ComboBoxClientCode.Items.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                            mCurClientID = DirectCast(arClients.Item(i), Client).ClientID
                            dgMain.Rows(e.RowIndex).Cells(colClientName.Index).Value = DirectCast(arClients.Item(i), Client).Name
                            clientIndex = i
                            Exit For
                        End If
                    Next
                    LoadClientBasedCombos(e.RowIndex, clientIndex)

                    'Group Name + Group Code Update -> Combo Box Sync -> Accounts List Sync -> Combo Sync
                Case colGroup.Index
                    Try
                        ' Index i in the group name combo is used for both dRoot.GroupCodes and
                        ' dRoot.GroupNames, so all three must share one order; any exception, such
                        ' as a Nothing dRoot or an index past the list end, is swallowed and
                        ' leaves the row unchanged.
                        For i As Integer = 0 To ComboBoxGroup.Items.Count - 1
                            If ComboBoxGroup.Items.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                dgMain.Rows(e.RowIndex).Cells(colGroupCode.Index).Value = dRoot.GroupCodes(i).ToString
                                ' The group ID comes from the GroupNames entry cast to ComboObj,
                                ' so that list must hold ComboObj items.
                                LoadGroupBasedCombos(DirectCast(dRoot.GroupNames(i), ComboObj).ID, dRoot, e.RowIndex, True)
                                Exit For
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                Case colGroupCode.Index
                    Try
                        ' Same sync in the other direction: the selected code fills the name cell,
                        ' and the group ID is read from the GroupCodes entry, which must also be a
                        ' ComboObj.
                        For i As Integer = 0 To ComboBoxGroupCode.Items.Count - 1
                            If ComboBoxGroupCode.Items.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                dgMain.Rows(e.RowIndex).Cells(colGroup.Index).Value = dRoot.GroupNames(i).ToString
                                LoadGroupBasedCombos(DirectCast(dRoot.GroupCodes(i), ComboObj).ID, dRoot, e.RowIndex, True)
                                Exit For
                            End If
                        Next
                    Catch ex As Exception

                    End Try

                    'Account Change -> Fill Assoc Log Values -> Select Posting Code & Cost Center -? Fill in desc
                Case colAccount.Index
                    ' The first account whose text equals the cell wins, and that index fills
                    ' owner, address and unit number from the parallel lists; with no match these
                    ' cells keep their old values.
                    For i As Integer = 0 To dRoot.OBJAccounts.Count - 1
                        If dRoot.OBJAccounts.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                            dgMain.Rows(e.RowIndex).Cells(colOwner.Index).Value = dRoot.OBJOwners(i).ToString
                            dgMain.Rows(e.RowIndex).Cells(colAddress.Index).Value = dRoot.OBJAddresses(i).ToString
                            dgMain.Rows(e.RowIndex).Cells(colUnitNumber.Index).Value = dRoot.OBJUnitNumbers(i).ToString
                            ' Rental clients get their cost center here from the account's group,
                            ' because the posting code branch skips the cost center for them.
                            If dRoot.RentalClient = True Then
                                SetCostCenter(DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).GroupID, e.RowIndex, dRoot)
                            End If
                            Exit For
                        End If
                    Next
                    ' Call update on posting code to force desc to update
                    If dgMain.Rows(e.RowIndex).Cells(colPostingCode.Index).Value <> "" Then dgMain_CellEndEdit(sender, New DataGridViewCellEventArgs(colPostingCode.Index, e.RowIndex))

                    'Owner change -> Fill account, address & unit number; if the owner has more than one account, pick one on the owner select screen
                Case colOwner.Index
                    ' iCount counts owner matches, iLastIndex keeps the last matching index, and
                    ' iOwnerIDs keeps every matching index for the selection dialog.
                    Dim iCount As Integer = 0
                    Dim iLastIndex As Integer = 0
                    Dim iOwnerIDs As New ArrayList
                    'Only add all account numbers assigned to the owner if string isn't empty
                    If xNullFunctions.sNull(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, 0, True) <> "" Then
                        ' An empty owner cell skips this loop, leaving iCount at 0, so the Select
                        ' below does nothing and the other cells keep their values.
                        For i As Integer = 0 To dRoot.OBJOwners.Count - 1
                            If dRoot.OBJOwners.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                iLastIndex = i
                                iOwnerIDs.Add(i)
                                iCount += 1
                            End If
                        Next
                    End If
                    ' With no case for 0, an unknown owner name changes nothing; one match fills
                    ' the row directly; owner indices 4 and 9 give a count of 2 and open the
                    ' dialog.
                    Select Case iCount
                        Case 1
                            ' Only one account, which was auto-selected because only one account is assigned to the owner name only be selected
                            dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(dRoot.OBJAccounts.Item(iLastIndex), UnitAccount).AccountNumber
                            dgMain.Rows(e.RowIndex).Cells(colAddress.Index).Value = dRoot.OBJAddresses(iLastIndex).ToString
                            dgMain.Rows(e.RowIndex).Cells(colUnitNumber.Index).Value = dRoot.OBJUnitNumbers(iLastIndex).ToString
                            If dRoot.RentalClient = True Then
                                SetCostCenter(DirectCast(dRoot.OBJAccounts.Item(iLastIndex), UnitAccount).GroupID, e.RowIndex, dRoot)
                            End If
                        Case Is > 1
                            'Owner has more than 1 account assigned, need to select which account to post to
                            Dim arCandidates As New ArrayList
                            'Pop the commonobjects select owner screen
                            For Each i As Integer In iOwnerIDs
                                ' The list index i is the first argument of each OwnerSelection,
                                ' so the dialog's candidates carry positions in dRoot's parallel
                                ' lists.
                                Dim oSelected As New OwnerSelection(i, 0, dRoot.OBJAddresses(i), DirectCast(dRoot.OBJAccounts(i), UnitAccount).AccountNumber)
                                arCandidates.Add(oSelected)
                            Next
                            Dim fOS As New frmOwnerSelect(dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value, arCandidates)
                            If fOS.ShowDialog = DialogResult.OK Then
                                ' SelectedItem is used directly as an index into OBJAccounts,
                                ' OBJAddresses and OBJUnitNumbers; if the dialog is closed without
                                ' OK, the row is left as it was.
                                iLastIndex = fOS.SelectedItem
                                dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(dRoot.OBJAccounts.Item(iLastIndex), UnitAccount).AccountNumber
                                dgMain.Rows(e.RowIndex).Cells(colAddress.Index).Value = dRoot.OBJAddresses(iLastIndex).ToString
                                dgMain.Rows(e.RowIndex).Cells(colUnitNumber.Index).Value = dRoot.OBJUnitNumbers(iLastIndex).ToString
                                If dRoot.RentalClient = True Then
                                    SetCostCenter(DirectCast(dRoot.OBJAccounts.Item(iLastIndex), UnitAccount).GroupID, e.RowIndex, dRoot)
                                End If
                            End If
                    End Select
                    'Call update on posting code to force desc to update
                    If dgMain.Rows(e.RowIndex).Cells(colPostingCode.Index).Value <> "" Then dgMain_CellEndEdit(sender, New DataGridViewCellEventArgs(colPostingCode.Index, e.RowIndex))

                    'Address Change -> Auto select account value if only one account assigned to address
                Case colAddress.Index
                    'Try to find a match for address # & IsCurrent
                    Dim bMatchNeeded As Boolean = False
                    ' The first pass accepts only an account flagged IsCurrent. And does not
                    ' short-circuit, so OBJAccounts(i) is cast for every address index and must be
                    ' at least as long as OBJAddresses.
                    For i As Integer = 0 To dRoot.OBJAddresses.Count - 1
                        If dRoot.OBJAddresses.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value And DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).IsCurrent = True Then
                            dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).AccountNumber
                            dgMain.Rows(e.RowIndex).Cells(colOwner.Index).Value = dRoot.OBJOwners(i).ToString
                            dgMain.Rows(e.RowIndex).Cells(colUnitNumber.Index).Value = dRoot.OBJUnitNumbers(i).ToString
                            If dRoot.RentalClient = True Then
                                SetCostCenter(DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).GroupID, e.RowIndex, dRoot)
                            End If
                            ' bMatchNeeded is set True when a match is found and tells the second
                            ' pass to stay out.
                            bMatchNeeded = True
                            Exit For
                        End If
                    Next
                    'If no match for address  + IsCurrent found, find the first address = address #
                    If bMatchNeeded = False Then
                        ' Fallback when no current account has this address: with the address at
                        ' index 3 (not current) and index 7 (current), the first pass already took
                        ' 7; if neither were current, this pass would take 3.
                        For i As Integer = 0 To dRoot.OBJAddresses.Count - 1
                            If dRoot.OBJAddresses.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).AccountNumber
                                dgMain.Rows(e.RowIndex).Cells(colOwner.Index).Value = dRoot.OBJOwners(i).ToString
                                dgMain.Rows(e.RowIndex).Cells(colUnitNumber.Index).Value = dRoot.OBJUnitNumbers(i).ToString
                                If dRoot.RentalClient = True Then
                                    SetCostCenter(DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).GroupID, e.RowIndex, dRoot)
                                End If
                                bMatchNeeded = True
                                Exit For
                            End If
                        Next
                    End If
                    ' Call update on posting code to force desc to update
                    If dgMain.Rows(e.RowIndex).Cells(colPostingCode.Index).Value <> "" Then dgMain_CellEndEdit(sender, New DataGridViewCellEventArgs(colPostingCode.Index, e.RowIndex))

                ' Same two-pass lookup as the address branch, keyed on unit number and filling
                ' account, owner and address instead.
                Case colUnitNumber.Index
                    'Try to find a match for unit number + IsCurrent
                    Dim bMatchNeeded As Boolean = False
                    For i As Integer = 0 To dRoot.OBJUnitNumbers.Count - 1
                        ' The current-account check again reads OBJAccounts at every unit number
                        ' index, so both lists must be the same length.
                        If dRoot.OBJUnitNumbers.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value And DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).IsCurrent = True Then
                            dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).AccountNumber
                            dgMain.Rows(e.RowIndex).Cells(colOwner.Index).Value = dRoot.OBJOwners(i).ToString
                            dgMain.Rows(e.RowIndex).Cells(colAddress.Index).Value = dRoot.OBJAddresses(i).ToString
                            If dRoot.RentalClient = True Then
                                SetCostCenter(DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).GroupID, e.RowIndex, dRoot)
                            End If
                            bMatchNeeded = True
                            Exit For
                        End If
                    Next
                    'If no match for uit number + IsCurrent found, find the first match for unitnumber regardless of current status
                    If bMatchNeeded = False Then
                        ' Runs only when no current account matched and takes the first account
                        ' with this unit number, whatever its current status.
                        For i As Integer = 0 To dRoot.OBJUnitNumbers.Count - 1
                            If dRoot.OBJUnitNumbers.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                                dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value = DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).AccountNumber
                                dgMain.Rows(e.RowIndex).Cells(colOwner.Index).Value = dRoot.OBJOwners(i).ToString
                                dgMain.Rows(e.RowIndex).Cells(colAddress.Index).Value = dRoot.OBJAddresses(i).ToString
                                If dRoot.RentalClient = True Then
                                    SetCostCenter(DirectCast(dRoot.OBJAccounts.Item(i), UnitAccount).GroupID, e.RowIndex, dRoot)
                                End If
                                bMatchNeeded = True
                                Exit For
                            End If
                        Next
                    End If
                    ' Call update on posting code to force desc to update
                    If dgMain.Rows(e.RowIndex).Cells(colPostingCode.Index).Value <> "" Then dgMain_CellEndEdit(sender, New DataGridViewCellEventArgs(colPostingCode.Index, e.RowIndex))



                Case colPostingCode.Index
                    ' The combo index i is reused to read dRoot.PostingCodes, so that list must be
                    ' in the same order as the combo items.
                    For i As Integer = 0 To ComboBoxPostingCode.Items.Count - 1
                        If ComboBoxPostingCode.Items.Item(i).ToString = dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value Then
                            Dim pcSelected As PostingCode = dRoot.PostingCodes.Item(i)
                            Dim cellCheckItem As DataGridViewCell = dgMain.Rows(e.RowIndex).Cells(colAddToDeposit.Index)
                            ' Only payment codes leave the add-to-deposit checkbox editable and
                            ' ticked; the row's Tag carries the same True or False for code that
                            ' reads rows later.
                            If pcSelected.Type = PostingCodeTypes.Payment Then
                                cellCheckItem.ReadOnly = False
                                cellCheckItem.Value = True
                                dgMain.Rows(e.RowIndex).Tag = True
                            Else
                                cellCheckItem.ReadOnly = True
                                cellCheckItem.Value = False
                                dgMain.Rows(e.RowIndex).Tag = False
                            End If

                            'Get associated groupID based on AccountID
                            Dim idxFound As Integer = -1
                            ' Finds the row's account in OBJAccounts by its text to get the group
                            ' that picks the cost center.
                            For i2 As Integer = 0 To dRoot.OBJAccounts.Count - 1
                                If dRoot.OBJAccounts.Item(i2).ToString = dgMain.Rows(e.RowIndex).Cells(colAccount.Index).Value Then
                                    idxFound = i2
                                    Exit For
                                End If
                            Next
                            ' With no matching account, groupID stays 0 and CostCenterNameByGroup
                            ' is called with 0.
                            Dim groupID As Integer = 0
                            If idxFound > -1 Then
                                groupID = DirectCast(dRoot.OBJAccounts(idxFound), UnitAccount).GroupID
                            End If

                            'Update cell values
                            dgMain.Rows(e.RowIndex).Cells(dgMain.Columns.IndexOf(colACH)).Value = DirectCast(dRoot.PostingCodes(i), PostingCode).IsACH

                            If dRoot.RentalClient = False Then 'Leave out for rentalClients -> Assumed that all posts go into the same cost center, retrieved at acct # change step
                                dgMain.Rows(e.RowIndex).Cells(colCostCenter.Index).Value = DirectCast(dRoot.PostingCodes(i), PostingCode).CostCenterNameByGroup(groupID)
                            End If
                            ' The description is only filled when empty, so text the user typed
                            ' survives a change of posting code; an unset cell compares equal to
                            ' "" here.
                            If dgMain.Rows(e.RowIndex).Cells(colDescription.Index).Value = "" Then
                                dgMain.Rows(e.RowIndex).Cells(colDescription.Index).Value = DirectCast(dRoot.PostingCodes(i), PostingCode).LineItemDescription
                            End If

                            Exit For
                        End If
                    Next
                Case colAmount.Index
                    ' The amount cell is replaced with the text Functions.FormatCurrency returns,
                    ' so later reads of this cell see formatted text.
                    dgMain.Rows(e.RowIndex).Cells(colAmount.Index).Value = Functions.FormatCurrency(dgMain.Rows(e.RowIndex).Cells(colAmount.Index).Value, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
                Case colPostingDate.Index
                    Dim sPostingDate As String = xNullFunctions.sNull(dgMain.Rows(e.RowIndex).Cells(colPostingDate.Index).Value, 0, True)
                    ' Digit-only input without slashes is split as month, day, year: six digits
                    ' MMDDYY become MM/DD/20YY, so two-digit years are always placed in the 2000s;
                    ' eight digits MMDDYYYY become MM/DD/YYYY. Other lengths and slashed input go
                    ' to the date check as typed.
                    If Not sPostingDate.Contains("/") And IsNumeric(sPostingDate) And (sPostingDate.Length = 6 Or sPostingDate.Length = 8) Then
                        If sPostingDate.Length = 6 Then
                            sPostingDate = sPostingDate.Substring(0, 2) & "/" & sPostingDate.Substring(2, 2) & "/20" & sPostingDate.Substring(4)
                        Else
                            sPostingDate = sPostingDate.Substring(0, 2) & "/" & sPostingDate.Substring(2, 2) & "/" & sPostingDate.Substring(4)
                        End If
                    End If
                    ' IsDate judges the string by the current culture; text that fails is cleared
                    ' from the cell and the user is told to enter the date again.
                    If IsDate(sPostingDate) = True Then
                        dgMain.Rows(e.RowIndex).Cells(colPostingDate.Index).Value = sPostingDate
                    Else
                        dgMain.Rows(e.RowIndex).Cells(colPostingDate.Index).Value = ""
                        MsgBox("The date entered is not a valid date. Please return to the date field and try again.", MsgBoxStyle.Exclamation, "Invalid Date")
                    End If
            End Select

            ' Runs after every edit handled here, so account, owner, address and unit number edits
            ' that call back into the posting code branch compute totals twice.
            CalculateTotals()
        End If
    End Sub

End Class
