' Shows the current client's assets split across four grids, one per primary asset type (banking,
' billable, materials and supplies, reserves), and lets the user add, edit, view and delete them
' through a modal asset entry dialog. LoadForm pulls every asset from a stored procedure and
' routes each one through BuildDGR into the grid for its type. It then hides empty columns and
' applies the user's role. Toolbar and grid events pick the grid for the selected tab, open the
' dialog, and feed the assets it returns back through BuildDGR, so grids change in place without a
' reload. Each grid row carries its Asset object in Tag, which edit, view and delete read back.
Imports System.Reflection
Imports AlmeVo.Enums
Imports ControlsLib
Imports Common_Objects
Imports LoggingService

''' <summary>
''' LoadForm has to run before the form is useful: until then bReadOnly stays False and no asset
''' rows have been added by this class.
''' </summary>
Public Class frmReserveAssetManagement : Inherits ToolboxBase
    ''' <summary>
    ''' Set by LoadPermissions from the user's role. EnableDisableButtons combines it with the
    ''' current selection so Edit and Delete stay off for read-only users, while View ignores it.
    ''' </summary>
    Dim bReadOnly As Boolean = False

    ''' <summary>
    ''' Returns False without touching the grids when the stored procedure call fails. It also
    ''' returns False part-way through if a row fails to build; earlier rows then stay in the grids
    ''' and the error text is dropped. Exceptions are logged and rethrown rather than turned into
    ''' False.
    ''' </summary>
    Public Function LoadForm() As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet
            Dim arParams As New ArrayList
            Dim erMsg As String = ""

            ' The client ID is the only parameter. The ArrayList is cast to a typed OleDbParameter
            ' array because ToArray with a type returns a plain Array.
            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.gCore.CurrentClient.ClientID, "@ClientID", ParameterDirection.Input, 0))
            If Not Globals.DT.ExecuteSPFill("[LoadAssets]", CType(arParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "Assets", ds, erMsg) Then
                Return False
            Else
                ' All four grids are cleared before filling, so calling LoadForm again reloads
                ' instead of duplicating rows.
                dgBankingAssets.ClearDG()
                dgBillableAssets.ClearDG()
                dgMaterialAssets.ClearDG()
                dgReserves.ClearDG()
                For Each dRow As DataRow In ds.Tables("Assets").Rows
                    ' BuildDGR picks the grid from each asset's primary type, so the order of rows
                    ' in the result set becomes the order within each grid.
                    Dim ast As Asset = New Asset(dRow)
                    If Not BuildDGR(ast, erMsg) Then
                        Return False
                    End If
                Next
                ' Column visibility is decided from the cell values, so it can only run once every
                ' row is in place.
                ReconcileHiddenColumns()
                ' Runs last so that bReadOnly is set before any later selection change reads it
                ' through EnableDisableButtons.
                LoadPermissions()
                Return True
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            ' Finally runs on every exit, including the Return False paths, so elapsed time is
            ' logged for failed loads as well.
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Function

    ''' <summary>
    ''' Creates one row for the asset in the grid matching its PrimaryAssetType, tags the row with
    ''' the asset and fills its cells. An Index of -1 (the default) appends; any other value inserts
    ''' at that position, which UpdateDGAfterEdit uses to put an edited asset where its old row was.
    ''' Exceptions while building are caught into erMsg and reported as False. An asset whose type
    ''' matches no case adds no row and still returns True.
    ''' </summary>
    Private Function BuildDGR(ByRef asst As Asset, ByRef erMsg As String, Optional Index As Integer = -1) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {asst, erMsg, Index}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                Dim dgr As DJDataGridViewRow = New DJDataGridViewRow
                ' Keeping the Asset in Tag lets edit, view and delete recover it from the selected
                ' row without another lookup.
                dgr.Tag = asst
                Dim al As New ArrayList

                ' CreateCells assigns values to columns by position, so the number and order of
                ' values in each case must match the target grid's columns. Adding a column to a
                ' grid means adding a value here at the same position.
                Select Case asst.PrimaryAssetType
                    Case AssetPrimaryTypes.Banking
                        al.Add(asst.AssetName)
                        al.Add(asst.AssetTypeDisplayName)
                        al.Add(asst.Description)
                        al.Add(asst.GLAccountDisplayName)
                        ' Dates are written as short date strings, so these cells always hold text
                        ' and HideUnusedRows never hides these columns while the grid has rows.
                        al.Add(asst.BankingBeginDate.ToShortDateString)
                        al.Add(asst.BankingMatureDate.ToShortDateString)
                        al.Add(asst.BankingInterestRateDisplay)
                        al.Add(asst.Notes)
                        dgr.CreateCells(dgBankingAssets, al.ToArray)
                        If Index > -1 Then
                            dgBankingAssets.Rows.Insert(Index, dgr)
                        Else
                            dgBankingAssets.Rows.Add(dgr)
                        End If
                    Case AssetPrimaryTypes.Billable
                        al.Add(asst.AssetName)
                        al.Add(asst.AssetTypeDisplayName)
                        al.Add(asst.Description)
                        al.Add(asst.BillableLinkToUnitDisplay)
                        al.Add(FormatCurrency(asst.BillableAmountToBill, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                        al.Add(asst.Notes)
                        dgr.CreateCells(dgBillableAssets, al.ToArray)
                        If Index > -1 Then
                            dgBillableAssets.Rows.Insert(Index, dgr)
                        Else
                            dgBillableAssets.Rows.Add(dgr)
                        End If
                    Case AssetPrimaryTypes.MaterialsAndSupplies
                        al.Add(asst.AssetName)
                        al.Add(asst.AssetTypeDisplayName)
                        ' Quantity goes in as its raw value, unlike the dates and amounts in the
                        ' other cases, which are turned into strings first.
                        al.Add(asst.MaterialQuantity)
                        al.Add(asst.Description)
                        al.Add(asst.Notes)
                        dgr.CreateCells(dgMaterialAssets, al.ToArray)
                        If Index > -1 Then
                            dgMaterialAssets.Rows.Insert(Index, dgr)
                        Else
                            dgMaterialAssets.Rows.Add(dgr)
                        End If
                    Case AssetPrimaryTypes.Reserves
                        al.Add(asst.AssetName)
                        al.Add(asst.AssetTypeDisplayName)
                        al.Add(asst.Description)
                        al.Add(asst.ReserveAllocationString)
                        al.Add(asst.ReserveExpiration.ToShortDateString)
                        al.Add(asst.ReserveLifespan)
                        al.Add(asst.ReserveRemainingTime)
                        al.Add(FormatCurrency(asst.ReserveReplacementCost, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
                        al.Add(asst.Notes)
                        dgr.CreateCells(dgReserves, al.ToArray)
                        If Index > -1 Then
                            dgReserves.Rows.Insert(Index, dgr)
                        Else
                            dgReserves.Rows.Add(dgr)
                        End If
                End Select
            Catch ex As Exception
                ' Build failures become a message for the caller rather than an exception, so
                ' UpdateDGAfterNew and UpdateDGAfterEdit can stop and show it. Only exceptions
                ' outside this inner block reach the logger.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Function

    ''' <summary>
    ''' Derives bReadOnly from the "Manage Reserves/Assets" role property and, when read-only,
    ''' switches off New, Edit and Delete. Nothing else in this class turns tsbNew back on. Edit and
    ''' Delete are recomputed on every selection or tab change by EnableDisableButtons, using the
    ''' same flag.
    ''' </summary>
    Private Sub LoadPermissions()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Reserves/Assets") Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If

            If bReadOnly Then
                tsbNew.Enabled = False
                tsbDelete.Enabled = False
                tsbEdit.Enabled = False
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Opens an empty entry dialog for the type of the selected tab and, on OK, adds the assets the
    ''' dialog reports in NewAndChanged. Each case compares the selected index with that page's
    ''' current position, so the mapping follows the tabs even if their order changes.
    ''' </summary>
    Private Sub tsbNew_Click(sender As Object, e As EventArgs) Handles tsbNew.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fa As frmAssetEntry
            Dim dgTarget As DJDataGridView = Nothing

            Select Case tcPages.SelectedIndex
                Case tcPages.TabPages.IndexOf(tpBanking)
                    fa = New frmAssetEntry(AssetPrimaryTypes.Banking, Globals.gCore.CurrentClient.ClientID, Nothing, False)
                    dgTarget = dgBankingAssets
                Case tcPages.TabPages.IndexOf(tpBillable)
                    fa = New frmAssetEntry(AssetPrimaryTypes.Billable, Globals.gCore.CurrentClient.ClientID, Nothing, False)
                    dgTarget = dgBillableAssets
                Case tcPages.TabPages.IndexOf(tpMaterialAssets)
                    fa = New frmAssetEntry(AssetPrimaryTypes.MaterialsAndSupplies, Globals.gCore.CurrentClient.ClientID, Nothing, False)
                    dgTarget = dgMaterialAssets
                Case tcPages.TabPages.IndexOf(tpReserves)
                    fa = New frmAssetEntry(AssetPrimaryTypes.Reserves, Globals.gCore.CurrentClient.ClientID, Nothing, False)
                    dgTarget = dgReserves
                ' With no known tab selected the dialog still opens as banking, but dgTarget stays
                ' Nothing. Anything saved there is not added to a grid until the next LoadForm.
                Case Else
                    fa = New frmAssetEntry(AssetPrimaryTypes.Banking, Globals.gCore.CurrentClient.ClientID, Nothing, False)
            End Select

            If fa.ShowDialog = DialogResult.OK Then
                If dgTarget IsNot Nothing Then
                    ' Only OK triggers the refresh; any other dialog result leaves the grid as it
                    ' is.
                    UpdateDGAfterNew(dgTarget, fa.NewAndChanged)
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entry dialog on the asset tagged on the first selected row of the current tab's
    ''' grid, then swaps that row for the returned assets. Nothing happens when no row is selected.
    ''' ShowDialog &lt;&gt; 0 compares with DialogResult.None, so any result the dialog closes with,
    ''' Cancel included, passes NewAndChanged to UpdateDGAfterEdit.
    ''' </summary>
    Private Sub tsbEdit_Click(sender As Object, e As EventArgs) Handles tsbEdit.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If tcPages.SelectedTab Is tpBanking Then
                If dgBankingAssets.SelectedRows.Count <> 0 Then
                    ' With several rows selected, only the first entry of SelectedRows is edited.
                    Dim asst As Asset = CType(dgBankingAssets.SelectedRows(0).Tag, Asset)
                    Dim fa As frmAssetEntry = New frmAssetEntry(AssetPrimaryTypes.Banking, Globals.gCore.CurrentClient.ClientID, asst, False)
                    If fa.ShowDialog <> 0 Then
                        Dim newAndChanged As ArrayList = fa.NewAndChanged
                        UpdateDGAfterEdit(dgBankingAssets, newAndChanged)
                    End If
                End If
            Else
                If tcPages.SelectedTab Is tpBillable Then
                    If dgBillableAssets.SelectedRows.Count <> 0 Then
                        Dim asst As Asset = CType(dgBillableAssets.SelectedRows(0).Tag, Asset)
                        Dim fa As frmAssetEntry = New frmAssetEntry(AssetPrimaryTypes.Billable, Globals.gCore.CurrentClient.ClientID, asst, False)
                        If fa.ShowDialog <> 0 Then
                            Dim newAndChanged As ArrayList = fa.NewAndChanged
                            UpdateDGAfterEdit(dgBillableAssets, newAndChanged)
                        End If
                    End If
                Else
                    If tcPages.SelectedTab Is tpMaterialAssets Then
                        If dgMaterialAssets.SelectedRows.Count <> 0 Then
                            Dim asst As Asset = CType(dgMaterialAssets.SelectedRows(0).Tag, Asset)
                            Dim fa As frmAssetEntry = New frmAssetEntry(AssetPrimaryTypes.MaterialsAndSupplies, Globals.gCore.CurrentClient.ClientID, asst, False)
                            If fa.ShowDialog <> 0 Then
                                Dim newAndChanged As ArrayList = fa.NewAndChanged
                                UpdateDGAfterEdit(dgMaterialAssets, newAndChanged)
                            End If
                        End If
                    Else
                        If tcPages.SelectedTab Is tpReserves Then
                            If dgReserves.SelectedRows.Count <> 0 Then
                                Dim asst As Asset = CType(dgReserves.SelectedRows(0).Tag, Asset)
                                Dim fa As frmAssetEntry = New frmAssetEntry(AssetPrimaryTypes.Reserves, Globals.gCore.CurrentClient.ClientID, asst, False)
                                If fa.ShowDialog <> 0 Then
                                    Dim newAndChanged As ArrayList = fa.NewAndChanged
                                    UpdateDGAfterEdit(dgReserves, newAndChanged)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Hands the current tab's grid to DeleteItem; a tab other than the four known pages does
    ''' nothing.
    ''' </summary>
    Private Sub tsbDelete_Click(sender As Object, e As EventArgs) Handles tsbDelete.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If tcPages.SelectedTab Is tpBanking Then
                DeleteItem(dgBankingAssets)
            Else
                If tcPages.SelectedTab Is tpBillable Then
                    DeleteItem(dgBillableAssets)
                Else
                    If tcPages.SelectedTab Is tpMaterialAssets Then
                        DeleteItem(dgMaterialAssets)
                    Else
                        If tcPages.SelectedTab Is tpReserves Then
                            DeleteItem(dgReserves)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes by flagging the asset and saving it, and removes the row only after Save succeeds.
    ''' On failure the flag goes back to False so the in-memory Asset matches what was stored, and
    ''' the error is shown. HideUnusedRows runs after a successful delete and also when the user
    ''' answers No, so a column emptied by the removal disappears.
    ''' </summary>
    Private Sub DeleteItem(dg As DJDataGridView)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim asst As Asset
            Dim erMsg As String = ""

            ' With nothing selected, the method returns before the prompt and leaves the grid and
            ' its columns unchanged.
            If dg.SelectedRows.Count = 0 Then
                Return
            End If
            asst = CType(dg.SelectedRows(0).Tag, Asset)

            If MsgBox("Are you sure you want to delete the selected item?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
                asst.IsDeleted = True
                If Not asst.Save(erMsg) Then
                    asst.IsDeleted = False
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return
                Else
                    dg.Rows.Remove(dg.SelectedRows(0))
                End If
            End If
            HideUnusedRows(dg)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the selected row with the assets the dialog returned, keeping the first one in the
    ''' old row's position. Example: the selected row is at index 3. The first asset is inserted at
    ''' 3, which pushes the old row to 4; the old row is then removed by reference, so the new row
    ''' lands at 3. A second asset gets Index -1 and is appended at the end. This needs a selected
    ''' row in dg1, which tsbEdit_Click checks before calling. An empty list leaves the old row
    ''' untouched.
    ''' </summary>
    Private Sub UpdateDGAfterEdit(dg1 As DJDataGridView, ar As ArrayList)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {dg1, ar}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim erMsg As String = ""
            Dim Index As Integer = dg1.Rows.IndexOf(dg1.SelectedRows(0))
            ' The old row is captured by reference before any insert, because inserting shifts
            ' indices; removing by reference finds it wherever it has moved.
            Dim firstDGR As DJDataGridViewRow = CType(dg1.SelectedRows(0), DJDataGridViewRow)
            Dim FirstRun As Integer = 0

            For Each itm As Asset In ar
                Dim dgr As New DJDataGridViewRow
                ' From the second asset on, Index is forced to -1 so later assets append instead
                ' of all landing at the old position.
                If FirstRun > 0 Then Index = -1
                ' BuildDGR chooses the grid from the asset's own type, not from dg1. dg1 only
                ' serves to locate the old row and to refresh columns.
                If Not BuildDGR(itm, erMsg, Index) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    ' If the first build fails, the old row stays in place. If a later one fails,
                    ' the earlier replacements stay and HideUnusedRows is skipped.
                    Exit Sub
                Else
                    If FirstRun = 0 Then
                        dg1.Rows.Remove(firstDGR)
                    End If
                End If
                FirstRun += 1
            Next
            HideUnusedRows(dg1)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Appends a row for every returned asset. As with edits, BuildDGR sends each asset to the grid
    ''' for its own type, and dg1 is used only for the column refresh. It stops at the first asset
    ''' that fails to build, keeping rows already added and skipping the column refresh.
    ''' </summary>
    Private Sub UpdateDGAfterNew(dg1 As DJDataGridView, ar As ArrayList)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {dg1, ar}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim erMsg As String = ""

            For Each itm As Asset In ar
                Dim dgr As New DJDataGridViewRow
                If Not BuildDGR(itm, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            Next
            HideUnusedRows(dg1)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Stretches the tab control to the form's full width and to the height left under the
    ''' toolstrip. For example, a 600-pixel form with a 25-pixel toolstrip gives a 575-pixel tab
    ''' control. Only Width and Height change; the tab control's location is left as it is.
    ''' </summary>
    Private Sub frmReserveAssetManagement_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            tcPages.Width = Me.Width
            tcPages.Height = Me.Height - ToolStrip1.Height
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all four grids. RowIndex -1 is the column header, so header double-clicks
    ''' are ignored. A double-click on a data row reuses the Edit button's logic, which acts on the
    ''' current tab's grid.
    ''' </summary>
    Private Sub dgBankingAssets_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgBankingAssets.CellDoubleClick,
                                                                                                dgBillableAssets.CellDoubleClick,
                                                                                                dgMaterialAssets.CellDoubleClick,
                                                                                                dgReserves.CellDoubleClick
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If e.RowIndex > -1 Then
                tsbEdit.PerformClick()
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Shared by all four grids so the toolbar follows any selection change. EnableDisableButtons
    ''' itself looks only at the grid on the current tab.
    ''' </summary>
    Private Sub dgBankingAssets_SelectionChanged(sender As Object, e As EventArgs) Handles dgBankingAssets.SelectionChanged,
                                                                                           dgBillableAssets.SelectionChanged,
                                                                                           dgMaterialAssets.SelectionChanged,
                                                                                           dgReserves.SelectionChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            EnableDisableButtons()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Edit and Delete need a selected row on the current tab's grid and bReadOnly False. View
    ''' needs only the selection, so read-only users can still open an asset to look at it. With an
    ''' unknown tab selected, all three end up disabled.
    ''' </summary>
    Private Sub EnableDisableButtons()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim bEnable As Boolean = False

            If tcPages.SelectedTab Is tpBanking Then
                If dgBankingAssets.SelectedRows.Count > 0 Then
                    bEnable = True
                End If
            Else
                If tcPages.SelectedTab Is tpBillable Then
                    If dgBillableAssets.SelectedRows.Count > 0 Then
                        bEnable = True
                    End If
                Else
                    If tcPages.SelectedTab Is tpMaterialAssets Then
                        If dgMaterialAssets.SelectedRows.Count > 0 Then
                            bEnable = True
                        End If
                    Else
                        If tcPages.SelectedTab Is tpReserves Then
                            If dgReserves.SelectedRows.Count > 0 Then
                                bEnable = True
                            End If
                        End If
                    End If
                End If
            End If

            tsbEdit.Enabled = bEnable And Not bReadOnly
            tsbDelete.Enabled = bEnable And Not bReadOnly
            tsbView.Enabled = bEnable
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' SetProperties is reapplied to every grid on each tab change. The buttons are then recomputed
    ''' because the grid they depend on has just changed.
    ''' </summary>
    Private Sub tcPages_SelectionChanged(sender As Object, e As EventArgs) Handles tcPages.SelectedIndexChanged
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            dgBankingAssets.SetProperties()
            dgBillableAssets.SetProperties()
            dgMaterialAssets.SetProperties()
            dgReserves.SetProperties()
            EnableDisableButtons()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Runs the column check on all four grids. LoadForm calls it once after the full fill, while
    ''' the new, edit and delete paths refresh only the grid they pass in.
    ''' </summary>
    Private Sub ReconcileHiddenColumns()
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            HideUnusedRows(dgBankingAssets)
            HideUnusedRows(dgBillableAssets)
            HideUnusedRows(dgMaterialAssets)
            HideUnusedRows(dgReserves)
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Works on columns: it hides every column with no non-empty cell text in any row and always
    ''' keeps the last column visible. The first pass hides all but the last column; the second pass
    ''' shows a hidden column again as soon as one row has text in it. Example: if every banking row
    ''' has an empty Description, that column stays hidden, while the date columns always show. An
    ''' empty grid shows only its last column.
    ''' </summary>
    Private Sub HideUnusedRows(dg As DJDataGridView)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {dg}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            dg.SuspendLayout()

            For Each dgc As DataGridViewColumn In dg.Columns
                ' Comparing Index with Count - 1 keeps the final column visible, so a grid never
                ' ends up with no visible column.
                If dgc.Index <> (dg.Columns.Count - 1) Then
                    dgc.Visible = False
                Else
                    dgc.Visible = True
                End If
            Next

            For Each dgc As DataGridViewColumn In dg.Columns
                If dgc.Visible = False Then
                    For Each dgr As DJDataGridViewRow In dg.Rows
                        ' The inner loop keeps scanning after a match; setting Visible again has
                        ' no further effect.
                        If dgr.Cells(dgc.Index).Value.ToString <> "" Then
                            dgc.Visible = True
                        End If
                    Next
                End If
            Next

            ' Layout was suspended so the many Visible changes are laid out once here. DoEvents
            ' then lets pending messages run so the grid redraws before control returns.
            dg.ResumeLayout()
            Application.DoEvents()
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    Private Sub tsbImport_Click(sender As Object, e As EventArgs)
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the entry dialog for the selected asset with a final argument of True, the one
    ''' difference from tsbEdit_Click. It ignores the dialog's result, so the grid is never
    ''' refreshed from here. Read-only users can reach this, since EnableDisableButtons enables View
    ''' on selection alone.
    ''' </summary>
    Private Sub tsbView_Click(sender As Object, e As EventArgs) Handles tsbView.Click
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Client Dashboard.Reserve-Asset Management", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If tcPages.SelectedTab Is tpBanking Then
                If dgBankingAssets.SelectedRows.Count <> 0 Then
                    Dim asst As Asset = CType(dgBankingAssets.SelectedRows(0).Tag, Asset)
                    Dim fa As frmAssetEntry = New frmAssetEntry(AssetPrimaryTypes.Banking, Globals.gCore.CurrentClient.ClientID, asst, True)
                    fa.ShowDialog()
                End If
            Else
                If tcPages.SelectedTab Is tpBillable Then
                    If dgBillableAssets.SelectedRows.Count <> 0 Then
                        Dim asst As Asset = CType(dgBillableAssets.SelectedRows(0).Tag, Asset)
                        Dim fa As frmAssetEntry = New frmAssetEntry(AssetPrimaryTypes.Billable, Globals.gCore.CurrentClient.ClientID, asst, True)
                        fa.ShowDialog()
                    End If
                Else
                    If tcPages.SelectedTab Is tpMaterialAssets Then
                        If dgMaterialAssets.SelectedRows.Count <> 0 Then
                            Dim asst As Asset = CType(dgMaterialAssets.SelectedRows(0).Tag, Asset)
                            Dim fa As frmAssetEntry = New frmAssetEntry(AssetPrimaryTypes.MaterialsAndSupplies, Globals.gCore.CurrentClient.ClientID, asst, True)
                            fa.ShowDialog()
                        End If
                    Else
                        If tcPages.SelectedTab Is tpReserves Then
                            If dgReserves.SelectedRows.Count <> 0 Then
                                Dim asst As Asset = CType(dgReserves.SelectedRows(0).Tag, Asset)
                                Dim fa As frmAssetEntry = New frmAssetEntry(AssetPrimaryTypes.Reserves, Globals.gCore.CurrentClient.ClientID, asst, True)
                                fa.ShowDialog()
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Client Dashboard.Reserve-Asset Management")
        End Try
    End Sub
End Class
