' Handles the toolbar actions for a maintenance problem's time-and-materials list: adding a labor
' entry, adding a material entry, editing the selected entry and deleting it. Each add or edit
' opens a modal dialog, frmMCTime for time or frmMCMaterials for parts. On OK, the handler copies
' the dialog's controls field by field into a TimeMaterialEntry, saves it and rebuilds the grid
' through LoadTimeMaterialsEntries. Entries are tied to curProblem through its ProblemID, so new
' entries require a saved problem. Every handler records entry, elapsed time and faults with the
' same logger, and rethrows any exception after logging it.
Imports Caliber.Extensions
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraTreeList
Imports System.Reflection
Imports Common_Objects
Imports APClasses
Imports AlmeVo

Partial Public Class frmProblem
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Time and Materials"
    ''' <summary>
    ''' Builds a new labor entry from a blank frmMCTime dialog and attaches it to the current
    ''' problem.
    ''' </summary>
    Private Sub tsbTMNewTime_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbTMNewTime.ItemClick
        ' The stopwatch result is logged in the Finally block, so duration is recorded even when
        ' an Exit Sub inside the Try leaves early.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Without a problem nothing happens. A ProblemID of zero or less means the problem has
            ' not been saved yet, so there is no ID to link the entry to.
            If curProblem IsNot Nothing Then
                If curProblem.ProblemID <= 0 Then
                    MsgBox("This maintenance issue must be saved prior to entering maintenance company items.", vbOKOnly + vbInformation, gBrandName)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            ' VendorID stays 0 when no vendor is chosen. The dialog receives Nothing as its entry,
            ' so it opens empty.
            Dim VendorID As Integer = 0

            If cboVendors.SelectedItem IsNot Nothing Then
                VendorID = DirectCast(cboVendors.SelectedItem, Vendor).VendorID
            End If

            Dim frm As New frmMCTime(VendorID, Nothing)
            Dim MLocID As Integer = 0

            ' The location combo can hold items that are not TaxType; for those, MLocID remains 0
            ' when handed to the dialog.
            If cboLocations.SelectedItem IsNot Nothing AndAlso TypeOf cboLocations.SelectedItem Is TaxType Then
                MLocID = DirectCast(cboLocations.SelectedItem, TaxType).MLocID
            End If

            frm.MLocID = MLocID

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The dialog's controls are read here, before it is disposed further down.
                Dim NewTime As New TimeMaterialEntry
                With NewTime
                    Dim ErrMsg As String = ""

                    ' With no category selected, the entry stores an empty category name and
                    ' CategoryID 0.
                    If frm.cboCategories.SelectedItem IsNot Nothing Then
                        .Category = DirectCast(frm.cboCategories.SelectedItem, MaintenanceCategory).Category
                        .CategoryID = DirectCast(frm.cboCategories.SelectedItem, MaintenanceCategory).CategoryID
                    Else
                        .Category = ""
                        .CategoryID = 0
                    End If
                    .Date = frm.dpDate.Value
                    .Description = frm.txtDescription.Text
                    .Location = ""
                    ' A vendor contact supplies both the name and its VContactID as RefID. Any
                    ' other item is stored by its text with RefID 0.
                    If TypeOf frm.cboEmployees.SelectedItem Is MaintenanceCompanyVendorContact Then
                        .Name = DirectCast(frm.cboEmployees.SelectedItem, MaintenanceCompanyVendorContact).Name
                        .RefID = DirectCast(frm.cboEmployees.SelectedItem, MaintenanceCompanyVendorContact).VContactID
                    Else
                        .Name = frm.cboEmployees.SelectedItem.ToString
                        .RefID = 0
                    End If
                    .PartNumber = frm.txtCode.Text
                    .ProblemID = curProblem.ProblemID
                    ' decNull turns the text boxes into decimals: Quantity holds hours and
                    ' UnitCost the rate. For example, hours 2.5, rate 40 and cost 100 store
                    ' Quantity 2.5, UnitCost 40 and TotalCost 100; the total is taken from the
                    ' dialog, not computed here.
                    .Quantity = xNullFunctions.decNull(frm.txtHours.Text)
                    ' Time entries are stored untaxed, with an empty Location and a fixed Time
                    ' type.
                    .SalesTax = False
                    .TotalCost = xNullFunctions.decNull(frm.txtCost.Text)
                    .Type = TimeMaterialEntry.TimeMaterialTypes.Time
                    .UnitCost = xNullFunctions.decNull(frm.txtRate.Text)

                    ' After saving, the grid is reloaded so the new row comes from the stored list
                    ' rather than being added by hand.
                    .Save(ErrMsg)

                    LoadTimeMaterialsEntries()
                End With
            End If
            frm.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new part entry from a blank frmMCMaterials dialog, with the same saved-problem
    ''' guard as the time handler.
    ''' </summary>
    Private Sub tsbTMNewMaterials_Click(sender As Object, e As System.EventArgs) Handles tsbTMNewMaterials.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If curProblem IsNot Nothing Then
                If curProblem.ProblemID <= 0 Then
                    MsgBox("This maintenance issue must be saved prior to entering maintenance company items.", vbOKOnly + vbInformation, gBrandName)
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

            Dim frm As New frmMCMaterials(Nothing)
            ' The sales tax box starts from the management company's DefaultSalesTaxOnLabor
            ' setting; the user can still change it in the dialog.
            frm.chkSalesTax.Checked = gMgmtCO.DefaultSalesTaxOnLabor

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim NewMaterial As New TimeMaterialEntry
                With NewMaterial
                    Dim ErrMsg As String = ""

                    If frm.cboCategories.SelectedItem IsNot Nothing Then
                        .Category = DirectCast(frm.cboCategories.SelectedItem, MaintenanceCategory).Category
                        .CategoryID = DirectCast(frm.cboCategories.SelectedItem, MaintenanceCategory).CategoryID
                    Else
                        .Category = ""
                        .CategoryID = 0
                    End If
                    .Date = frm.dpDate.Value
                    ' Part number, description, type and RefID are filled only when a part number
                    ' is chosen. Type and RefID come from the Material object kept in the
                    ' description item's Tag, so a part entry's type follows the material rather
                    ' than a fixed value.
                    If frm.cboPartNumbers.SelectedItem IsNot Nothing Then
                        .PartNumber = DirectCast(frm.cboPartNumbers.SelectedItem, ListItem).Text
                        .Description = DirectCast(frm.cboDescriptions.SelectedItem, ListItem).Text
                        .Type = DirectCast(DirectCast(frm.cboDescriptions.SelectedItem, ListItem).Tag, Material).Type
                        .RefID = DirectCast(DirectCast(frm.cboDescriptions.SelectedItem, ListItem).Tag, Material).MaterialID
                    End If
                    ' Location comes from the dialog's MaintLocation; part entries carry no
                    ' employee name.
                    .Location = frm.MaintLocation
                    .Name = ""
                    .ProblemID = curProblem.ProblemID
                    ' Quantity, TotalCost and UnitCost are read from the dialog as entered; none
                    ' is derived from the others here.
                    .Quantity = CDec(AlmeVo.xNullFunctions.decNull(frm.txtQuantity.Text))
                    .SalesTax = frm.chkSalesTax.Checked
                    .TotalCost = CDec(AlmeVo.xNullFunctions.decNull(frm.txtCost.Text))
                    .UnitCost = CDec(AlmeVo.xNullFunctions.decNull(frm.txtUnitPrice.Text))

                    .Save(ErrMsg)

                    LoadTimeMaterialsEntries()
                End With
            End If
            frm.Dispose()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Reopens the selected entry in the dialog that matches its type, writes the edited values
    ''' back into the same object and saves it.
    ''' </summary>
    Private Sub tsbTMEdit_Click(sender As Object, e As System.EventArgs) Handles tsbTMEdit.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgTM.SelectedRows.Count > 0 Then
                ' Each grid row's Tag holds its TimeMaterialEntry; only the first selected row is
                ' edited.
                Dim TM As TimeMaterialEntry = dgTM.SelectedRows(0).Tag

                Dim VendorID As Integer = 0

                If cboVendors.SelectedItem IsNot Nothing Then
                    VendorID = DirectCast(cboVendors.SelectedItem, Vendor).VendorID
                End If

                ' Time entries open frmMCTime, while RepairedPart and NewPart entries open
                ' frmMCMaterials. Any other type falls through with no dialog.
                Select Case TM.Type
                    Case TimeMaterialEntry.TimeMaterialTypes.Time
                        ' Passing the existing entry lets the dialog show its current values; the
                        ' same field mapping as the new-time handler then overwrites them.
                        Dim frm As New frmMCTime(VendorID, TM)
                        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            With TM
                                Dim ErrMsg As String = ""

                                If frm.cboCategories.SelectedItem IsNot Nothing Then
                                    .Category = DirectCast(frm.cboCategories.SelectedItem, MaintenanceCategory).Category
                                    .CategoryID = DirectCast(frm.cboCategories.SelectedItem, MaintenanceCategory).CategoryID
                                Else
                                    .Category = ""
                                    .CategoryID = 0
                                End If
                                .Date = frm.dpDate.Value
                                .Description = frm.txtDescription.Text
                                .Location = ""
                                If TypeOf frm.cboEmployees.SelectedItem Is MaintenanceCompanyVendorContact Then
                                    .Name = DirectCast(frm.cboEmployees.SelectedItem, MaintenanceCompanyVendorContact).Name
                                    .RefID = DirectCast(frm.cboEmployees.SelectedItem, MaintenanceCompanyVendorContact).VContactID
                                Else
                                    .Name = frm.cboEmployees.SelectedItem.ToString
                                    .RefID = 0
                                End If
                                .PartNumber = frm.txtCode.Text
                                ' ProblemID is reassigned from curProblem, so the entry stays
                                ' linked to the problem currently shown.
                                .ProblemID = curProblem.ProblemID
                                .Quantity = xNullFunctions.decNull(frm.txtHours.Text)
                                .SalesTax = False
                                .TotalCost = xNullFunctions.decNull(frm.txtCost.Text)
                                .Type = TimeMaterialEntry.TimeMaterialTypes.Time
                                .UnitCost = xNullFunctions.decNull(frm.txtRate.Text)

                                .Save(ErrMsg)

                                LoadTimeMaterialsEntries()
                            End With
                        End If

                        ' This runs whether or not the user pressed OK. If the dialog created a
                        ' location, the location list is reloaded and passed the current
                        ' location's text, or an empty string when the selection is not a TaxType.
                        If frm.CreatedNewLocation Then
                            Dim MLoc As String = ""
                            If cboLocations.SelectedItem IsNot Nothing AndAlso TypeOf cboLocations.SelectedItem Is TaxType Then
                                MLoc = DirectCast(cboLocations.SelectedItem, TaxType).Location
                            End If
                            LoadLocations(MLoc)
                        End If
                        frm.Dispose()

                    Case TimeMaterialEntry.TimeMaterialTypes.RepairedPart, TimeMaterialEntry.TimeMaterialTypes.NewPart
                        ' Part entries are edited in place with the same mapping as the
                        ' new-material handler. RefID and Type change only if a part number is
                        ' selected.
                        Dim frm As New frmMCMaterials(TM)
                        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                            With TM
                                Dim ErrMsg As String = ""

                                If frm.cboCategories.SelectedItem IsNot Nothing Then
                                    .Category = DirectCast(frm.cboCategories.SelectedItem, MaintenanceCategory).Category
                                    .CategoryID = DirectCast(frm.cboCategories.SelectedItem, MaintenanceCategory).CategoryID
                                Else
                                    .Category = ""
                                    .CategoryID = 0
                                End If
                                .Date = frm.dpDate.Value
                                If frm.cboPartNumbers.SelectedItem IsNot Nothing Then
                                    .PartNumber = DirectCast(frm.cboPartNumbers.SelectedItem, ListItem).Text
                                    .Description = DirectCast(frm.cboDescriptions.SelectedItem, ListItem).Text
                                    .Type = DirectCast(DirectCast(frm.cboDescriptions.SelectedItem, ListItem).Tag, Material).Type
                                    .RefID = DirectCast(DirectCast(frm.cboDescriptions.SelectedItem, ListItem).Tag, Material).MaterialID
                                End If
                                .Location = frm.MaintLocation
                                .Name = ""
                                .ProblemID = curProblem.ProblemID
                                .Quantity = xNullFunctions.decNull(frm.txtQuantity.Text)
                                .SalesTax = frm.chkSalesTax.Checked
                                .TotalCost = xNullFunctions.decNull(frm.txtCost.Text)
                                .UnitCost = xNullFunctions.decNull(frm.txtUnitPrice.Text)

                                .Save(ErrMsg)

                                LoadTimeMaterialsEntries()
                            End With
                        End If
                        frm.Dispose()
                End Select
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the first selected entry after confirmation and removes its row from the grid.
    ''' </summary>
    Private Sub tsbTMDelete_Click(sender As Object, e As System.EventArgs) Handles tsbTMDelete.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod, "Toolboxes.Maintenance Viewer.Maintenance Problem", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            If dgTM.SelectedRows.Count > 0 Then
                Dim TM As TimeMaterialEntry = dgTM.SelectedRows(0).Tag

                Dim ConfirmResult As MsgBoxResult
                ' Invoiced entries get a sharper warning but can still be deleted with Yes.
                If TM.Invoiced Then
                    ConfirmResult = MsgBox("This entry has already been invoiced. Are you sure you want to delete this entry?", vbYesNo + MsgBoxStyle.Question, "Confirm Delete")
                Else
                    ConfirmResult = MsgBox("Are you sure you want to delete this entry?", vbYesNo + MsgBoxStyle.Question, "Confirm Delete")
                End If
                If ConfirmResult = MsgBoxResult.Yes Then
                    Dim ErrMsg As String = ""
                    ' Delete reports failure through ErrMsg. A non-empty message is shown and the
                    ' row stays in the grid.
                    TM.Delete(ErrMsg)
                    If ErrMsg <> "" Then
                        MsgBox(ErrMsg, vbOKOnly + vbExclamation, gBrandName)
                        Exit Sub
                    End If
                    ' The row is removed directly instead of reloading the whole list, so the grid
                    ' matches the stored entries without another load.
                    dgTM.RemoveRow(dgTM.SelectedRows(0))
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod, sw.ElapsedMilliseconds, "Toolboxes.Maintenance Viewer.Maintenance Problem")
        End Try
    End Sub
#End Region

End Class
