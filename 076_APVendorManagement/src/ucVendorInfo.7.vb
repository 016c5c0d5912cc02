' Handles part of a vendor editing control: context menu and toolbar events, plus helper methods
' for clearing, starting and leaving an edit. Activity type renames and deletes go straight to the
' database through DT and then update the checked list in place. Contact adds, edits and deletes
' only change curVendor.Contacts in memory, marking each object's ObjectState, setting State to
' Editing and enabling btnSave. The contact list keeps the primary contact first and the other
' contacts in name order, and ReloadContacts refreshes the grid after each change. curVendor,
' State and btnSave are the state these handlers share.
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils
#Region " Imports "

Imports System.ComponentModel
Imports System.Reflection.Emit
Imports System.Xml.Serialization
Imports APInvoiceEntry.APInvoiceEntry
Imports ControlsLib
Imports DevExpress.Data
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.XtraMessageBox
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraGrid.Columns
Imports System.Runtime.InteropServices
Imports APClasses
Imports Common_Objects
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals

#End Region

#Region " Classes "

#Region " clsStatus "

#End Region

#Region " Structures "

#End Region

#End Region

Partial Public Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " enums, structures, classes "

#End Region

#Region " Private Variables "

#End Region

#Region " Controls "

#End Region

#Region " Events "

#End Region

#Region " Control Events "

