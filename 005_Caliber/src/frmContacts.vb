' Shows the contacts linked to the current unit account in a grid and lets the user add, edit,
' view, delete, email and print a lease profile for them. LoadContacts runs a stored procedure for
' the current account. For each returned row it builds a UnitAccountContact and keeps it in the
' grid row's Tag, then adds one shaded row per family member that shares the same Tag. The toolbar
' handlers read the selected row's Tag and open frmContact as a modal dialog. They copy the role
' checkboxes back onto the UnitAccountContact, save it, reload the grid and raise RecordChanged on
' success. Button enablement comes from the user's role properties through LoadPermissions and the
' selection handler.
Imports APVBCheckPrinting
Imports APVBCentralDispersing
Imports ControlsLib.DJDataGridView
Imports System.ComponentModel
Imports CaliberData
Imports Caliber.Enums
Imports CommonObjects
Imports CommonClasses
Imports AlmeVo
Imports CaliberPrinting
Imports System.Windows.Forms.DataGridView
Imports Caliber.General_Functions

Public Class frmContacts
    ''' <summary>
    ''' Set by LoadPermissions when the user has neither contact-management role; the selection
    ''' handler reads it to keep Edit and Delete off for such users.
    ''' </summary>
    Private bReadOnly As Boolean = False

    ''' <summary>
    ''' Public entry point: rebuilds the grid for the current unit account, then recomputes toolbar
    ''' state from the user's roles.
    ''' </summary>
    Public Sub SelectUnitAccount()
        LoadContacts()
        LoadPermissions()
    End Sub
    Private Sub LoadContacts()
        ' Stays 0 when no unit account is current, and that value is what gets passed through
        ' iNull into the procedure call.
        Dim AcctID As Integer = 0
        Dim str As String = ""
        Dim dsData As New DataSet
        Dim sSQL As String = ""

        If Not Globals.gCore.CurrentUnitAccount Is Nothing Then AcctID = Globals.gCore.CurrentUnitAccount.ID

        ' The ID is an Integer, so only its digit form is concatenated into the EXEC text.
        sSQL = "EXEC LoadUnitAccountContacts " & xNullFunctions.iNull(AcctID, 1)
        Globals.DT.SelectFill(sSQL, "Con", dsData, str)

        ' Clearing first means each call rebuilds the grid entirely from the query result,
        ' discarding any row objects held from before.
        dgMain.ClearDG()
        For Each dr As DataRow In dsData.Tables("Con").Rows
            Dim r As New ControlsLib.DJDataGridViewRow
            ' Each contact is built from its data row plus connection parameters taken from the
            ' global data-access settings and the current user.
            Dim con As New Contact(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dr)
            Dim UnitAcctCont As New Common_Objects.UnitAccountContact
            UnitAcctCont.UnitAccountContactID = xNullFunctions.iNull(dr.Item("UnitAccountContactID"))
            UnitAcctCont.UnitAccount = Globals.gCore.CurrentUnitAccount
            UnitAcctCont.Contact = con
            UnitAcctCont.UnitAccountContactID = xNullFunctions.iNull(dr.Item("UnitAccountContactID"))
            ' bNull with a False default turns null role columns into unchecked flags.
            UnitAcctCont.IsOwner = xNullFunctions.bNull(dr.Item("IsOwner"), False)
            UnitAcctCont.IsPrimary = xNullFunctions.bNull(dr.Item("IsPrimary"), False)
            UnitAcctCont.IsOccupant = xNullFunctions.bNull(dr.Item("IsOccupant"), False)
            UnitAcctCont.IsPrimaryOccupant = xNullFunctions.bNull(dr.Item("IsPrimaryOccupant"), False)
            UnitAcctCont.Is3rdParty = xNullFunctions.bNull(dr.Item("Is3rdParty"), False)
            UnitAcctCont.IsRenter = xNullFunctions.bNull(dr.Item("IsRenter"), False)
            ' The IsACH column is optional; when the result set lacks it, ACH keeps the
            ' UnitAccountContact's own default.
            If dsData.Tables("Con").Columns.Contains("IsACH") Then
                UnitAcctCont.ACH = xNullFunctions.bNull(dr.Item("IsACH"), False)
            End If

            ' Every toolbar handler casts the selected row's Tag to UnitAccountContact, so any row
            ' added to this grid must carry one.
            r.Tag = UnitAcctCont
            ' Cell order is name, six role flags, the family-member flag (False for a contact
            ' row), ACH and an empty trailing cell; it must match the grid's column order.
            r.CreateCells(dgMain, con.DisplayName, IIf(UnitAcctCont.IsOwner, True, False), IIf(UnitAcctCont.IsPrimary, True, False), IIf(UnitAcctCont.IsOccupant, True, False), IIf(UnitAcctCont.IsPrimaryOccupant, True, False), IIf(UnitAcctCont.Is3rdParty, True, False), IIf(UnitAcctCont.IsRenter, True, False), False, IIf(UnitAcctCont.ACH, True, False), "")
            dgMain.Rows.Add(r)
            ' Family rows reuse the parent's Tag, so Edit, View and Print on them act on the
            ' parent contact; their family-member cell is True, which Delete and Edit check.
            For Each fm As FamilyMember In con.FamilyMembers
                Dim fmR As New ControlsLib.DJDataGridViewRow()
                fmR.Tag = UnitAcctCont
                fmR.DefaultCellStyle.BackColor = System.Drawing.Color.LightGoldenrodYellow

                fmR.CreateCells(dgMain, fm.Name, False, False, False, False, False, False, True, False, "")
                dgMain.Rows.Add(fmR)
            Next

        Next

        ' Applied once, after all rows are added.
        dgMain.SetProperties()
    End Sub
    Private Sub LoadPermissions()
        ' Read-only only when the user lacks both "Manage Unit Contacts" and its limited variant;
        ' the non-short-circuit And evaluates both role checks.
        If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit Contacts") And Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit Contacts (limited)") Then
            Me.bReadOnly = True
        Else
            Me.bReadOnly = False
        End If

        ' When not read-only only New is switched on here; Edit and Delete wait for the selection
        ' handler, which also needs a selected row.
        If bReadOnly Then
            tsbNew.Enabled = False
            tsbEdit.Enabled = False
            tsbDelete.Enabled = False
        Else
            tsbNew.Enabled = True
        End If

        ' These roles re-enable Edit and New even when read-only; a user holding only "Manage Unit
        ' Contact Addresses" ends with bReadOnly True but Edit and New enabled.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit Contact Addresses") Or _
          SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit Contacts (limited)") Then
            tsbEdit.Enabled = True
            tsbNew.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Prefers editing, falls back to viewing, and does nothing when both buttons are disabled.
    ''' </summary>
    Private Sub dgMain_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellDoubleClick
        If tsbEdit.Enabled Then
            tsbEdit.PerformClick()
        ElseIf tsbView.Enabled
            tsbView.PerformClick()
        End If
    End Sub

    Private Sub dgMain_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMain.SelectionChanged
        ' Example: with one row selected and bReadOnly False, View, Edit and Delete are on; with
        ' no selection all three go off.
        tsbView.Enabled = dgMain.SelectedRows.Count > 0
        tsbEdit.Enabled = dgMain.SelectedRows.Count > 0 And Not bReadOnly
        tsbDelete.Enabled = dgMain.SelectedRows.Count > 0 And Not bReadOnly
        ' The address role overrides the above, enabling Edit even with no selection; the Edit
        ' handler therefore checks SelectedRows.Count itself.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit Contact Addresses") Then
            tsbEdit.Enabled = True
            tsbNew.Enabled = True
        End If
    End Sub

    Private Sub tsbEdit_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        If dgMain.SelectedRows.Count > 0 Then
            ' The dialog is scoped to the current client's ID.
            Dim frmCont As New frmContact(Globals.gCore.CurrentClient.ClientID)
            Dim r As DataGridViewRow = Me.dgMain.SelectedRows.Item(0)
            Dim UnitAcctCont As Common_Objects.UnitAccountContact = r.Tag
            Dim con As Contact = UnitAcctCont.Contact

            frmCont.LoadForm(con, Globals.gCore.CurrentUnitAccount)
            ' The Tag is the parent's, so the grid cell is the only way to tell the dialog this
            ' row was a family member.
            frmCont.bIsFamilyMember = xNullFunctions.bNull(dgMain.GetCellValue(r, colFamilyMember.Index), False)
            frmCont.uCnt.chkOwner.Checked = UnitAcctCont.IsOwner
            frmCont.uCnt.chkPrimaryOwner.Checked = UnitAcctCont.IsPrimary
            ' An existing primary owner gets a locked checkbox with Tag True, so the flag cannot
            ' be cleared from this dialog; the same applies to primary occupant below.
            If UnitAcctCont.IsPrimary = True Then
                frmCont.uCnt.chkPrimaryOwner.Enabled = False
                frmCont.uCnt.chkPrimaryOwner.Tag = True
            End If
            frmCont.uCnt.chkOccupant.Checked = UnitAcctCont.IsOccupant
            frmCont.uCnt.chkPrimaryOccupant.Checked = UnitAcctCont.IsPrimaryOccupant
            If UnitAcctCont.IsPrimaryOccupant = True Then
                frmCont.uCnt.chkPrimaryOccupant.Enabled = False
                frmCont.uCnt.chkPrimaryOccupant.Tag = True
            End If
            frmCont.uCnt.chk3rdParty.Checked = UnitAcctCont.Is3rdParty
            frmCont.uCnt.chkRenter.Checked = UnitAcctCont.IsRenter
            ' Only OK writes back; otherwise the tagged object is left unchanged.
            If frmCont.ShowDialog = Windows.Forms.DialogResult.OK Then
                con = frmCont.CurrentContact
                Dim str As String = ""
                ' These assignments change the tagged object in place before Save runs.
                UnitAcctCont.UnitAccount = Globals.gCore.CurrentUnitAccount
                UnitAcctCont.Contact = con
                UnitAcctCont.IsOwner = frmCont.uCnt.chkOwner.Checked
                UnitAcctCont.IsPrimary = frmCont.uCnt.chkPrimaryOwner.Checked
                UnitAcctCont.IsOccupant = frmCont.uCnt.chkOccupant.Checked
                UnitAcctCont.IsPrimaryOccupant = frmCont.uCnt.chkPrimaryOccupant.Checked
                UnitAcctCont.Is3rdParty = frmCont.uCnt.chk3rdParty.Checked
                UnitAcctCont.IsRenter = frmCont.uCnt.chkRenter.Checked
                ' Save returns False and puts the failure text in str.
                If UnitAcctCont.Save(str) Then
                    LoadContacts()
                    RaiseEvent RecordChanged(con)
                Else
                    MsgBox(str, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    ' Reloading after a failed save replaces the in-place changes with the stored
                    ' state, so the grid does not show unsaved flags.
                    LoadContacts()
                End If
            End If

            ' The dialog is disposed and closed whatever the result, followed by a forced
            ' collection and finalizer wait.
            frmCont.Dispose()
            frmCont.Close()
            frmCont = Nothing
            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()
        End If
    End Sub

    ''' <summary>
    ''' Read-only counterpart of Edit: nothing is saved whatever the dialog returns.
    ''' </summary>
    Private Sub tsbView_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick
        If dgMain.SelectedRows.Count > 0 Then
            Dim frmCont As New frmContact(Globals.gCore.CurrentClient.ClientID)
            Dim UnitAcctCont As Common_Objects.UnitAccountContact = dgMain.SelectedRows.Item(0).Tag
            Dim con As Contact = UnitAcctCont.Contact

            ' Unlike Edit, LoadForm gets an extra False argument here.
            frmCont.LoadForm(con, Globals.gCore.CurrentUnitAccount, False)

            ' Only owner, primary owner and occupant are copied; the other role checkboxes keep
            ' whatever LoadForm set.
            frmCont.uCnt.chkOwner.Checked = UnitAcctCont.IsOwner
            frmCont.uCnt.chkPrimaryOwner.Checked = UnitAcctCont.IsPrimary
            frmCont.uCnt.chkOccupant.Checked = UnitAcctCont.IsOccupant
            frmCont.ShowDialog()
            frmCont.Dispose()
            frmCont.Close()
            GCwrap.Collect()
            GCwrap.WaitForPendingFinalizers()
        End If
    End Sub
    ''' <summary>
    ''' Raised only after a successful save from Edit or New, carrying the contact the dialog
    ''' returned.
    ''' </summary>
    Public Event RecordChanged(ByRef c As CommonClasses.Contact)

    Private Sub tsbNew_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        Dim frmCont As New frmContact(Globals.gCore.CurrentClient.ClientID)
        Dim con As Contact = Nothing
        ' A Nothing contact is passed so the dialog starts a new record.
        frmCont.LoadForm(con, Globals.gCore.CurrentUnitAccount)

        ' Only when the account already has rows: the full role marks the primary checkbox's Tag,
        ' while the address role unchecks primary. With an empty grid neither runs.
        If dgMain.Rows.Count > 0 Then
            If SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit Contacts") Then
                frmCont.uCnt.chkPrimaryOwner.Tag = True
            ElseIf SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit Contact Addresses") Then
                frmCont.uCnt.chkPrimaryOwner.Checked = False
            End If
        End If

        If frmCont.ShowDialog = Windows.Forms.DialogResult.OK Then
            con = frmCont.CurrentContact
            ' A fresh UnitAccountContact with no ID assigned, unlike Edit, which reuses the tagged
            ' one.
            Dim newUnitAcctCont As New Common_Objects.UnitAccountContact
            Dim str As String = ""
            newUnitAcctCont.UnitAccount = Globals.gCore.CurrentUnitAccount
            newUnitAcctCont.Contact = con
            newUnitAcctCont.IsOwner = frmCont.uCnt.chkOwner.Checked
            newUnitAcctCont.IsPrimary = frmCont.uCnt.chkPrimaryOwner.Checked
            newUnitAcctCont.IsOccupant = frmCont.uCnt.chkOccupant.Checked
            newUnitAcctCont.IsPrimaryOccupant = frmCont.uCnt.chkPrimaryOccupant.Checked
            newUnitAcctCont.Is3rdParty = frmCont.uCnt.chk3rdParty.Checked
            newUnitAcctCont.IsRenter = frmCont.uCnt.chkRenter.Checked
            If newUnitAcctCont.Save(str) Then
                LoadContacts()
                RaiseEvent RecordChanged(con)
            Else
                MsgBox(str, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End If
        End If
        frmCont.Dispose()
        frmCont.Close()
        frmCont = Nothing
        GCwrap.Collect()
        GCwrap.WaitForPendingFinalizers()
    End Sub

    Private Sub tsbDelete_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        If dgMain.SelectedRows.Count > 0 Then
            ' Family rows are refused because removing them belongs to the contact record's
            ' family-members tab.
            If xNullFunctions.bNull(dgMain.GetCellValue(dgMain.SelectedRows(0), colFamilyMember.Index), False) Then
                MsgBox("You cannot delete a family member from this toolbox.  You must open the contact record (double-click) and remove the family member from family members tab.", MsgBoxStyle.Exclamation, "Unauthorized Action")
                Exit Sub
            End If
            Dim UnitAcctCont As Common_Objects.UnitAccountContact = dgMain.SelectedRows.Item(0).Tag
            ' The primary contact is refused outright; another contact must be made primary first.
            If UnitAcctCont.IsPrimary Then
                MsgBox("You cannot delete the primary contact for this unit account, in order to delete this contact you must designate another contact as primary.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            If MsgBox("Are you sure that you wish to permanently delete this contact record.", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.Yes Then

                Dim con As Contact = UnitAcctCont.Contact
                Dim str As String = ""
                ' On failure the grid is left untouched and the error text is shown.
                If Not UnitAcctCont.Delete(str) Then
                    MsgBox(str, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                ' LoadContacts rebuilds the grid anyway, so the removal only matters until the
                ' reload finishes.
                dgMain.Rows.Remove(dgMain.SelectedRows.Item(0))
                LoadContacts()
            End If
        End If
        

    End Sub

    Private Sub tsbEmail_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEmail.ItemClick
        Dim str As String = ""
        Dim al As New ArrayList
        Dim UnitAcctCont As Common_Objects.UnitAccountContact = Nothing
        ' Collects addresses across every selected row, skipping duplicates, so an address shared
        ' by two contacts appears once.
        For Each r As DataGridViewRow In dgMain.SelectedRows
            UnitAcctCont = r.Tag
            Dim con As Contact = UnitAcctCont.Contact
            For Each ea As CommonClasses.EmailAddress In con.EmailAddresses
                If Not al.Contains(ea.Email) Then al.Add(ea.Email)
            Next
        Next
        ' Joins with "; ", e.g. two addresses a@x and b@y give "a@x; b@y".
        For i As Integer = 0 To al.Count - 1
            If str = "" Then
                str = al(i)
            Else
                str &= "; " & al(i)
            End If
        Next
        ' usr is only used to ask whether the user prefers the default email client.
        Dim usr As New UserLibrary.User
        Dim err As String = ""
        If str <> "" Then
            Dim connParams As New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
            Dim CaliberEmailParams As List(Of EmailLibrary.Classes.FieldCodeHelper) = New List(Of EmailLibrary.Classes.FieldCodeHelper)
            Dim fromAddress As String = ""
            Dim fromName = ""
            Dim mgr As String = ""
            Dim mgrEmail As String = ""
            Dim groupName As String = ""
            ' UnitAcctCont is whichever row the loop visited last, so sender parameters come from
            ' that contact; with no selection str stays empty and this branch is skipped.
            Functions.GetEmailParameters(AlmeVo.Enums.ObjectTypes.Contacts, UnitAcctCont.Contact.ContactID, UnitAcctCont.UnitAccount.ClientID, UnitAcctCont.UnitAccount.GroupID, fromAddress, fromName, mgr, mgrEmail, groupName)
            ' Field codes for the email templates; work-order and violation codes are empty
            ' because they do not apply to contacts.
            CaliberEmailParams.AddRange(New EmailLibrary.Classes.FieldCodeHelper() {
                    New EmailLibrary.Classes.FieldCodeHelper("[Name]", fromName),
                    New EmailLibrary.Classes.FieldCodeHelper("[Manager]", mgr),
                    New EmailLibrary.Classes.FieldCodeHelper("[ManagerEmail]", mgrEmail),
                    New EmailLibrary.Classes.FieldCodeHelper("[ClientName]", groupName),
                    New EmailLibrary.Classes.FieldCodeHelper("[WONum]", ""),
                    New EmailLibrary.Classes.FieldCodeHelper("[WorkOrderNumber]", ""),
                    New EmailLibrary.Classes.FieldCodeHelper("[ViolationNumber]", "")
                    })
            ' The built-in email form is used when email beta is on and the user has not chosen
            ' the default client; otherwise a mailto link is launched.
            If EmailLibrary.Email.IsEmailBeta(connParams) And Not usr.UseDefaultEmailClient(connParams, SharedObjects.Globals.gUsr.RefID, err) Then
                Dim frm As New EmailFormsLibrary.Forms.frmMain(str, EmailLibrary.Email.EmailProviders.Caliber, connParams, EmailLibrary.Email.EmailSettingTypes.EmailSettings, False, Nothing, "", "", False, -1, 0, CaliberEmailParams)

                frm.Show()
            Else
                ' A failure to start the mail handler is reported instead of being raised.
                Try
                    System.Diagnostics.Process.Start("mailto:" & str)
                Catch ex As Exception
                    MsgBox("Email client failed to start.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End Try
            End If
        Else
            MsgBox("There are no email recipients associated with these contacts.", MsgBoxStyle.Exclamation, "No Email Recipients")
        End If

    End Sub

    Private Sub tsbPrint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        If dgMain.SelectedRows.Count > 0 Then
            ' The date picked here becomes the report's end date.
            Dim frm As New SharedObjects.frmSelectDate("Select End Date For Lease Profile Report.")
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Uses the first selected row; a family-member row resolves to its parent contact
                ' through the shared Tag.
                Dim con As Contact = CType(dgMain.SelectedRows.Item(0).Tag, Common_Objects.UnitAccountContact).Contact
                Dim rep As New Reports.LeaseProfile(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), Globals.gCore.CurrentUnitAccount.ID, con.ContactID, Globals.gCore.CurrentClient.ClientID, frm.SelectedDate)

                ' DoEvents lets the wait cursor appear before the report runs.
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                Dim str As String = ""
                ' On failure the cursor is restored before the message, and no viewer opens.
                If rep.RunReport(str) = False Then
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    MsgBox(str, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                Me.Cursor = Cursors.Default
                Application.DoEvents()

                ReportGenUtility.Functions.ShowReportViewer(rep)
            End If
        End If
    End Sub
End Class
