' Edits which vendors and vendor contacts are flagged as maintenance companies, along with the
' materials price list and the sales tax code, and writes all of it when Save is pressed. Each
' grid row keeps its business object in Tag, so the grids show formatted text while the handlers
' read and change the objects. Vendor and contact changes wait in add and delete lists, and
' material changes wait in each Material's State, until btnSave_Click writes them. The separate
' management dialogs write on their own. When one of those dialogs returns OK, the form reloads
' its lists from the database and drops pending vendor changes; when ReloadForm runs, pending
' material changes are dropped as well.
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.AlmeVo
Imports APClasses
Imports SharedObjects
Imports ThemeTools
Imports DevExpress.XtraBars
Imports AlmeVo.Enums

Public Class frmMaintenanceCompany

    ''' <summary>
    ''' Holds every Material loaded or added in this session, including ones marked Deleted.
    ''' Removing a row only changes the object's State, so btnSave_Click can still find the object
    ''' and call its Delete.
    ''' </summary>
    Private arMaterials As New ArrayList
    ''' <summary>
    ''' VendorIDs whose maintenance-company flag is set on save. A VendorID sits in at most one of
    ''' this list and arDeletedVendors. Adding a vendor that was removed earlier in the session only
    ''' cancels the removal, and removing a vendor that was added this session only cancels the
    ''' addition.
    ''' </summary>
    Private arAddedVendors As New ArrayList
    ''' <summary>
    ''' VendorIDs whose maintenance-company flag is cleared on save. Only vendors that came from the
    ''' database load end up here.
    ''' </summary>
    Private arDeletedVendors As New ArrayList
    ''' <summary>
    ''' Contact objects to be written as maintenance-company contacts, with their HourlyRate, on
    ''' save. Adding a contact, editing its rate or removing it first takes it out of both contact
    ''' lists and then puts it into one, so the last action on a contact decides how it is saved.
    ''' </summary>
    Private arAddedContacts As New ArrayList
    Private arDeletedContacts As New ArrayList
    ''' <summary>
    ''' Collects the error text from every failed write during one save, one line per failure.
    ''' btnSave_Click resets it at the start and shows it at the end.
    ''' </summary>
    Private sWriteErrors As String = ""

    ''' <summary>
    ''' The rate and price columns hold currency text, so their headers are right-aligned to match.
    ''' The sales tax code box starts from the same global record that btnSave_Click writes back.
    ''' </summary>
    Private Sub frmMaintenanceCompany_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        colEmployeeHourlyRate.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        colUnitPrice.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
        LoadVendorsAndContacts()
        LoadMaterials()
        txtSalesTaxCode.Text = gMgmtCO.SalesTaxCode
    End Sub

    ''' <summary>
    ''' Rebuilds both the vendor list and the material list from the database. Any unsaved vendor
    ''' additions, vendor removals and material edits made on this form are discarded.
    ''' </summary>
    Private Sub ReloadForm()

        LoadVendorsAndContacts()
        LoadMaterials()

    End Sub

    ''' <summary>
    ''' Replaces the materials grid and arMaterials with the rows from LoadMaterials. Each row is
    ''' marked Loaded, so btnSave_Click skips it until it is edited or removed. If the query fails,
    ''' both are left as they were and the error text is ignored.
    ''' </summary>
    Private Sub LoadMaterials()

        Dim sError As String = ""
        Dim sSQL As String = ""
        Dim ds As New DataSet

        sSQL = "EXEC LoadMaterials"

        If DT.SelectFill(sSQL, "Mat", ds, sError) = True Then
            dgMaterials.Rows.Clear()
            arMaterials.Clear()
            Dim r As DataRow
            For Each r In ds.Tables("Mat").Rows
                Dim row As New DataGridViewRow()
                Dim mat As New Material(r)
                row.Tag = mat
                mat.State = ObjectStates.Loaded
                row.CreateCells(dgMaterials, mat.PartNumber, mat.Description, FormatCurrency(mat.UnitPrice, , , , , "$"))
                dgMaterials.Rows.Add(row)
                arMaterials.Add(mat)
            Next

            dgMaterials.AutoResizeColumns()
            dgMaterials.ClearSelection()
        End If

    End Sub

    ''' <summary>
    ''' Fills the vendor grid from LoadVendorsForMaintenanceCompany and resets both pending vendor
    ''' lists, because those lists record differences from the grid's loaded state. Only ID, name
    ''' and location are copied onto each Vendor. The contact lists are not reset here.
    ''' </summary>
    Private Sub LoadVendorsAndContacts()
        Dim sError As String = ""
        Dim sSQL As String = ""
        Dim ds As New DataSet

        sSQL = "EXEC LoadVendorsForMaintenanceCompany"

        If DT.SelectFill(sSQL, "V", ds, sError) = True Then
            dgVendors.Rows.Clear()
            arAddedVendors.Clear()
            arDeletedVendors.Clear()
            Dim r As DataRow
            For Each r In ds.Tables("V").Rows
                Dim row As New DataGridViewRow()
                Dim v As New Vendor(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                v.VendorID = iNull(r("VendorID"))
                v.CompanyName = sNull(r("CompanyName"))
                v.Location = sNull(r("Location"))

                row.Tag = v

                row.CreateCells(dgVendors, v.CompanyName, v.Location)
                dgVendors.Rows.Add(row)
            Next

            dgVendors.AutoResizeColumns()
            ' Clearing the selection can raise SelectionChanged, which empties the employee grid
            ' until the user picks a vendor.
            dgVendors.ClearSelection()
        End If


    End Sub

    ''' <summary>
    ''' Offers every vendor returned by LoadVendorsShort in a picker and appends the chosen one,
    ''' unless a row with the same VendorID is already in the grid. Example: if loaded vendor 12 is
    ''' removed and then added again, 12 ends up in neither pending list, so save writes nothing for
    ''' it.
    ''' </summary>
    Private Sub AddVendorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddVendorToolStripMenuItem.Click
        Dim sError As String = ""
        Dim sSQL As String = ""
        Dim ds As New DataSet
        sSQL = "EXEC LoadVendorsShort -1, 0"
        If DT.SelectFill(sSQL, "Vendors", ds, sError) Then
            Dim vList As New List(Of Object)
            Dim r As DataRow
            For Each r In ds.Tables("Vendors").Rows
                Dim v As New Vendor(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                v.VendorID = iNull(r("VendorID"))
                v.CompanyName = sNull(r("CompanyName"))
                v.Location = sNull(r("Location"))
                vList.Add(v)
            Next

            Dim frmList As New frmSelectFromList(vList, "Select From List", "Please make a selection from the following list:")

            If frmList.ShowDialog = DialogResult.OK Then

                Dim row As New DataGridViewRow()
                Dim v As Vendor = frmList.SelectedItem

                For Each vrow As DataGridViewRow In dgVendors.Rows
                    If (CType(vrow.Tag, Vendor)).VendorID = v.VendorID Then
                        MsgBox("This vendor has already been added.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Vendor Selection")
                        Exit Sub
                    End If
                Next

                row.Tag = v

                row.CreateCells(dgVendors, v.CompanyName, v.Location)
                dgVendors.Rows.Add(row)

                dgVendors.AutoResizeColumns()

                If arDeletedVendors.Contains(v.VendorID) Then
                    arDeletedVendors.Remove(v.VendorID)
                Else
                    arAddedVendors.Add(v.VendorID)
                End If

            End If

        End If


    End Sub

    ''' <summary>
    ''' Opens vendor management with a wait cursor. On OK it reloads any vendor views open on the
    ''' main form's home and client pages, then reloads only this form's vendors. Material edits
    ''' survive, but pending vendor additions and removals are cleared.
    ''' </summary>
    Private Sub ShowVendors()

        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        Dim mTab As Integer = 0
        Dim fVendor As New AP___Vendor_Management.frmDXMain(mTab, gUsr, gMgmtCO.TrackVendorInsurance)

        If fVendor.ShowDialog = DialogResult.OK Then

            If fMain.uAdmin.uHome.fV IsNot Nothing Then
                fMain.uAdmin.uHome.fV.Reload()
            End If

            If fMain.uAdmin.uClient.fV IsNot Nothing Then
                fMain.uAdmin.uClient.fV.Reload()
            End If

            LoadVendorsAndContacts()
        End If

        Me.Cursor = Cursors.Default
        Cursor.Show()

    End Sub

    ''' <summary>
    ''' The categories and locations dialogs are shown modally, and nothing on this form is reloaded
    ''' afterwards.
    ''' </summary>
    Private Sub ShowCategories()
        Dim fCategories As New frmMaintenanceCompanyCategories
        fCategories.ShowDialog()
    End Sub
    Private Sub ShowLocations()
        Dim fLocations As New frmMaintenanceLocations
        fLocations.ShowDialog()
    End Sub

    ''' <summary>
    ''' Removes the selected vendor row. A vendor added this session is just dropped from
    ''' arAddedVendors; a loaded vendor is queued in arDeletedVendors so that save clears its flag.
    ''' </summary>
    Private Sub RemoveVendorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveVendorToolStripMenuItem.Click
        If dgVendors.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to remove this vendor?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Removal") = MsgBoxResult.Yes Then
                Dim v As Vendor = dgVendors.SelectedRows(0).Tag
                dgVendors.Rows.Remove(dgVendors.SelectedRows(0))
                dgVendors.AutoResizeColumns()
                If arAddedVendors.Contains(v.VendorID) Then
                    arAddedVendors.Remove(v.VendorID)
                Else
                    arDeletedVendors.Add(v.VendorID)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the same dialog as ShowVendors, but on OK only the home page's vendor view is
    ''' reloaded. ReloadForm then also rebuilds the materials, which discards unsaved material
    ''' edits.
    ''' </summary>
    Private Sub ManageVendorsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageVendorsToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()
        Dim mTab As Integer = 0
        Dim fVendor As New AP___Vendor_Management.frmDXMain(mTab, gUsr, gMgmtCO.TrackVendorInsurance)

        If fVendor.ShowDialog = DialogResult.OK Then

            If fMain.uAdmin.uHome.fV IsNot Nothing Then
                fMain.uAdmin.uHome.fV.Reload()
            End If

            ReloadForm()
        End If

        Me.Cursor = Cursors.Default
        Cursor.Show()
    End Sub

    ''' <summary>
    ''' Needs a selected vendor. It lists that vendor's contacts from LoadVendorContacts and refuses
    ''' a contact whose VContactID is already in the employee grid. It then asks for an hourly rate
    ''' and queues the contact for saving.
    ''' </summary>
    Private Sub AddEmployeeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddEmployeeToolStripMenuItem.Click
        If dgVendors.SelectedRows.Count > 0 Then
            Dim sError As String = ""
            Dim sSQL As String = ""
            Dim ds As New DataSet
            Dim v As Vendor = dgVendors.SelectedRows(0).Tag
            sSQL = "EXEC LoadVendorContacts " & iNull(v.VendorID, 1)
            If DT.SelectFill(sSQL, "VC", ds, sError) Then
                Dim vcList As New List(Of Object)
                Dim r As DataRow
                For Each r In ds.Tables("VC").Rows
                    Dim vc As New VendorContact(r, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    vcList.Add(vc)
                Next

                Dim frmList As New frmSelectFromList(vcList, "Select From List", "Please make a selection from the following list:")

                If frmList.ShowDialog = DialogResult.OK Then
                    Dim row As New DataGridViewRow()
                    Dim vc As VendorContact = frmList.SelectedItem

                    For Each vcrow As DataGridViewRow In dgEmployees.Rows
                        If (CType(vcrow.Tag, VendorContact)).VContactID = vc.VContactID Then
                            MsgBox("This vendor contact has already been added.  Please try again.", MsgBoxStyle.Exclamation, "Duplicate Contact Selection")
                            Exit Sub
                        End If
                    Next

                    Dim hrText As String = InputBox("What is the hourly rate for this employee?", "Enter Employee Hourly Rate")
                    ' A cancelled or non-numeric answer keeps whatever rate the contact object
                    ' came with, and the contact is still added. Example: entering 45.50 sets the
                    ' rate to 45.50, while entering abc leaves it unchanged.
                    If IsNumeric(hrText) Then
                        vc.HourlyRate = decNull(hrText)
                    End If

                    row.Tag = vc

                    row.CreateCells(dgEmployees, vc.Name, FormatCurrency(vc.HourlyRate, , , , , "$"))
                    dgEmployees.Rows.Add(row)

                    dgEmployees.AutoResizeColumns()

                    ' Taking the contact out of both lists before adding it leaves it in
                    ' arAddedContacts exactly once, so save writes it once.
                    If arDeletedContacts.Contains(vc) Then
                        arDeletedContacts.Remove(vc)
                    End If

                    If arAddedContacts.Contains(vc) Then
                        arAddedContacts.Remove(vc)
                    End If

                    arAddedContacts.Add(vc)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prompts with the current rate as the default. On numeric input it updates the object and its
    ''' cell, then re-queues the contact as added, so save writes the new rate together with the
    ''' maintenance-company flag. Cancelled or non-numeric input changes nothing.
    ''' </summary>
    Private Sub EditEmployeeHourlyRateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditEmployeeHourlyRateToolStripMenuItem.Click
        If dgEmployees.SelectedRows.Count > 0 Then
            Dim row As DataGridViewRow = dgEmployees.SelectedRows(0)
            Dim vc As VendorContact = row.Tag
            Dim hrText As String = InputBox("What is the hourly rate for this employee?", "Enter Employee Hourly Rate", vc.HourlyRate)
            If IsNumeric(hrText) Then
                vc.HourlyRate = decNull(hrText)
                row.Cells(colEmployeeHourlyRate.Index).Value = FormatCurrency(vc.HourlyRate, , , , , "$")

                dgEmployees.AutoResizeColumns()
                If arDeletedContacts.Contains(vc) Then
                    arDeletedContacts.Remove(vc)
                End If
                If arAddedContacts.Contains(vc) Then
                    arAddedContacts.Remove(vc)
                End If
                arAddedContacts.Add(vc)

            End If
        End If
    End Sub


    ''' <summary>
    ''' Unlike a vendor, a removed contact is always queued for deletion, even one added this
    ''' session. Save therefore clears its flag in the database instead of skipping it.
    ''' </summary>
    Private Sub RemoveEmployeeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveEmployeeToolStripMenuItem.Click
        If dgEmployees.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to remove this vendor contact?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Removal") = MsgBoxResult.Yes Then
                Dim c As VendorContact = dgEmployees.SelectedRows(0).Tag
                dgEmployees.Rows.Remove(dgEmployees.SelectedRows(0))
                dgEmployees.AutoResizeColumns()
                If arDeletedContacts.Contains(c) Then
                    arDeletedContacts.Remove(c)
                End If
                If arAddedContacts.Contains(c) Then
                    arAddedContacts.Remove(c)
                End If
                arDeletedContacts.Add(c)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens vendor management for the selected vendor's ID with the contacts tab preselected. On
    ''' OK it reloads the home page's vendor view and rebuilds this form through ReloadForm.
    ''' </summary>
    Private Sub ManageUsersToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManageUsersToolStripMenuItem.Click
        If dgVendors.SelectedRows.Count > 0 Then
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()
            Dim v As Vendor = dgVendors.SelectedRows(0).Tag
            Dim fV As New AP___Vendor_Management.frmDXMain(v.VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
            fV.uVend.SetTabToContacts()
            If fV.ShowDialog = DialogResult.OK Then
                If fMain.uAdmin.uHome.fV IsNot Nothing Then
                    fMain.uAdmin.uHome.fV.Reload()
                End If
                ReloadForm()
            End If
            Me.Cursor = Cursors.Default
            Cursor.Show()
        End If
    End Sub

    ''' <summary>
    ''' Builds a new Material from the entry dialog's fields and marks it Added. It is written only
    ''' when btnSave_Click calls its Save.
    ''' </summary>
    Private Sub AddItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddItemToolStripMenuItem.Click

        Dim fMaterial As New frmMaterials
        If fMaterial.ShowDialog = DialogResult.OK Then
            Dim mat As New Material
            mat.PartNumber = fMaterial.txtPartNumber.Text
            mat.Description = fMaterial.txtDescription.Text
            mat.Type = fMaterial.TimeMaterialType
            mat.UnitPrice = decNull(fMaterial.txtUnitPrice.Text)
            mat.Taxable = fMaterial.chkTaxable.Checked
            mat.Note = fMaterial.txtNotes.Text
            mat.State = ObjectStates.Added

            Dim row As New DataGridViewRow()
            row.Tag = mat
            row.CreateCells(dgMaterials, mat.PartNumber, mat.Description, FormatCurrency(mat.UnitPrice, , , , , "$"))
            dgMaterials.Rows.Add(row)

            dgMaterials.AutoResizeColumns()

            arMaterials.Add(mat)

        End If

    End Sub

    ''' <summary>
    ''' Loads the selected Material into the entry dialog. On OK it copies the fields back onto the
    ''' same object and refreshes the three visible cells. State becomes Modified even for a
    ''' material added this session; btnSave_Click calls Save for both Added and Modified.
    ''' </summary>
    Private Sub EditItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditItemToolStripMenuItem.Click
        If dgMaterials.SelectedRows.Count > 0 Then
            Dim fMaterial As New frmMaterials
            Dim row As DataGridViewRow = dgMaterials.SelectedRows(0)
            Dim mat As Material = row.Tag
            fMaterial.txtPartNumber.Text = mat.PartNumber
            fMaterial.txtDescription.Text = mat.Description
            fMaterial.TimeMaterialType = mat.Type
            fMaterial.txtUnitPrice.Text = FormatCurrency(decNull(mat.UnitPrice), , , , , "$")
            fMaterial.chkTaxable.Checked = mat.Taxable
            fMaterial.txtNotes.Text = mat.Note

            If fMaterial.ShowDialog = DialogResult.OK Then
                mat.PartNumber = fMaterial.txtPartNumber.Text
                mat.Description = fMaterial.txtDescription.Text
                mat.Type = fMaterial.TimeMaterialType
                mat.UnitPrice = decNull(fMaterial.txtUnitPrice.Text)
                mat.Taxable = fMaterial.chkTaxable.Checked
                mat.Note = fMaterial.txtNotes.Text
                mat.State = ObjectStates.Modified

                row.Cells(colMPartNo.Index).Value = mat.PartNumber
                row.Cells(colMDescription.Index).Value = mat.Description
                row.Cells(colUnitPrice.Index).Value = FormatCurrency(mat.UnitPrice, , , , , "$")

                dgMaterials.AutoResizeColumns()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The row leaves the grid, but the Material stays in arMaterials marked Deleted, so save calls
    ''' its Delete.
    ''' </summary>
    Private Sub RemoveItemToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveItemToolStripMenuItem.Click
        If dgMaterials.SelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to remove this item?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Item Removal") = MsgBoxResult.Yes Then
                Dim mat As Material = dgMaterials.SelectedRows(0).Tag
                dgMaterials.Rows.Remove(dgMaterials.SelectedRows(0))
                dgMaterials.AutoResizeColumns()
                mat.State = ObjectStates.Deleted
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes in a fixed order: vendor additions, vendor removals, contact additions, contact
    ''' removals, materials, then the sales tax code. The dialog then closes with OK, unless a
    ''' write failed.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim sError As String = ""
        Dim vID As Integer
        ' Keeps the dialog open after a failed material Save without adding anything to
        ' sWriteErrors.
        Dim bMaterialNotSaved As Boolean = False
        sWriteErrors = ""
        ' Each vendor and contact write appends its own error to sWriteErrors rather than
        ' stopping, so one failure does not skip the remaining writes.
        For Each vID In arAddedVendors
            UpdateVendor(vID, True)
        Next

        For Each vID In arDeletedVendors
            UpdateVendor(vID, False)
        Next

        For Each vc As VendorContact In arAddedContacts
            UpdateVendorContact(vc.VContactID, True, vc.HourlyRate)
        Next
        ' Deleted contacts are also written with their HourlyRate; only the flag value differs.
        For Each vc As VendorContact In arDeletedContacts
            UpdateVendorContact(vc.VContactID, False, vc.HourlyRate)
        Next

        ' Materials still in the Loaded state are skipped, so only changed ones are written.
        For Each mat As Material In arMaterials
            If mat.State = ObjectStates.Added Or mat.State = ObjectStates.Modified Then
                ' A failed Save shows its own message.
                If Not mat.Save(sError) Then bMaterialNotSaved = True
            ElseIf mat.State = ObjectStates.Deleted Then
                If Not mat.Delete(sError) Then sWriteErrors &= sError & vbCrLf
            End If
        Next

        ' The tax code is written on every save, whether it changed or not.
        gMgmtCO.SalesTaxCode = txtSalesTaxCode.Text
        If Not gMgmtCO.Save(sError) Then sWriteErrors &= sError & vbCrLf

        ' Any error keeps the form open with its pending lists unchanged, so pressing Save again
        ' repeats every queued write.
        If sWriteErrors <> "" Then
            MsgBox("Some changes could not be saved:" & vbCrLf & sWriteErrors, MsgBoxStyle.Exclamation, "Save Error")
            Exit Sub
        End If
        If bMaterialNotSaved Then Exit Sub

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sets or clears Vendors.MaintenanceCompany for one vendor and stamps LastModified and
    ''' ModifiedBy with the current user. A failure shows up as a non-empty sError after ExecuteSQL
    ''' and is appended to sWriteErrors.
    ''' </summary>
    Private Sub UpdateVendor(ByVal vID As Integer, ByVal bIsMaintenanceCompany As Boolean)
        Dim sError As String = ""
        Dim sSQL As String = ""

        sSQL = "UPDATE Vendors SET MaintenanceCompany = " & bNull(bIsMaintenanceCompany, 1) & _
            ", LastModified = getdate(), ModifiedBy = " & iNull(gUsr.RefID, 1) & _
            " WHERE VendorID = " & iNull(vID, 1)

        DT.ExecuteSQL(sSQL, sError)
        If sError <> "" Then
            sWriteErrors &= sError & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Works the same way as UpdateVendor for one contact, and also writes the given hourly rate.
    ''' </summary>
    Private Sub UpdateVendorContact(ByVal vcID As Integer, ByVal bIsMaintenanceCompany As Boolean, ByVal hRate As Decimal)
        Dim sError As String = ""
        Dim sSQL As String = ""

        sSQL = "UPDATE VendorContacts SET MaintenanceCompany = " & bNull(bIsMaintenanceCompany, 1) & _
            ", HourlyRate = " & decNull(hRate, 1) & _
            ", LastModified = getdate(), ModifiedBy = " & iNull(gUsr.RefID, 1) & _
            " WHERE VContactID = " & iNull(vcID, 1)

        DT.ExecuteSQL(sSQL, sError)
        If sError <> "" Then
            sWriteErrors &= sError & vbCrLf
        End If

    End Sub

    ''' <summary>
    ''' Closes without writing anything. Pending changes held in the lists and in the Material
    ''' states go away with the form.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the selected vendor's contacts from LoadVendorContactsForMaintenanceCompany and builds
    ''' new VendorContact objects on every selection change. With no selection, the employee grid
    ''' stays empty. The pending contact lists are not touched here.
    ''' </summary>
    Private Sub dgVendors_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgVendors.SelectionChanged
        Dim ds As New DataSet
        Dim sError As String = ""
        Dim sSQL As String = ""

        dgEmployees.Rows.Clear()

        If dgVendors.SelectedRows.Count > 0 Then
            sSQL = "EXEC LoadVendorContactsForMaintenanceCompany " & iNull(CType(dgVendors.SelectedRows(0).Tag, Vendor).VendorID, 1)
            If DT.SelectFill(sSQL, "VC", ds, sError) = True Then
                Dim r As DataRow
                For Each r In ds.Tables("VC").Rows
                    Dim vc As New VendorContact(r, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    Dim row As New DataGridViewRow()
                    row.Tag = vc

                    row.CreateCells(dgEmployees, vc.Name, FormatCurrency(vc.HourlyRate, , , , , "$"))
                    dgEmployees.Rows.Add(row)
                Next
                dgEmployees.ClearSelection()
                dgEmployees.AutoResizeColumns()

            End If
        End If
    End Sub

    Private Sub WorkLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim fWorkLogOptions As New frmWorkLogOptions
        fWorkLogOptions.ShowDialog()
    End Sub


    ''' <summary>
    ''' Repaints the gradient background across the whole client area on every paint.
    ''' </summary>
    Private Sub frmMaintenanceCompany_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub ManageToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ManageToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' The bbiVendors, bbiCategories and bbiLocations ribbon buttons each open their matching
    ''' maintenance dialog through the Show methods above.
    ''' </summary>
    Private Sub BarButtonItem1_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiVendors.ItemClick
        ShowVendors()
    End Sub

    Private Sub bbiCategories_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiCategories.ItemClick
        ShowCategories()
    End Sub

    Private Sub bbiLocations_ItemClick(sender As Object, e As ItemClickEventArgs) Handles bbiLocations.ItemClick
        ShowLocations()
    End Sub
End Class