#Region " Activity Type Events (DEV) "


    Private Sub EditActivityTypeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditActivityTypeToolStripMenuItem.Click


        ' Every later step reads SelectedItem, so nothing happens without a selection.
        If clstActivityTypes.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim sVendorActvityTypeName As String = ""
        Dim errMessage As String = ""
        Dim sSQL As String = ""

        ' The input box is pre-filled with the current text. Cancelling or clearing it yields an
        ' empty string, which the next check treats as no change.
        sVendorActvityTypeName = InputBox("Please enter your changes to this vendor activity type", "Edit Vendor Activity Type", CType(clstActivityTypes.SelectedItem, ListItem).Text)
        Dim ActivityTypeID As Integer = 0
        Dim RowCount As Integer = 0
        Dim bSQLDidWork As Boolean = False
        ' The checked state is captured now because the item is removed and re-inserted below, and
        ' the new item would otherwise start unchecked.
        Dim bSelected As Boolean = clstActivityTypes.GetItemChecked(clstActivityTypes.SelectedIndex)

        ' The update runs only when the new name is not empty and differs exactly from the old
        ' one.
        If sVendorActvityTypeName <> "" And sVendorActvityTypeName <> CType(clstActivityTypes.SelectedItem, ListItem).Text Then
            Dim bUnique As Boolean = False

            ' bUnique becomes True when any item, the selected one included, matches the new name
            ' after trimming and lowercasing. A match blocks the update. So a change only in case,
            ' such as "Freight" to "freight", is reported as a duplicate.
            For Each li As ListItem In clstActivityTypes.Items
                If li.Text.Trim.ToLower = sVendorActvityTypeName.Trim.ToLower() Then
                    bUnique = True
                    Exit For
                End If
            Next

            If Not bUnique Then
                ' sNull and iNull format each value for the SQL text. The stored procedure
                ' receives the new name, the current user's RefID and the item's ID.
                sSQL = "EXEC UpdateVendorActivityType " & sNull(sVendorActvityTypeName, 1) & ", " & iNull(gUsr.RefID, 1) & ", " & iNull(CType(clstActivityTypes.SelectedItem, ListItem).Value, 1)
                bSQLDidWork = DT.SelectScalarInteger(sSQL, RowCount, errMessage)

                If bSQLDidWork Then
                    ' The ID is read before the item is removed, because SelectedItem is no longer
                    ' valid after the Remove.
                    ActivityTypeID = CInt(CType(clstActivityTypes.SelectedItem, ListItem).Value)
                    clstActivityTypes.Items.Remove(clstActivityTypes.SelectedItem)
                    Dim li As New ListItem(sVendorActvityTypeName, ActivityTypeID)
                    Dim bAdded As Boolean = False

                    ' The renamed item goes before the first item whose text compares greater,
                    ' which keeps the list sorted. For example, with items "Alpha" and "Delta", a
                    ' rename to "Charlie" is inserted at index 1, before "Delta".
                    For Count As Integer = 0 To clstActivityTypes.Items.Count - 1
                        If CType(clstActivityTypes.Items(Count), ListItem).Text > sVendorActvityTypeName Then
                            clstActivityTypes.Items.Insert(Count, li)
                            bAdded = True
                            Exit For
                        End If
                    Next

                    ' No existing text compared greater, so the new name sorts last and is
                    ' appended.
                    If Not bAdded Then
                        clstActivityTypes.Items.Add(li)
                    End If

                    ' The new item is selected first, so that SelectedIndex points at it when the
                    ' saved checked state is restored.
                    clstActivityTypes.SelectedItem = li
                    clstActivityTypes.SetItemChecked(clstActivityTypes.SelectedIndex, bSelected)
                End If

            Else
                MsgBox("The vendor activity type '" & sVendorActvityTypeName & "' already exists. Please try again.", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Duplicate Vendor Activity Type")
            End If
        End If

    End Sub

    Private Sub DeleteActivityTypeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteActivityTypeToolStripMenuItem.Click


        If clstActivityTypes.SelectedItem Is Nothing Then
            Exit Sub
        End If

        Dim sVendorActvityTypeName As String = ""
        Dim errMessage As String = ""
        Dim sSQL As String = ""

        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
        If MsgBox("Are you sure you want to delete this vendor activity type?", CType(MsgBoxStyle.YesNo, MsgBoxStyle) Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Confirm Delete") = CType(MsgBoxResult.Yes, MsgBoxResult) Then
            sSQL = "EXEC DeleteObject " & AlmeVo.Enums.ObjectTypes.VendorActivityType & ", " & iNull(iNull(CType(clstActivityTypes.SelectedItem, ListItem).Value, 1), 1) & ", " & iNull(gUsr.RefID, 1)
            DT.ExecuteSQL(sSQL, errMessage, Nothing)
            ' ExecuteSQL reports failure only through errMessage. The list item is removed only
            ' when that message stays empty, so a failed delete leaves the list unchanged.
            If errMessage = "" Then
                clstActivityTypes.Items.Remove(clstActivityTypes.SelectedItem)
            Else
                MsgBox(errMessage, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "Delete Vendor Activity Type")
            End If
        End If


    End Sub

#End Region

#Region " Contacts Events "

    Private Sub cmnuContacts_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuContacts.Opening

        ' In read-only mode the menu does not open at all. Otherwise, Edit and Delete are enabled
        ' only when a grid row is selected.
        If Not bReadOnly Then
            EditContactToolStripMenuItem.Enabled = (gvContacts.GetSelectedRows.Count > 0)
            DeleteContactToolStripMenuItem.Enabled = (gvContacts.GetSelectedRows.Count > 0)
        Else
            e.Cancel = True
        End If

    End Sub

    Private Sub tsbNewVendorContact_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNewVendorContact.ItemClick

        ' The contact object is built before the dialog is shown. If the dialog is cancelled, it
        ' is simply dropped.
        Dim newContact As New VendorContact(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
        Dim contactForm As New frmVendorContact

        contactForm.txtName.Text = ""
        contactForm.txtTitle.Text = ""
        contactForm.txtPhone.Text = ""
        contactForm.txtMobile.Text = ""
        contactForm.txtFax.Text = ""
        contactForm.txtEmail.Text = ""
        contactForm.txtUserID.Text = ""
        contactForm.txtPassword.Text = ""
        contactForm.chkIsPrimary.Checked = False

        Dim bHasPrimary As Boolean = False
        Dim iRowCount As Integer

        ' Scans the grid's rows, not curVendor.Contacts, for an existing primary contact. If none
        ' is found, the new contact defaults to primary.
        For iRowCount = 0 To gvContacts.RowCount - 1
            Dim curContact As VendorContact = CType(gvContacts.GetRow(gvContacts.GetRowHandle(iRowCount)), VendorContact)

            If curContact.IsPrimary Then
                bHasPrimary = True
            End If
        Next

        If Not bHasPrimary Then
            contactForm.chkIsPrimary.Checked = True
        End If

        If contactForm.ShowDialog() = DialogResult.OK Then
            newContact.Name = contactForm.txtName.Text
            newContact.Title = contactForm.txtTitle.Text
            newContact.Phone = contactForm.txtPhone.Text
            newContact.Mobile = contactForm.txtMobile.Text
            newContact.Fax = contactForm.txtFax.Text
            newContact.Email = contactForm.txtEmail.Text
            newContact.Username = contactForm.txtUserID.Text
            newContact.Password = contactForm.txtPassword.Text
            newContact.IsPrimary = contactForm.chkIsPrimary.Checked
            newContact.VendorID = curVendor.VendorID
            newContact.ObjectState = ObjectStates.NewObject
            ' Setting State to Editing makes UnsavedChanges prompt before leaving, and btnSave
            ' lets the user save.
            State = FormStates.Editing
            btnSave.Enabled = True

            ' A new primary contact demotes every current primary, including ones already marked
            ' Deleted, and then takes index 0.
            If newContact.IsPrimary Then
                For Each contact As VendorContact In curVendor.Contacts
                    If contact.IsPrimary Then
                        contact.IsPrimary = False
                        ' The leading asterisk is stripped from a demoted contact's name, so the
                        ' prefix stays only with contacts still marked primary.
                        If contact.Name.StartsWith("*") Then
                            contact.Name = contact.Name.Substring(1)
                        End If

                        ' A Deleted state is kept, so that demoting a contact never brings back
                        ' one that is pending deletion.
                        If Not contact.ObjectState = ObjectStates.Deleted Then
                            contact.ObjectState = ObjectStates.Dirty
                        End If
                    End If
                Next
                curVendor.Contacts.Insert(0, newContact)
            Else
                Dim bInserted As Boolean = False
                ' Non-primary contacts are inserted before the first non-primary contact whose
                ' name compares greater, which keeps name order after the primary. For example,
                ' with primary "*Ann", then "Bob" and "Dan", adding "Cal" inserts at index 2.
                For Count As Integer = 0 To curVendor.Contacts.Count - 1
                    Dim curContact As VendorContact = curVendor.Contacts(Count)
                    If Not curContact.IsPrimary And curContact.Name > newContact.Name Then
                        curVendor.Contacts.Insert(curVendor.Contacts.IndexOf(curContact), newContact)
                        bInserted = True
                        Exit For
                    End If
                Next
                ' No later name was found, so the contact goes at the end.
                If Not bInserted Then
                    curVendor.Contacts.Add(newContact)
                End If
            End If
            ReloadContacts()
        End If
    End Sub

    Private Sub tsbEditVendorContact_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbEditVendorContact.ItemClick

        If gvContacts.GetSelectedRows.Count > 0 Then
            Dim contact As VendorContact = CType(gvContacts.GetRow(gvContacts.GetSelectedRows(0)), VendorContact)
            Dim contactForm As New frmVendorContact

            ' The asterisk prefix is hidden in the dialog. Comparing against sShownName stops that
            ' hidden prefix alone from counting as a change.
            Dim sShownName As String = If(contact.Name.StartsWith("*"), contact.Name.Substring(1), contact.Name)
            contactForm.txtName.Text = sShownName
            contactForm.txtTitle.Text = contact.Title
            contactForm.txtPhone.Text = contact.Phone
            contactForm.txtMobile.Text = contact.Mobile
            contactForm.txtFax.Text = contact.Fax
            contactForm.txtEmail.Text = contact.Email
            contactForm.txtUserID.Text = contact.Username
            contactForm.txtPassword.Text = contact.Password
            contactForm.chkIsPrimary.Checked = contact.IsPrimary

            If contactForm.ShowDialog() = DialogResult.OK Then
                ' Or evaluates every comparison. Any single changed field marks the contact Dirty.
                ' If nothing changed, the dialog's OK does nothing at all.
                Dim bDirty As Boolean = (sShownName <> contactForm.txtName.Text Or contact.Title <> contactForm.txtTitle.Text Or contact.Phone <> contactForm.txtPhone.Text Or contact.Mobile <> contactForm.txtMobile.Text Or contact.Fax <> contactForm.txtFax.Text Or contact.Email <> contactForm.txtEmail.Text Or contact.Username <> contactForm.txtUserID.Text Or contact.Password <> contactForm.txtPassword.Text Or contact.IsPrimary <> contactForm.chkIsPrimary.Checked)
                Dim bPrimaryChanged As Boolean = (contact.IsPrimary <> contactForm.chkIsPrimary.Checked)
                If bDirty Then
                    ' Name takes the dialog's text, which has no asterisk, even when the stored
                    ' name had one.
                    contact.Name = contactForm.txtName.Text
                    contact.Title = contactForm.txtTitle.Text
                    contact.Phone = contactForm.txtPhone.Text
                    contact.Mobile = contactForm.txtMobile.Text
                    contact.Fax = contactForm.txtFax.Text
                    contact.Email = contactForm.txtEmail.Text
                    contact.Username = contactForm.txtUserID.Text
                    contact.Password = contactForm.txtPassword.Text
                    contact.IsPrimary = contactForm.chkIsPrimary.Checked
                    contact.ObjectState = ObjectStates.Dirty
                    State = FormStates.Editing
                    btnSave.Enabled = True

                    ' The edited contact is removed before the demotion loop so that it does not
                    ' demote itself, and it is then re-inserted at index 0.
                    If contact.IsPrimary And bPrimaryChanged Then
                        curVendor.Contacts.Remove(contact)
                        For Each curContact As VendorContact In curVendor.Contacts
                            If curContact.IsPrimary Then
                                curContact.IsPrimary = False
                                If curContact.Name.StartsWith("*") Then
                                    curContact.Name = curContact.Name.Substring(1)
                                End If

                                If Not curContact.ObjectState = ObjectStates.Deleted Then
                                    curContact.ObjectState = ObjectStates.Dirty
                                End If
                            End If
                        Next
                        curVendor.Contacts.Insert(0, contact)
                    ElseIf Not contact.IsPrimary Then
                        Dim bInserted As Boolean = False

                        curVendor.Contacts.Remove(contact)
                        For Count As Integer = 0 To curVendor.Contacts.Count - 1
                            Dim curContact As VendorContact = curVendor.Contacts(Count)
                            If Not curContact.IsPrimary And curContact.Name > contact.Name Then
                                curVendor.Contacts.Insert(curVendor.Contacts.IndexOf(curContact), contact)
                                bInserted = True
                                Exit For
                            End If
                        Next

                        If Not bInserted Then
                            curVendor.Contacts.Add(contact)
                        End If
                    End If
                    ReloadContacts()
                End If

            End If
        End If
    End Sub

    Private Sub tsbDeleteVendorContact_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbDeleteVendorContact.ItemClick

        If gvContacts.GetSelectedRows.Count > 0 Then
            If MsgBox("Are you sure you want to delete this vendor contact?", CType(MsgBoxStyle.YesNo, MsgBoxStyle) Or MsgBoxStyle.Question, "Confirm Delete") = CType(MsgBoxResult.Yes, MsgBoxResult) Then
                ' The contact is only flagged Deleted, not removed from curVendor.Contacts.
                ' ReloadContacts refreshes the grid from that list.
                CType(gvContacts.GetRow(gvContacts.GetSelectedRows(0)), VendorContact).ObjectState = ObjectStates.Deleted
                State = FormStates.Editing
                btnSave.Enabled = True
                ReloadContacts()
            End If
        End If
    End Sub

#End Region

#Region " Link Label Note Events "

    Private Sub llAddNote_LinkClicked(sender As Object, e As HyperlinkClickEventArgs)
        ' Each link delegates to the matching menu item's click handler, so the note logic lives
        ' in one place.
        AddNewNoteToolStripMenuItem.PerformClick()

    End Sub

    Private Sub llEditNote_LinkClicked(sender As Object, e As HyperlinkClickEventArgs)
        EditNoteToolStripMenuItem.PerformClick()

    End Sub

    Private Sub llDeleteNote_LinkClicked(sender As Object, e As HyperlinkClickEventArgs)
        DeleteNoteToolStripMenuItem.PerformClick()

    End Sub

#End Region

#End Region

#Region " Methods "

    Sub ClearForm()
        txtVendorName.Text = ""
        txtVendorCode.Text = ""
        txtLocation.Text = ""

        ' Only the checks are cleared. The activity type and payment type items stay loaded for
        ' the next vendor.
        For x As Integer = 0 To clstActivityTypes.Items.Count - 1
            clstActivityTypes.SetItemChecked(x, False)
        Next

        txtPhone.Text = ""
        txtFax.Text = ""
        txtAddress1.Text = ""
        txtAddress2.Text = ""
        txtCity.Text = ""
        txtCounty.Text = ""
        txtState.Text = ""
        txtZip.Text = ""
        txtCountry.Text = ""
        txtRemitAddress1.Text = ""
        txtRemitAddress2.Text = ""
        txtRemitCity.Text = ""
        txtRemitState.Text = ""
        txtRemitZip.Text = ""
        txtRemitCountry.Text = ""
        txtEmail.Text = ""
        txtWebsite.Text = ""
        txtFacebook.Text = ""
        txtTwitter.Text = ""
        txtLinkedIn.Text = ""
        txtEIN.Text = ""
        lblPrimaryContact.Text = ""
        gcContacts.DataSource = Nothing
        btnSave.Enabled = False
        btnViewPrimaryContact.Enabled = False
        ' A cleared form has nothing pending, so bNeedsReload is reset along with the disabled
        ' save button.
        bNeedsReload = False

        txtAccountNumber.Text = ""
        chkActive.Checked = False
        txtStateTaxIDNumber.Text = ""
        chkSoleProprietor.Checked = False
        txtSoleProprietorName.Text = ""
        txtSoleProprietorSSN.Text = ""
        chk1099Required.Checked = False

        ' The 1099 type is reset to its first entry when any exist, while account type and payment
        ' terms are reset to no selection with -1.
        If cboForm1099Types.Items.Count > 0 Then
            cboForm1099Types.SelectedIndex = 0
        End If

        txtBusinessLicense.Text = ""
        txtContractorLicense.Text = ""
        chkEDDRequired.Checked = False
        chkEDDReported.Checked = False
        cboAccountTypes.SelectedIndex = -1
        cboPaymentTerms.SelectedIndex = -1
        txtCreditLimit.Text = ""
        txtCheckDisplayName.Text = ""

        For x As Integer = 0 To clstPaymentTypes.Items.Count - 1
            clstPaymentTypes.SetItemChecked(x, False)
        Next

        gcInsurance.DataSource = Nothing

    End Sub

    Sub AddVendor(v As Vendor)

        ' curVendor is set before ClearForm, which leaves curVendor untouched. State and btnSave
        ' are set after ClearForm, because ClearForm disables btnSave.
        curVendor = v
        ClearForm()

        Me.pnlMain.Enabled = True
        btnViewPrimaryContact.Enabled = True
        txtVendorName.Focus()
        State = FormStates.Creating
        btnSave.Enabled = True
        ' In Creating state the close button acts as Cancel for the unsaved new vendor.
        btnClose.Text = "Cancel"

    End Sub

    Sub SetTabToContacts()

        tabMain.SelectedTabPage = tpContacts

    End Sub

    Function UnsavedChanges() As Boolean

        ' Returns True only when the user cancels, meaning the caller should not proceed. With
        ' State None, no prompt is shown and it returns False.
        If State <> FormStates.None Then
            ' OkCancel (1) Or AbortRetryIgnore (2) gives style value 3, which equals YesNoCancel.
            ' So the dialog offers Yes, No and Cancel, matching the cases below.
            Dim msgBoxResponse As MsgBoxResult = MsgBox("Do you want to save your changes?", CType(MsgBoxStyle.OkCancel, MsgBoxStyle) Or MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question, "Save Changes")
            Select Case msgBoxResponse
                Case MsgBoxResult.Yes
                    ' Yes runs the save button's handler, and then clears the editing state and
                    ' disables save regardless of how the save went.
                    btnSave.PerformClick()
                    Me.State = FormStates.None
                    btnSave.Enabled = False
                    Return False
                Case MsgBoxResult.No
                    Me.State = FormStates.None
                    btnSave.Enabled = False
                    ' No discards the edits by raising Reload with the current vendor, so a
                    ' listener can restore its saved data.
                    RaiseEvent Reload(curVendor)
                    Return False
                Case MsgBoxResult.Cancel
                    Return True
            End Select
        End If

        UnsavedChanges = False
    End Function

    Private Sub ViewPrimaryContact()

        ' Uses the first selected row, and shows the dialog only when that contact is primary.
        ' Otherwise nothing happens.
        If gvContacts.RowCount > 0 Then

            Dim contact As VendorContact = CType(gvContacts.GetRow(gvContacts.GetSelectedRows(0)), VendorContact)

            If contact.IsPrimary Then
                Dim contactForm As New frmVendorContact(True)

                ' The asterisk prefix is stripped for display, as in the edit dialog.
                contactForm.txtName.Text = IIf(contact.Name.StartsWith("*"), contact.Name.Substring(1), contact.Name)
                contactForm.txtTitle.Text = contact.Title
                contactForm.txtPhone.Text = contact.Phone
                contactForm.txtMobile.Text = contact.Mobile
                contactForm.txtFax.Text = contact.Fax
                contactForm.txtEmail.Text = contact.Email
                contactForm.txtUserID.Text = contact.Username
                contactForm.txtPassword.Text = contact.Password
                contactForm.chkIsPrimary.Checked = contact.IsPrimary

                contactForm.ShowDialog()
            End If
        End If

    End Sub

    Private Function GetNodeColor(ByVal nType As DataItemObject.DataItemTypes, ByVal nID As Integer, Optional ByRef AssignType As Integer = 0) As Color

        ' The first assignment matching both the type and the ID decides the result. AssignType is
        ' returned by reference alongside the color: 2 with DarkRed when the Tag is true, 1 with
        ' DarkGreen otherwise.
        If Not curVendor Is Nothing Then
            For Each assignment As DataItemObject In curVendor.Assignments
                If assignment.DataItemType = nType And assignment.ID = nID Then
                    ' bNull with a default of 0 means a Tag that maps to the default gives False,
                    ' and so the green, type 1 result.
                    If CBool(bNull(assignment.Tag, 0)) Then
                        AssignType = 2
                        Return Color.DarkRed
                    Else
                        AssignType = 1
                        Return Color.DarkGreen
                    End If
                End If
            Next
        End If

        ' With no vendor or no matching assignment, AssignType is reset to 0 and the neutral
        ' DimGray is returned.
        AssignType = 0
        Return Color.DimGray

    End Function

#End Region

End Class
