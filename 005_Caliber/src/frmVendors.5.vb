' Handles the toolbar actions of a vendors dashboard toolbox: adding, editing, deleting,
' refreshing, printing and converting "other payee" records in dgOtherPayees, merging vendors
' listed in dgMain, and subscribing to a vendor reload event when the form loads. Every handler
' wraps its work the same way: it calls the method timing logger on entry, starts a stopwatch,
' shows errors from the body in a message box, logs and rethrows anything that gets past that, and
' logs the elapsed time in Finally. Payee edits pass through an APClasses.Payee built from the
' DataRow held in a grid row's Tag, then through a dialog, and on OK the dialog's Payee values are
' written back to the grid and the DataRow. Conversion and merging run database steps in a fixed
' order and stop at the first step that fails.
Imports System.Reflection
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Partial Public Class frmVendors
    Inherits Common_Objects.ToolboxBase

    Private Sub tsbAddOtherPayee_ItemClick(sender As Object, e As ItemClickEventArgs) _
        Handles tsbAddOtherPayee.ItemClick
        ' Purpose: Add an Other Payee
        '
        ' Called by: this class
        ' Calls:     AP___Invoice_Entry.frmPayee, LoadOtherPayees

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        ' The stopwatch starts after the Enter call, so the time logged in Finally covers the
        ' whole handler, including the time the dialog is open.
        Dim sw = Stopwatch.StartNew
        ' The inner Catch shows any error from the body in a message box and swallows it, so the
        ' outer Catch only logs and rethrows what escapes that. Finally also runs on Exit Sub, so
        ' a cancelled dialog still logs its elapsed time.
        Try
            Try

                ' A Payee built without a DataRow is a blank record, so the ClientID handed to the
                ' dialog is whatever default the new object holds.
                Dim m_Payee As New APClasses.Payee(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                ' The type is set before the dialog opens so that the dialog, and the row added
                ' afterwards, both carry the OtherPayee type.
                m_Payee.PayeeType = ObjectTypes.OtherPayee
                Dim frm As New AP___Invoice_Entry.frmPayee(m_Payee, mDSClients, True, False, m_Payee.ClientID)

                Dim r As DataRow
                ' On cancel nothing is added to mOtherPayees.
                If frm.ShowDialog <> DialogResult.OK Then Exit Sub

                ' The new row takes its values from frm.Payee, the object the dialog returns, not
                ' from the local object created above.
                r = mOtherPayees.Tables("OP").NewRow
                m_Payee = frm.Payee
                r.Item("PayeeID") = m_Payee.PayeeID
                r.Item("PayeeType") = m_Payee.PayeeType
                r.Item("ClientID") = m_Payee.ClientID
                r.Item("PayeeName") = m_Payee.PayeeName
                r.Item("Address1") = m_Payee.Address.Address1
                r.Item("Address2") = m_Payee.Address.Address2
                r.Item("City") = m_Payee.Address.City
                r.Item("State") = m_Payee.Address.State
                r.Item("Zip") = m_Payee.Address.Zip
                r.Item("Country") = m_Payee.Address.Country
                ' The row goes into the "OP" table and mSelectedPayee is set to the new ID before
                ' LoadOtherPayees runs, so the reload starts from both.
                mOtherPayees.Tables("OP").Rows.Add(r)
                mSelectedPayee = m_Payee.PayeeID
                LoadOtherPayees()
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub
    Private Sub tsbEditOtherPayee_ItemClick(sender As Object, e As ItemClickEventArgs) _
        Handles tsbEditOtherPayee.ItemClick
        ' Purpose: Edit an Other Payee from the list
        '
        ' Called by: this class
        ' Calls:     AP___Invoice_Entry.frmPayee

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            Try
                ' With no selected row the click does nothing and shows no message.
                If dgOtherPayees.SelectedRows.Count > 0 Then

                    ' The Payee is rebuilt from the DataRow stored in the Tag of the first
                    ' selected row. If the Tag does not hold a DataRow, the cast throws and the
                    ' inner Catch shows the error.
                    Dim m_Payee As New APClasses.Payee(CType(
                                                           dgOtherPayees.SelectedRows(0).Tag,
                                                           DataRow), DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                    Dim frm As New AP___Invoice_Entry.frmPayee(m_Payee, mDSClients, True, False, m_Payee.ClientID)

                    Dim r As DataGridViewRow
                    If frm.ShowDialog <> DialogResult.OK Then Exit Sub

                    m_Payee = frm.Payee
                    r = dgOtherPayees.SelectedRows(0)
                    ' Only column 0, the name shown in the grid, is updated in place. The other
                    ' values are kept only in the backing DataRow.
                    dgOtherPayees.SetCellValue(r, 0, m_Payee.PayeeName)

                    ' Writing back into the Tag's DataRow keeps it in step with the dialog, so a
                    ' later edit, delete, convert or print that rebuilds a Payee from the row sees
                    ' the new values. PayeeID and PayeeType are left as they were.
                    With CType(r.Tag, DataRow)
                        .Item("PayeeName") = m_Payee.PayeeName
                        .Item("Address1") = m_Payee.Address.Address1
                        .Item("Address2") = m_Payee.Address.Address2
                        .Item("City") = m_Payee.Address.City
                        .Item("State") = m_Payee.Address.State
                        .Item("Zip") = m_Payee.Address.Zip
                        .Item("Country") = m_Payee.Address.Country
                        .Item("ClientID") = m_Payee.ClientID

                    End With

                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub
    Private Sub tsbDeleteOtherPayee_ItemClick(sender As Object, e As ItemClickEventArgs) _
        Handles tsbDeleteOtherPayee.ItemClick
        ' Purpose: Delete an Other Payee from the list
        '
        ' Called by: this class

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            Try
                If dgOtherPayees.SelectedRows.Count > 0 Then
                    Dim row As DataGridViewRow = dgOtherPayees.SelectedRows(0)

                    Dim m_Payee As New APClasses.Payee(CType(row.Tag, DataRow), DT.ConnectionString, DT.URL,
                                                       DT.ConnectionType, gUsr.RefID)

                    Dim s As String
                    ' AllowDelete is checked before the confirmation prompt, so the user is never
                    ' asked to confirm a delete that would be refused.
                    If Not m_Payee.AllowDelete Then
                        MsgBox("This payee cannot be deleted, because it has invoices associated with it.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' The prompt offers only Yes and No, and only No cancels.
                    If MsgBox("Are you sure that you wish to permanently delete this payee?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then Exit Sub
                    s = ""
                    ' Delete returns False on failure and leaves its message in the string passed
                    ' in, which is then shown. The grid row is removed only after Delete succeeds.
                    If Not m_Payee.Delete(s) Then
                        MsgBox(s, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    dgOtherPayees.RemoveRow(row)
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    Private Sub tsbRefreshOther_ItemClick(sender As Object, e As ItemClickEventArgs) _
        Handles tsbRefreshOther.ItemClick
        ' Purpose: Refresh Other Payees list
        '
        ' Called by: this class
        ' Calls:     LoadOtherPayees

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        ' This handler has no inner Try, so any error here is logged and rethrown without a
        ' message box.
        Try

            ' The grid is cleared, the data set disposed and set to Nothing, and the selection
            ' reset to 0, in that order, before LoadOtherPayees runs.
            dgOtherPayees.ClearDG()
            mOtherPayees.Dispose()
            mOtherPayees = Nothing
            mSelectedPayee = 0

            LoadOtherPayees()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub
    Private Sub tsbConvertToVendor_ItemClick(sender As Object, e As ItemClickEventArgs) _
        Handles tsbConvertToVendor.ItemClick
        ' Purpose: Convert an Other Payee to a Vendor
        '
        ' Called by: this class
        ' Calls:     AP___Vendor_Management.frmDXMain

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try
            Try
                Dim s, SQL As String
                SQL = ""
                ' With no selection there is no prompt. The confirmation comes before any object
                ' is built or saved.
                If dgOtherPayees.SelectedRows.Count > 0 Then
                    If MsgBox("Are you sure that you wish to convert this payee to a vendor?  This action cannot be undone.",
                              MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then Exit Sub
                    Dim row As DataGridViewRow = dgOtherPayees.SelectedRows(0)

                    Dim m_Payee As New APClasses.Payee(CType(row.Tag, DataRow), DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                    Dim m_Vendor As New APClasses.Vendor(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                    s = ""
                    ' Name and address are copied field by field, including UnitNumber, which the
                    ' add and edit handlers never set on the grid row.
                    m_Vendor.CompanyName = m_Payee.PayeeName
                    m_Vendor.Address.Address1 = m_Payee.Address.Address1
                    m_Vendor.Address.Address2 = m_Payee.Address.Address2
                    m_Vendor.Address.City = m_Payee.Address.City
                    m_Vendor.Address.State = m_Payee.Address.State
                    m_Vendor.Address.Country = m_Payee.Address.Country
                    m_Vendor.Address.UnitNumber = m_Payee.Address.UnitNumber
                    m_Vendor.Address.Zip = m_Payee.Address.Zip

                    m_Vendor.SameAsLocation = True

                    ' The vendor is saved first so that its VendorID exists for the stored
                    ' procedure and assignment calls that follow.
                    If Not m_Vendor.Save(s) Then
                        MsgBox(s, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' Three integer parameters (new VendorID, PayeeID and the user's RefID) are
                    ' gathered in an ArrayList and then cast to an OleDbParameter array for
                    ' ExecuteSP.
                    Dim params As OleDb.OleDbParameter() = CType(New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, m_Vendor.VendorID, "@VendorID"),
                                                                                     BuildParam.BuildParam(OleDb.OleDbType.Integer, m_Payee.PayeeID, "@PayeeID"),
                                                                                     BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID")
                                                                                     }.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                    ' The steps run in order: save the vendor, UpgradePayeeToVendor, then
                    ' SaveNewVendorAssignments. A failure shows the message and exits, leaving the
                    ' earlier steps done and the payee row still in the grid. For example, if the
                    ' upgrade fails, the saved vendor remains.
                    If Not DT.ExecuteSP("[UpgradePayeeToVendor]", params, s) Then
                        MsgBox(s, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' The payee's ClientID is handed to SaveNewVendorAssignments together with the
                    ' new VendorID, each passed through xNullFunctions.iNull.
                    SQL = "EXEC [SaveNewVendorAssignments] " & [xNullFunctions].iNull(m_Vendor.VendorID) & ", " & [xNullFunctions].iNull(m_Payee.ClientID)
                    If Not DT.ExecuteSQL(SQL, s) Then
                        MsgBox(s, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                    ' These steps run only after all three database steps succeed. The vendors tab
                    ' is selected and the vendor management dialog opened on the new vendor, and
                    ' LoadVendors runs after the dialog closes so the list shows any changes made
                    ' in it.
                    dgOtherPayees.RemoveRow(row)
                    TabControl1.SelectedTabPage = tpVendors
                    Dim frm As New AP___Vendor_Management.frmDXMain(m_Vendor.VendorID, gUsr, gMgmtCO.TrackVendorInsurance)
                    frm.ShowDialog()
                    LoadVendors()

                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub
    Private Sub tsbPrintOtherPayees_ItemClick(sender As Object, e As ItemClickEventArgs) _
    Handles tsbPrintOtherPayees.ItemClick
        ' Purpose: Print Other Payees list
        '
        ' Called by: this class
        ' Calls:     Reports.DataGridReport

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try

            Dim m_Print As New frmSelectVendorReportType(True)
            Dim IntReportType As Integer = 0

            ' Only Cancel stops here. ReportType 0 prints the grid, 1 opens invoice options for
            ' the selected payee, and any other value does nothing.
            If m_Print.ShowDialog = DialogResult.Cancel Then Exit Sub

            IntReportType = m_Print.ReportType

            If IntReportType = 0 Then

                ' The report is built directly from the dgOtherPayees grid, so it prints the rows
                ' as they are currently loaded.
                Dim rpt As New Reports.DataGridReport(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dgOtherPayees, "Other Payees",
                                                      "", 2, 0)
                Dim s As String = ""
                rpt.RunReport(s)
                ReportGenUtility.Functions.ShowReportViewer(rpt, False)

            ElseIf IntReportType = 1 Then
                ' Only the report type 1 branch has its own Try. An error in the type 0 branch
                ' reaches the outer Catch, which logs and rethrows it.
                Try
                    If dgOtherPayees.SelectedRows.Count > 0 Then
                        Dim m_Payee As New APClasses.Payee(CType(dgOtherPayees.SelectedRows(0).Tag, DataRow), DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                        Dim frm As New AP___Vendor_Management.frmSelectInvoicesOptions(m_Payee.PayeeID, ObjectTypes.OtherPayee, m_Payee.PayeeName)
                        frm.ShowDialog()

                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                End Try

            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub
    Private Sub tsbMergeVendor_Click(sender As Object, e As EventArgs) Handles tsbMergeVendor.Click
        ' Purpose: Merge selected vendor with another selected vendor
        '          This operation will allow the user to select one or more vendors to merge with the selected
        '          vendor.
        '
        ' Called by: this class
        ' Calls:     LoadVendors, Common_Objects.frmVendorMergeSelector

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew

        Try
            Try

                ' A vendor must be selected because it becomes the merge target whose VendorID
                ' every call below receives.
                If dgMain.SelectedRows.Count <= 0 Then
                    MsgBox("You must first select a vendor to begin a merge operation.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                Dim errMsg$
                errMsg = ""
                ' The target ID comes from the VendorID column of the row's DataRow, while the
                ' name comes from the grid's column 0 cell.
                Dim newVendorID As Integer = CInt(CType(dgMain.SelectedRows(0).Tag, DataRow).Item("VendorID"))
                Dim vendorName As String = dgMain.GetCellValue(dgMain.SelectedRows(0), 0).ToString
                Dim frm As New Common_Objects.frmVendorMergeSelector(dgMain, newVendorID, vendorName)

                ' Show the screen that allows the user the chance to select other vendors to merge with the selected vendor
                If frm.ShowDialog() <> DialogResult.OK Then
                    Exit Sub
                End If

                ' Process the merge operation for the selected vendors to the selected vendor
                Dim mergeIDs As ArrayList = frm.SelectedMergeIDs

                ' Each chosen ID is merged into the target one call at a time. For example, with
                ' target 10 and chosen IDs 12 and 15, MergeVendor runs with 12→10 and then 15→10.
                ' If the second call fails, the first merge stays applied and both LoadVendors and
                ' the completion message are skipped.
                For Each mergeID As Integer In mergeIDs
                    Dim params As OleDb.OleDbParameter() = CType(New ArrayList From {BuildParam.BuildParam(OleDb.OleDbType.Integer, mergeID, "@OldVendorID"),
                                                                                     BuildParam.BuildParam(OleDb.OleDbType.Integer, newVendorID, "@NewVendorID"),
                                                                                     BuildParam.BuildParam(OleDb.OleDbType.Integer, gUsr.RefID, "@UserID")
                                                                                     }.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                    ' errMsg receives only the error text returned by the call.
                    If Not DT.ExecuteSP("[MergeVendor]", params, errMsg) Then
                        MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If

                Next

                LoadVendors()
                ' With 1 ID the text reads "Operation complete,  1 vendor have been merged." and
                ' with 3 IDs it reads "Operation complete, 3 vendors have been merged." An empty
                ' list skips the loop and reports 0 vendors.
                MsgBox("Operation complete, " & IIf(mergeIDs.Count = 1, " 1 vendor ", mergeIDs.Count.ToString + " vendors ") & "have been merged.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

    Private Sub frmVendors_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Purposes: Initial form load
        '
        ' Called by: this class

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Dashboard Toolboxes.Vendors", New Object() {sender, e}, False)
        Dim sw = Stopwatch.StartNew
        Try

            'Add Subscriptions
            AddHandler EventFactory.Factory.ReloadVendors, AddressOf LoadVendors

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop

            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Vendors")
        End Try
    End Sub

End Class
