' Runs the unit list toolbox's grid selection and toolbar commands: enabling View, Edit and
' Delete, editing a unit and writing the result back into its row, deleting a unit after a
' server-side activity check, creating a unit with its default contact and owner account,
' importing units, cycling the indicator toggle and opening a new violation. gCore.CurrentUnit is
' the shared state: selecting a row sets it, and the edit and new dialogs leave their result in it
' for these handlers to read once the dialog closes. bSuppressEvents is raised while rows are
' rewritten so that SelectionChanged updates CurrentUnit without raising UnitSelected or taking
' focus. It is cleared before the handler raises UnitSelected itself. Every handler is wrapped in
' MethodTimeLogger Enter, Fault and Log calls, and after Fault the exception is rethrown.
Imports System.Data.OleDb
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Grid
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports SharedObjects
Imports CaliberPrinting
Imports AlmeVo
Imports DevExpress.XtraEditors
Imports System.Runtime.CompilerServices
Imports DataCore

Partial Public Class frmUnitList
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' When mDontSelectUnit is set, the handler leaves even the button states untouched. Only the
    ''' first selected row is read, even when multi-select is on in data management mode, and
    ''' CurrentUnit is not changed while IsLoading is true.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            If mDontSelectUnit Then Exit Sub
            bbiView.Enabled = dgMain.SelectedRows.Count > 0
            ' Edit and Delete need a selection and a writable list, while View needs only a
            ' selection.
            bbiEdit.Enabled = dgMain.SelectedRows.Count > 0 And Not bReadOnly
            bbiDelete.Enabled = dgMain.SelectedRows.Count > 0 And Not bReadOnly
            If dgMain.SelectedRows.Count > 0 And IsLoading = False Then
                ' Each row's Tag holds its Unit object, and the other handlers rely on this too,
                ' so a row whose Tag is not a Unit makes this cast throw.
                gCore.CurrentUnit = CType(dgMain.SelectedRows(0).Tag, Unit)
                If bSuppressEvents = False Then
                    RaiseEvent UnitSelected()
                    Me.Focus()
                End If
            End If
            If bSuppressEvents = True Then
                Exit Sub
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' The edit dialog works on gCore.CurrentUnit, which the last selection set. After OK, this
    ''' handler copies the edited values into the same grid row instead of reloading the list.
    ''' </summary>
    Private Sub bbiEdit_Click(sender As Object, e As ItemClickEventArgs) Handles bbiEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgMain.SelectedRows.Count = 0 Then Exit Sub
            Dim DR As DataGridViewRow = dgMain.SelectedRows(0)
            fCus = New frmChangeUnitInformation(True)
            If fCus.ShowDialog() = DialogResult.OK Then
                ' When the dialog reports EventRaised, the row is left as it is and UnitSelected
                ' is not raised here.
                If fCus.EventRaised Then
                    Exit Sub
                End If
                bSuppressEvents = True
                ' The address cell is Address1 trimmed, then ", UnitNumber" only when the grid has
                ' no unit number column, then ", Address2" when Address2 is not blank. For
                ' example, "12 Oak St ", "4B" and "Rear" give "12 Oak St, 4B, Rear" without that
                ' column and "12 Oak St, Rear" with it.
                Dim strAddress As String = gCore.CurrentUnit.Address1.Trim
                If gCore.CurrentUnit.UnitNumber.Trim <> "" And dgMain.Columns.Contains(colUnitNumber) = False Then
                    strAddress &= ", " & gCore.CurrentUnit.UnitNumber
                End If
                If xNullFunctions.sNull(gCore.CurrentUnit.Address2, 0, True).Trim <> "" Then
                    strAddress &= ", " & xNullFunctions.sNull(gCore.CurrentUnit.Address2, 0, True).Trim
                End If
                ' Cells are written by column index, so the display order of the columns does not
                ' matter.
                dgMain.SetCellValue(DR, colLotNumber.Index, gCore.CurrentUnit.LotNumber)
                dgMain.SetCellValue(DR, colAddress.Index, strAddress)
                dgMain.SetCellValue(DR, colUnitNumber.Index, gCore.CurrentUnit.UnitNumber)
                dgMain.SetCellValue(DR, colBlock.Index, gCore.CurrentUnit.Block)
                dgMain.SetCellValue(DR, colFilingNumber.Index, gCore.CurrentUnit.FilingNumber)
                ' The Tag is replaced so that later selection, delete and update handlers read the
                ' edited object.
                DR.Tag = gCore.CurrentUnit
                bSuppressEvents = False
                RaiseEvent UnitSelected()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub bbiDelete_Click(sender As Object, e As ItemClickEventArgs) Handles bbiDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim strMessage As String = ""
            If dgMain.SelectedRows.Count = 0 Then Exit Sub
            Dim DR As DataGridViewRow = dgMain.SelectedRows(0)
            ' The Unit comes from the row Tag, not from gCore.CurrentUnit, so the unit deleted is
            ' always the one in the first selected row.
            Dim U As Unit = DR.Tag
            Dim strSQL As String = ""
            ' The activity check runs before the confirmation prompt. If it fails, its message is
            ' shown and deletion stops.
            strSQL = "EXEC [CheckForUnitAccountingActivity] " & xNullFunctions.iNull(U.UnitID, 1, True)
            Dim ds As New DataSet
            ' A failed query shows the returned message and stops before the user is asked to
            ' confirm.
            If Not DT.SelectFill(strSQL, "ACT", ds, strMessage) Then
                MsgBox(strMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            If MsgBox("Are you sure that you wish to permanently delete the selected item?", vbQuestion + vbYesNo, "Confirm") = vbNo Then
                Exit Sub
            End If
            ' The confirmation comes before this check, so the user may confirm and still be
            ' refused. Any activity row with a positive ARTS, Violations or Notes count blocks
            ' deletion, and null counts are read as 0.
            For Each DR2 As DataRow In ds.Tables("ACT").Rows
                If xNullFunctions.iNull(DR2("ARTS"), 0, True) > 0 Or xNullFunctions.iNull(DR2("Violations"), 0, True) > 0 Or xNullFunctions.iNull(DR2("Notes"), 0, True) > 0 Then
                    MsgBox("The selected unit has data associated with it and cannot be deleted.", vbInformation, gBrandName)
                    Exit Sub
                End If
            Next
            ' The row and the group's Units entry are removed only after a successful delete, and
            ' when U.Delete fails both are left in place.
            If U.Delete(strMessage) = False Then
                MsgBox(strMessage, vbExclamation, gBrandName)
            Else
                dgMain.RemoveRow(DR)
                gCore.CurrentGroup.Units.Remove(U)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' Runs when the edit dialog reports a saved change. The list is re-sorted, then scanned for
    ''' the row whose Unit has the same UnitID as CurrentUnit. CurrentUnit is then pointed at that
    ''' row's object, so the dialog and the listeners work with the instance held by the grid.
    ''' </summary>
    Private Sub fCus_UnitUpdated() Handles fCus.UnitUpdated
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Unit List", False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            SortUnits(sortCol, True)
            Dim I As Integer
            Dim U As Unit
            For I = 0 To dgMain.AllRows.Count - 1
                U = dgMain.AllRows(I).Tag
                If gCore.CurrentUnit.UnitID = U.UnitID Then
                    ' The dialog reloads its unit before CurrentUnit is swapped. If no row
                    ' matches, CurrentUnit stays as it was and UnitSelected is not raised.
                    If fCus IsNot Nothing Then fCus.ReloadUnit()
                    gCore.CurrentUnit = U
                    RaiseEvent UnitSelected()
                    Exit For
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub bbiNew_Click(sender As Object, e As ItemClickEventArgs) Handles bbiNew.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' This inner Try shows any error in a message box and swallows it, so the outer Fault
            ' logging sees only exceptions thrown from the inner Finally.
            Try
                Dim strSQL As String = ""
                fCus = New frmChangeUnitInformation
                ' Clearing the selection and CurrentUnit starts the dialog blank. After OK, the
                ' code expects the dialog to have left the new unit in gCore.CurrentUnit.
                dgMain.ClearSelection()
                gCore.CurrentUnit = Nothing
                If fCus.ShowDialog() = DialogResult.OK Then
                    bSuppressEvents = True
                    Cursor = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor appear before the series of saves.
                    Application.DoEvents()
                    Dim DR As New ControlsLib.DJDataGridViewRow
                    Dim strAddress As String = gCore.CurrentUnit.Address1.Trim
                    DR.Tag = gCore.CurrentUnit
                    If gCore.CurrentUnit.UnitNumber.Trim <> "" And dgMain.Columns.Contains(colUnitNumber) = False Then
                        strAddress &= ", " & gCore.CurrentUnit.UnitNumber
                    End If
                    If xNullFunctions.sNull(gCore.CurrentUnit.Address2, 0, True).Trim <> "" Then
                        strAddress &= ", " & xNullFunctions.sNull(gCore.CurrentUnit.Address2, 0, True).Trim
                    End If
                    ' The cell values follow the grid's column order: lot, address, unit number,
                    ' block and filing number. The address is built by the same rule as in the
                    ' edit handler.
                    DR.CreateCells(dgMain, New Object() {gCore.CurrentUnit.LotNumber, strAddress, gCore.CurrentUnit.UnitNumber, gCore.CurrentUnit.Block, gCore.CurrentUnit.FilingNumber})
                    Dim C As Client
                    C = gCore.CurrentClient
                    Dim strMessage As String = ""
                    ' The default contact copies the unit's address and is marked SameAsUnit. If
                    ' it fails to save, the unit the dialog created still exists, but no contact
                    ' or account is made for it.
                    Dim Contact As New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr))
                    Contact.SameAsUnit = True
                    Contact.UnitNumber = gCore.CurrentUnit.UnitNumber
                    Contact.Address1 = gCore.CurrentUnit.Address1
                    Contact.Address2 = gCore.CurrentUnit.Address2
                    Contact.City = gCore.CurrentUnit.City
                    Contact.State = gCore.CurrentUnit.State
                    Contact.ZipCode = gCore.CurrentUnit.Zip
                    Contact.Country = gCore.CurrentUnit.Country
                    If Contact.Save(strMessage) = False Then
                        ' Each failure path resets the cursor before its message box, so the box
                        ' is not shown under a wait cursor.
                        Cursor = Cursors.Default
                        Application.DoEvents()
                        MsgBox(strMessage, vbExclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    ' The mailing matrices are set up from the contact's ID, so this runs only
                    ' after Contact.Save has assigned that ID.
                    strSQL = "EXEC [SetInitialMailingMatricesForUnitContact] " & xNullFunctions.iNull(Contact.ContactID, 1, True)
                    DT.ExecuteSQL(strSQL, strMessage, Nothing)
                    ' The new unit is added to both gCore.Units and the current group's AllUnits
                    ' before any account work, so it stays in both even if a later save fails.
                    gCore.Units.Add(gCore.CurrentUnit)
                    gCore.CurrentGroup.AllUnits.Add(gCore.CurrentUnit)
                    Dim bSkip As Boolean = False
                    ' In rental owner or renter mode, no owner account is created and no account
                    ' dialog is opened.
                    If mRentalOwner Or mRenter Then bSkip = True
                    If bSkip = False Then
                        ' A current owner account is built from the client's ARBasis and ClientID
                        ' and the current group, starting today.
                        Dim UA As New UnitAccount
                        UA.AccountType = UnitAccount.AccountTypes.CurrentOwner
                        UA.ARBasis = C.ARBasis
                        UA.ClientID = C.ClientID
                        UA.GroupID = gCore.CurrentGroup.ID
                        UA.IsCurrent = True
                        UA.PrimaryContact = Contact
                        UA.StartDate = Date.Today
                        UA.UnitID = gCore.CurrentUnit.UnitID
                        If UA.Save(strMessage) = False Then
                            Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(strMessage, vbExclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If
                        ' The account contact links the new contact to the new account as primary,
                        ' owner, occupant and primary occupant, and it needs UA to have been saved
                        ' first.
                        Dim UAC As New UnitAccountContact
                        UAC.Contact = Contact
                        UAC.IsPrimary = True
                        UAC.IsOwner = True
                        UAC.IsOccupant = True
                        UAC.IsPrimaryOccupant = True
                        UAC.UnitAccount = UA
                        If UAC.Save(strMessage) = False Then
                            Cursor = Cursors.Default
                            Application.DoEvents()
                            MsgBox(strMessage, vbExclamation, AlmeVo.Globals.gBrandName)
                            Exit Sub
                        End If

                        ' The account is reloaded from the server. If several rows come back the
                        ' last one wins, and if the fill fails the locally built UA is kept.
                        strSQL = "EXEC LoadUnitAccount " & xNullFunctions.iNull(UA.ID, 1, True)

                        Dim ds As New DataSet
                        strMessage = ""
                        If DT.SelectFill(strSQL, "A", ds, strMessage) Then
                            For Each DR2 As DataRow In ds.Tables("A").Rows
                                UA = New UnitAccount(DR2, False)
                            Next
                        End If
                        ' The reloaded account is built from a data row, so the contact object is
                        ' attached to it again.
                        UA.PrimaryContact = Contact
                        ' In this branch mRentalOwner and mRenter are both False, so the nested
                        ' IIf always passes False.
                        Dim fuad As New frmDXUnitAccountEntry(UA, True, True, True, False, IIf(mRentalOwner, True, IIf(mRenter, True, False)), True)
                        fuad.IsNewlyCreatedContactFromUnitList = True
                        fuad.ForceMM = True
                        UA.LoadPrimaryContact("")
                        fuad.AddressSameAsUnit = True
                        fuad.IsEntity = False
                        fuad.IsPerson = True
                        Cursor = Cursors.Default
                        Application.DoEvents()
                        fuad.ShowDialog()
                        If fuad IsNot Nothing Then
                            fuad.Dispose()
                            fuad = Nothing
                            GCwrap.Collect()
                            GCwrap.WaitForPendingFinalizers()
                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                ' This Finally runs on every exit, including the early Exit Subs after failed
                ' saves, so suppression is lifted and the cursor restored in every case.
                bSuppressEvents = False
                Cursor = Cursors.Default
                Application.DoEvents()
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' Data management mode only switches multi-select. The other handlers still act on the first
    ''' selected row only.
    ''' </summary>
    Private Sub bbiDataManagementMode_Click(sender As Object, e As ItemClickEventArgs) Handles bbiDataManagementMode.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            If bbiDataManagementMode.Down Then
                dgMain.MultiSelect = True
            Else
                dgMain.MultiSelect = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' The user chooses between the rTops import and the spreadsheet mapper. Cancelling the
    ''' chooser, or an import that does not report completion, skips the follow-up steps.
    ''' </summary>
    Private Sub bbiImport_Click(sender As Object, e As ItemClickEventArgs) Handles bbiImport.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim Fsi As New frmSelectImportType

            Dim bImportComplete As Boolean = False
            If Fsi.ShowDialog() = DialogResult.OK Then
                If Fsi.rTops.Checked Then
                    If ImportTopsUnitsAndContacts() Then
                        bImportComplete = True
                    End If
                ElseIf Fsi.rSpreadsheet.Checked Then
                    Dim fDm As New DataImport.frmDataMapperStandard(gCore, DataImport.Globals.ImportTypes.OwnerLot, gCore.CurrentGroup.ClientID, gCore.CurrentGroup.ID)
                    fDm.ShowDialog()
                    If fDm.OwnerLotImportHasBeenRun Then
                        bImportComplete = True
                    End If
                    fDm.Dispose()
                End If
            End If
            Fsi.Dispose()
            ' After a completed import, account numbers are generated, display names are updated,
            ' the tree is refreshed and the list is re-sorted, in that order.
            If bImportComplete Then
                RunGenerateAccountNumbers("Import")
                UpdateDisplayNames()
                Globals.fMain.uAdmin.fTV.ForceRefresh()
                SortUnits(sortCol, True)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' The toggle cycles through states 0 to 5 and wraps from 5 to 0. Outside UnitListOnly mode,
    ''' state 2 is skipped, so 0 goes to 1, then 3, 4, 5 and back to 0. In UnitListOnly mode all six
    ''' states are visited.
    ''' </summary>
    Private Sub tsbIndicator_Click(sender As Object, e As ItemClickEventArgs) Handles bbiToggle.ItemClick
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            If mToggleState = CType(5, Enums.ToggleStates) Then
                mToggleState = CType(0, Enums.ToggleStates)
            ElseIf mToggleState = CType(1, Enums.ToggleStates) _
                And mMode <> Enums.PlatMapModes.UnitListOnly Then
                mToggleState = CType(3, Enums.ToggleStates)
            Else
                mToggleState += 1
            End If
            ' The glyph is picked by the state's numeric value, so ImageList1 needs an image at
            ' each index from 0 to 5.
            bbiToggle.Glyph = ImageList1.Images(CInt(mToggleState))
            RepaintUnitList()
            RaiseEvent ToggleStateChanged(mToggleState)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' Needs gCore.CurrentUnit to be set. The violation form gets the unit's account, the group
    ''' looked up by the unit's GroupID and the full client, and it is shown modeless.
    ''' </summary>
    Private Sub NewViolationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewViolationToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Unit List", New Object() {sender, e}, False)
        Dim _sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim UA As UnitAccount = Nothing
            UA = GetUnitAccountFromUnitID(gCore.CurrentUnit.UnitID)
            ' GetUnitAccountFromUnitID returns Nothing when no account is found, and the message
            ' tells the user to create a current owner account first.
            If UA IsNot Nothing Then
                Dim fViol As New frmViolation With {.Unit = gCore.CurrentUnit, .UnitAccountID = UA.ID, .Group = gCore.GetObjectFromID(Core.MainObjectTypes.Group, gCore.CurrentUnit.GroupID), .Client = gCore.CurrentClientFull}
                fViol.Show()
            Else
                MsgBox("There was an error when attempting to generate a new violation for this unit.  This is most likely the result of there being no CURRENT owner account record.  Please create a current owner account for this unit and then try again.", vbExclamation, "New Violation Error")
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            _sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _sw.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

End Class
