' Handlers for the vendors toolbox, built around the main vendor grid dgMain, the other-payee grid
' dgOtherPayees and their toolbar buttons. The View, New, Edit, Delete, Import and Invoices
' buttons open vendor and invoice forms or run SQL through DT. Double-click and type-ahead key
' presses drive the same buttons. Button state is shared between LoadPermissions and
' dgMain_SelectionChanged, both keyed on the "Manage Vendors" role check in fMain. Every method
' wraps its body in the same MethodTimeLogger pattern: Enter, then Fault and rethrow on error,
' then Log with the elapsed time in Finally.
Imports APClasses
Imports DataImport
Imports Caliber.Common_Objects.DataSetExtension
Imports ControlsLib

Partial Public Class frmVendors
    Inherits Common_Objects.ToolboxBase

    ''' <summary>
    ''' Runs after the bwOther background worker finishes, on the UI thread, so it can touch the
    ''' grid directly. It finishes preparing the other-payee grid and restores the row held in
    ''' selDGVR, a form field that is read here and set elsewhere.
    ''' </summary>
    Private Sub bwOther_RunWorkerCompleted(
        ByVal sender As Object,
        ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles bwOther.RunWorkerCompleted
        ' The method is found by reflection from its name and exact parameter types. If the method
        ' is renamed or its signature changes without updating this string and type array,
        ' GetMethod returns Nothing for the logger.
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("bwOther_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            dgOtherPayees.SetProperties
            ' Clears the selection the grid picked up while it was filled, so afterwards only the
            ' remembered row, if there is one, is selected.
            dgOtherPayees.ClearSelection
            If selDGVR IsNot Nothing Then
                dgOtherPayees.SelectAndScrollRow(selDGVR)
            End If

        Catch ex As Exception
            ' The exception is logged and then rethrown with Throw, which keeps the original stack
            ' trace, so callers still see the failure.
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("bwOther_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), ex)
            Throw
        Finally
            ' The Finally block runs on both the success and failure paths, so elapsed time is
            ' logged even when the body throws.
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("bwOther_RunWorkerCompleted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the cell values for one other-payee row: the payee name first, then Address1, each
    ''' passed through xNullFunctions.sNull. A caller that adds this array as a grid row depends on
    ''' that order matching the grid's columns.
    ''' </summary>
    Private Function LoadOtherPayeeDGVR(ByVal dr As DataRow) As Object()
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("LoadOtherPayeeDGVR", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Data.DataRow)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {dr}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            ' The ArrayList is turned into a typed Object() with ToArray(GetType(Object)), which
            ' is the return type declared for the function.
            Return (New ArrayList() From {
                xNullFunctions.sNull(dr.Item("PayeeName"), 0, True),
                xNullFunctions.sNull(dr.Item("Address1"), 0, True)
             }).ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("LoadOtherPayeeDGVR", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Data.DataRow)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("LoadOtherPayeeDGVR", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Data.DataRow)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Function


    ''' <summary>
    ''' Sets the toolbar according to the "Manage Vendors" role. Without the role, every vendor and
    ''' other-payee editing button is disabled. With it, only Import and Merge are switched on here.
    ''' Edit and Delete are then controlled by dgMain_SelectionChanged, and New and the other-payee
    ''' buttons keep whatever state they already have.
    ''' </summary>
    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("LoadPermissions", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), "Dashboard Toolboxes.Vendors", False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            ' When the check is False, the whole block of editing buttons is turned off. Because
            ' dgMain_SelectionChanged skips Edit and Delete for such users, those two stay
            ' disabled.
            If fMain.CheckRolePropertyForForm("Manage Vendors", True) = False Then
                tsbImport.Enabled = False
                tsbEdit.enabled = False
                tsbNew.enabled = False
                tsbDelete.enabled = False
                tsbMergeVendor.Enabled = False

                Me.tsbAddOtherPayee.enabled = False
                Me.tsbEditOtherPayee.enabled = False
                Me.tsbDeleteOtherPayee.enabled = False
            Else
                tsbImport.Enabled = True
                tsbMergeVendor.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("LoadPermissions", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("LoadPermissions", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking a vendor opens it for editing if Edit is enabled, and otherwise opens it
    ''' read-only through View. Users without the role therefore still get a view, and with no
    ''' selection both buttons are disabled, so nothing happens.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("dgMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            ' Uses PerformClick rather than calling the handlers directly, so the enabled-state
            ' checks and the handlers' own logging apply the same way they do for a toolbar click.
            If tsbEdit.Enabled = True Then
                tsbEdit.PerformClick()
            Else
                If tsbView.Enabled Then
                    tsbView.PerformClick()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("dgMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("dgMain_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.DataGridViewCellEventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Type-ahead search over dgMain, wired to both the form's and the grid's KeyPress. It selects
    ''' the next row whose first column starts with the typed character and wraps around to the top.
    ''' For example, with rows Acme, Apex, Beta and Acme selected, typing 'a' selects Apex. Typing
    ''' 'a' again searches Beta, finds no match, wraps to the top and selects Acme.
    ''' </summary>
    Private Sub dgMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress, dgMain.KeyPress
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("dgMain_KeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.KeyPressEventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            'handle keypress on datagridview so that selection moves down in list if existing
            'selection.
            Dim sChar As Char = e.KeyChar
            ' Both the typed character and the cell text are lower-cased, so the match ignores
            ' case.
            Dim sString As String = sChar.ToString.ToLower
            Dim selIndex As Integer = 0
            Dim bFound As Boolean = False
            ' The search starts one row past the first selected row, so repeating the same key
            ' steps through all the matches. With no selection it starts at row 0.
            If dgMain.SelectedRows.Count > 0 Then selIndex = dgMain.SelectedRows(0).Index + 1
            For i = selIndex To dgMain.RowCount - 1
                Dim R As DataGridViewRow = dgMain.AllRows(i)
                ' Only column 0 is compared. GetCellValue(...).ToString means the cell value must
                ' not be Nothing for this comparison to run.
                If dgMain.GetCellValue(R, 0).ToString.ToLower.StartsWith(sString) Then
                    bFound = True
                    dgMain.SelectRow(R)
                    Exit For
                End If
            Next
            ' The wrap-around pass is only needed when the search did not start at row 0. Starting
            ' at 0, the first loop has already checked every row.
            If Not bFound And selIndex > 0 Then
                For i = 0 To selIndex - 1
                    Dim R As DataGridViewRow = dgMain.AllRows(i)
                    If dgMain.GetCellValue(R, 0).ToString.ToLower.StartsWith(sString) Then
                        bFound = True
                        dgMain.SelectRow(R)
                        Exit For
                    End If
                Next
            End If
            ' When no row matches, the selection is cleared. Through dgMain_SelectionChanged this
            ' also disables View, and Edit and Delete for users who hold the role.
            If Not bFound Then dgMain.ClearSelection()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("dgMain_KeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.KeyPressEventArgs)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("dgMain_KeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.Windows.Forms.KeyPressEventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the toolbar in step with the selection. View only needs a selected row. Edit and
    ''' Delete also need the "Manage Vendors" role; without it they are left untouched, in the state
    ''' LoadPermissions set.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            tsbView.Enabled = dgMain.SelectedRows.Count > 0
            If fMain.CheckRolePropertyForForm("Manage Vendors", True) = True Then
                tsbEdit.Enabled = dgMain.SelectedRows.Count > 0
                tsbDelete.Enabled = dgMain.SelectedRows.Count > 0
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("dgMain_SelectionChanged", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(Object), GetType(System.EventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the selected vendor in the vendor management form with Show, so it is modeless. Unlike
    ''' Edit, the vendor list is not reloaded afterwards.
    ''' </summary>
    Private Sub tsbView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbView.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("tsbView_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            If dgMain.SelectedRows.Count > 0 Then
                ' Each grid row's Tag must hold the DataRow it was built from. Anything else makes
                ' DirectCast throw. VendorID is read from that DataRow.
                Dim _VendorID As Integer = xNullFunctions.iNull(DirectCast(dgMain.SelectedRows.Item(0).Tag, System.Data.DataRow).Item("VendorID"), 0, True)
                Dim F = New AP___Vendor_Management.frmDXMain(_VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
                F.show()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("tsbView_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("tsbView_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Creates a vendor from a name the user types in. Cancelling the InputBox returns an empty
    ''' string, so Cancel and a blank name both do nothing. The new vendor is saved before the
    ''' editor opens, so it already has a VendorID to edit.
    ''' </summary>
    Private Sub tsbNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNew.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("tsbNew_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            Dim sSQL As String = ""
            Dim sName As String = InputBox("What is the name of the new vendor?", "Add New Vendor")
            If sName <> "" Then
                Dim NewVendor = New Vendor(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                dim sErr as string = ""
                NewVendor.CompanyName = sName

                ' Counts vendors that are not deleted and have the same company name. A match only
                ' produces a warning, and the user may still add the duplicate.
                sSQL = "SELECT COUNT(*) FROM Vendors WHERE IsDeleted = 0 AND CompanyName = " & xNullFunctions.sNull(NewVendor.CompanyName, 1, True)
                Dim iCount As Integer = 0
                DT.SelectScalarInteger(sSQL, iCount)
                If iCount > 0 Then
                    If MsgBox("A vendor with this name already exists in the system, do you wish to continue adding this new vendor?", vbYesNo + vbQuestion, "Confirm") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If

                ' If Save returns False, the method stops before any event is raised or any form
                ' is opened.
                If Not NewVendor.Save(sErr) Then Exit Sub

                ' The event is raised and the list reloaded before the editor opens, so the new
                ' vendor appears even if the user then cancels the dialog.
                EventFactory.Factory.RaiseAddedNewVendorEvent()
                LoadVendors()

                Dim F = New AP___Vendor_Management.frmDXMain(NewVendor.VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
                ' The dialog is modal. The list is reloaded a second time only when it returns OK,
                ' which picks up any edits made in the editor.
                If F.ShowDialog = Windows.Forms.DialogResult.OK Then
                    LoadVendors()
                End If

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("tsbNew_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("tsbNew_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Edits the selected vendor in a modal dialog. LoadVendors runs afterwards whatever the dialog
    ''' result, and also when no row was selected.
    ''' </summary>
    Private Sub tsbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEdit.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("tsbEdit_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            If dgMain.SelectedRows.Count > 0 Then
                Dim _VendorID As Integer = xNullFunctions.iNull(DirectCast(dgMain.SelectedRows.Item(0).Tag, System.Data.DataRow).Item("VendorID"), 0, True)
                Dim F = New AP___Vendor_Management.frmDXMain(_VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
                F.ShowDialog()
            End If
            LoadVendors()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("tsbEdit_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("tsbEdit_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the selected vendor in stages. First it checks usage through CheckVendorUsage, and
    ''' any nonzero count blocks the delete. Then it asks for confirmation, then runs DeleteObject
    ''' with the vendor object type, the vendor ID and the current user. The grid row is removed
    ''' only after DeleteObject returns no message.
    ''' </summary>
    Private Sub tsbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelete.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("tsbDelete_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            If dgMain.SelectedRows.Count > 0 Then
                Dim sRet As String = ""
                Dim iUsage As Integer = 0
                Dim sSQL As String = ""
                sSQL = "EXEC [CheckVendorUsage] " & xNullFunctions.iNull(DirectCast(dgMain.SelectedRows.Item(0).Tag, System.Data.DataRow).Item("VendorID"), 0, True)
                ' SelectScalarInteger returns False on failure and puts the message in sRet, which
                ' is shown before the method exits.
                If DT.SelectScalarInteger(sSQL, iUsage, sRet) = False Then
                    MsgBox(sRet, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                ' In a single-line If, every statement joined by the colon belongs to the Then
                ' part. So Exit Sub runs only when iUsage is greater than zero.
                If iUsage > 0 Then Msgbox("This vendor has invoices and or payments associated with it, it cannot be deleted until those items are voided.  You may instead choose to merge this vendor with another.", MsgBoxStyle.Information, gBrandName) : Exit Sub
                dim sMsg As String = "Are you sure you want to delete this vendor?"
                ' When a client is current, a longer warning is placed in front of the question,
                ' separated by a blank line. It points out that deleting removes the vendor
                ' completely rather than unassigning it from that client.
                If gCore.CurrentClient IsNot nothing then
                    sMsg = "This action will DELETE the vendor entirely from Caliber.  If your intent is to UNASSIGN this vendor to this client, then click the 'No' button, then open the vendor in Vendor Management and remove the client assignment there." & vbNewLine & vbNewLine & sMsg
                End If
                If MsgBox(sMsg, vbYesNo + vbQuestion, "Confirm Delete") = MsgBoxResult.Yes Then
                    ' VendorID is read again from the selected row. The earlier message boxes are
                    ' modal, so the selection has not changed in the meantime.
                    Dim iVendorID As Integer = xNullFunctions.iNull(DirectCast(dgMain.SelectedRows.Item(0).Tag, System.Data.DataRow).Item("VendorID"), 0, True)
                    sSQL = "EXEC DeleteObject " & AlmeVo.Enums.ObjectTypes.Vendor & ", " & xNullFunctions.iNull(iVendorID, 1, True) & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)
                    ' sRet is reset so that only a message from this DeleteObject call can stop
                    ' the method.
                    sRet = ""
                    DT.ExecuteSQL(sSQL, sRet, Nothing)
                    If sRet <> "" Then
                        MsgBox(sRet, MsgBoxStyle.Exclamation, gBrandName)
                        Exit Sub
                    End If
                    ' Only the grid row is removed; LoadVendors is not called. The list reflects
                    ' the delete without another query.
                    dgMain.RemoveRow(dgMain.SelectedRows(0))
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("tsbDelete_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("tsbDelete_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Opens invoice entry with zero arguments. When DT.UseNewAPProcess is False, it creates the
    ''' legacy form, stores it in fMain.fInvEntry (replacing any earlier reference) and brings it to
    ''' the front. Otherwise it raises an event for the new form.
    ''' </summary>
    Private Sub tsbInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbInvoices.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("tsbInvoices_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            If Not DT.UseNewAPProcess Then
                fMain.fInvEntry = New AP___Invoice_Entry.frmInvoiceEntry(0, 0, 0, gUsr, False, Nothing)
                fMain.fInvEntry.Show()
                fMain.fInvEntry.BringToFront()
            Else
                EventFactory.Factory.RaiseOpenNewAPInvoiceEntryForm(0)
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("tsbInvoices_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("tsbInvoices_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' The Try block is empty, so a call only records its entry and elapsed time. The lookup uses
    ''' the GetMethod overload without binding flags, which finds public members. That matches here
    ''' because Reload has no Private modifier.
    ''' </summary>
    Sub Reload()
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("Reload", New System.Type() {}), "Dashboard Toolboxes.Vendors", False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("Reload", New System.Type() {}), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("Reload", New System.Type() {}), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the user for the import source. The rTops option runs ImportTopsVendors(True), and the
    ''' spreadsheet option opens the data mapper set to vendor imports. Cancelling or leaving both
    ''' options unchecked does nothing, and neither branch reloads the vendor list here.
    ''' </summary>
    Private Sub tsbImport_Click(sender As Object, e As EventArgs) Handles tsbImport.Click
        LoggingService.MethodTimeLogger.Enter(GetType(frmVendors).GetMethod("tsbImport_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim MTLStopwatch As Stopwatch = Stopwatch.StartNew
        Try

            Dim frmSIT = New frmSelectImportType
            If frmSIT.ShowDialog = DialogResult.OK Then
                If frmSIT.rTops.Checked Then
                    ImportTopsVendors(True)
                ElseIf frmSIT.rSpreadsheet.Checked Then
                    Dim F As New frmDataMapperStandard(gCore, DataImport.Globals.ImportTypes.Vendors)
                    F.ShowDialog()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmVendors).GetMethod("tsbImport_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), ex)
            Throw
        Finally
            MTLStopwatch.Stop
            LoggingService.MethodTimeLogger.Log(GetType(frmVendors).GetMethod("tsbImport_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, New System.Type() {GetType(System.Object), GetType(System.EventArgs)}, Nothing), MTLStopwatch.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

End Class
