' Loads an existing or new client contact into the form and keeps the editor in step as the user
' switches contact type, picks a name or edits group memberships. On load, checking one of the
' four type radios lays out the name and company controls and fills the name list, and the stored
' reference is then looked up in that list; an owner or occupant that can no longer be found is
' converted to the Other type and saved if the user accepts. Phone and email controls are fed from
' the chosen contact when a new synced contact is being created, and from stored data otherwise.
' Each group membership lives as a ClientContactMembership in the Tag of a checked group item, and
' the flags bIsLoading and bItemCheckChanged stop the event handlers from writing back values the
' code itself is setting.
Imports APClasses
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports ControlsLib
Imports DevExpress.XtraTreeList
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Partial Public Class frmDXClientContact
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills the form from curClientContact, or starts a new contact of the Owner type when there
    ''' is none, then applies read-only mode and clears the loading flags last so user edits are
    ''' tracked from then on.
    ''' </summary>
    Private Sub frmDXClientContact_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sMsg As String = ""

        Dim cName As Contact = Nothing
        Dim bFound As Boolean

        LoadContactGroups()

        mListOfNames.Clear()

        If Not curClientContact Is Nothing Then
            ' The account number is "C" plus the last four digits of the client ID and of the
            ' contact ID, each padded with zeros; client 12 and contact 5 give "C00120005", and
            ' longer IDs keep only their last four digits.
            lblAccountNumber.Text = "C" & Strings.Right("000" & mClientID, 4) & Strings.Right("000" & curClientContact.ClientContactID, 4)

            ' Setting a type radio runs its CheckedChanged handler when the radio changes, which
            ' lays out the controls and fills cboNames or cboCompanies before the stored RefID is
            ' looked up below.
            Select Case curClientContact.RefType
                Case ClientContact.ClientContactTypes.Owner
                    bFound = False
                    rOwner.Checked = True
                    For Each cont As Contact In cboNames.Properties.Items
                        If cont.ContactID = curClientContact.RefID Then
                            bFound = True
                            cboNames.SelectedItem = cont
                            Dim fname As String = cont.FirstName1
                            Dim lname As String = cont.LastName1
                            Dim fname2 As String = cont.FirstName2
                            Dim lname2 As String = cont.LastName2
                            Dim entity As String = cont.Entity
                            ' Phones are loaded only if the contact has none yet, so
                            ' LoadPhonesAndEmails can copy them from cName later.
                            If cont.Phones.Count = 0 Then
                                cont.LoadPhones(sMsg)
                            End If
                            cName = cont
                            Exit For
                        End If
                    Next

                    ' The bound check keeps SelectedIndex inside the list; lstPerson is filled
                    ' when a contact is selected in cboNames.
                    If curClientContact.NameOption < lstPerson.Items.Count Then lstPerson.SelectedIndex = curClientContact.NameOption
                    txtCompany.Text = curClientContact.Company

                    ' Cancel closes the dialog with a Cancel result; OK converts and saves the
                    ' record and ends the load early, so address, phones and the other fields are
                    ' not filled in this pass.
                    If bFound = False Then
                        If MsgBox("This client contact is no longer a current owner. It will be changed to an 'Other' type of client contact.", MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, "No Longer Current Owner") = MsgBoxResult.Cancel Then
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                            Me.Close()
                            Exit Sub
                        End If
                        ConvertToOtherType()
                        Exit Sub
                    End If

                Case ClientContact.ClientContactTypes.Occupant
                    bFound = False
                    rOccupant.Checked = True
                    For Each cont As Contact In cboNames.Properties.Items
                        If cont.ContactID = curClientContact.RefID Then
                            bFound = True
                            cboNames.SelectedItem = cont

                            Dim fname As String = cont.FirstName1
                            Dim lname As String = cont.LastName1
                            Dim fname2 As String = cont.FirstName2
                            Dim lname2 As String = cont.LastName2
                            Dim entity As String = cont.Entity
                            If cont.Phones.Count = 0 Then
                                cont.LoadPhones(sMsg)
                            End If
                            cName = cont
                            Exit For
                        End If
                    Next
                    If curClientContact.NameOption < lstPerson.Items.Count Then lstPerson.SelectedIndex = curClientContact.NameOption
                    txtCompany.Text = curClientContact.Company

                    ' Same handling as for a missing owner, with occupant wording.
                    If bFound = False Then
                        If MsgBox("This client contact is no longer a current occupant. It will be changed to an 'Other' type of client contact.", MsgBoxStyle.OkCancel + MsgBoxStyle.Exclamation, "No Longer Current Occupant") = MsgBoxResult.Cancel Then
                            Me.DialogResult = Windows.Forms.DialogResult.Cancel
                            Me.Close()
                            Exit Sub
                        End If
                        ConvertToOtherType()
                        Exit Sub
                    End If

                Case ClientContact.ClientContactTypes.Vendor
                    rVendor.Checked = True
                    ' For vendors RefID holds the VendorID, and NameOption holds the VContactID of
                    ' the chosen vendor contact rather than a name index.
                    For Each v As Vendor In cboCompanies.Items
                        If v.VendorID = curClientContact.RefID Then
                            cboCompanies.SelectedItem = v
                            Exit For
                        End If
                    Next

                    ' A NameOption of zero or less means no particular contact was stored, so the
                    ' first vendor contact is chosen when one exists.
                    If curClientContact.NameOption > 0 Then
                        For Each can As VendorContact In cboNames.Properties.Items
                            If can.VContactID = curClientContact.NameOption Then
                                cboNames.SelectedItem = can
                                Exit For
                            End If
                        Next
                    Else
                        If cboNames.Properties.Items.Count > 0 Then cboNames.SelectedIndex = 0
                    End If
                ' Other contacts have no linked record; name and company are the stored free text.
                Case ClientContact.ClientContactTypes.Other
                    rOther.Checked = True
                    txtName.Text = curClientContact.Name
                    txtCompany.Text = curClientContact.Company
            End Select

            ' The stored address is used for every type and overwrites any address copied from the
            ' selected contact.
            txtUnitNumber.Text = curClientContact.Address.UnitNumber
            txtAddress1.Text = curClientContact.Address.Address1
            txtAddress2.Text = curClientContact.Address.Address2
            txtCity.Text = curClientContact.Address.City
            txtState.Text = curClientContact.Address.State
            txtZip.Text = curClientContact.Address.Zip
            txtCountry.Text = curClientContact.Address.Country

            ' cName is Nothing for vendor and other contacts, so their stored phones and emails
            ' are loaded instead of being copied.
            LoadPhonesAndEmails(cName)

            ' Sync is shown as checked only for owners and occupants, while bOrigSync keeps the
            ' stored value whatever the type.
            chkSync.Checked = (curClientContact.Sync And (rOwner.Checked Or rOccupant.Checked))
            bOrigSync = curClientContact.Sync

            ' Membership is loaded only when none is held yet, so memberships already in memory
            ' are not reloaded.
            If curClientContact.MemberOf.Count = 0 Then curClientContact.LoadMembership("")

            ' The flag is cleared and the panel disabled while SetMembership fills the group list,
            ' and the flag is then set so the next group selection change is skipped once.
            bItemCheckChanged = False
            pnlMembership.Enabled = False
            SetMembership()
            bItemCheckChanged = True

            chkAllowWebAccess.Checked = curClientContact.AllowAccessWeb
            chkAllowDesktopAccess.Checked = curClientContact.AllowAccessDesktop
            chkAllowMobileAccess.Checked = curClientContact.AllowAccessMobile
            ' The stored credentials type is used directly as the index into the credentials radio
            ' group.
            rgCredentials.SelectedIndex = curClientContact.CredentialsType

            chkSendLetters.Checked = curClientContact.SendLetters

            curClientContact.LoadSignature(sMsg)
            curClientContact.LoadPhoto(sMsg)
            ResizePhoto()
            chkAuthorizedSigner.Checked = curClientContact.AuthorizedSigner
            chkDefaultSigner.Checked = curClientContact.DefaultSigner
            chkAuthorizedInvoiceApprover.Checked = curClientContact.InvoiceApprover
            pbSig.Image = curClientContact.Signature
            ' Resize and delete for the signature are only offered when a signature image exists;
            ' the photo buttons below follow the same rule.
            If curClientContact.Signature Is Nothing Then
                btnResizeSig.Enabled = False
                btnDeleteSig.Enabled = False
            Else
                btnResizeSig.Enabled = True
                btnDeleteSig.Enabled = True
            End If

            If curClientContact.Photo Is Nothing Then
                pbPhoto.Image = Nothing
                bIsImageNotFound = True
                btnDeletePhoto.Enabled = False
            Else
                pbPhoto.Image = curClientContact.Photo
                bIsImageNotFound = False
                btnDeletePhoto.Enabled = True
            End If

        Else
            lblAccountNumber.Text = ""
            curClientContact = New ClientContact(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, gUsr))
            rOwner.Checked = True
        End If

        If bIsReadOnly Then
            btnSave.Visible = False
            RecurseReadonlyControlsDX(Me, btnCancel)
        End If

        bItemCheckChanged = False
        bIsLoading = False
    End Sub
    ''' <summary>
    ''' Turns the record into an Other contact, switches sync off because only owners and occupants
    ''' can sync, and saves it at once.
    ''' </summary>
    Private Sub ConvertToOtherType()
        Dim sMsg As String = ""

        curClientContact.RefType = ClientContact.ClientContactTypes.Other
        curClientContact.Sync = False
        curClientContact.Save(True, sMsg)
    End Sub
    ''' <summary>
    ''' Builds the list of selectable names for the phone and email controls, then fills both
    ''' controls either with entries copied from contact c or with what is stored for
    ''' curClientContact.
    ''' </summary>
    Private Sub LoadPhonesAndEmails(Optional ByVal c As Contact = Nothing)
        Dim listOfNames As New List(Of ListItem)
        Dim sMsg As String = ""
        Dim nameOption As NameOptions
        If Not lstPerson.SelectedItem Is Nothing Then nameOption = lstPerson.SelectedIndex

        If Not c Is Nothing Then
            ' A contact without an entity offers up to three names (first person, second person,
            ' display name), skipping empty ones; a contact with an entity offers the entity name
            ' and the display name only when it differs.
            If c.Entity = "" Then
                If ((c.FirstName1 & c.LastName1) <> "") Then listOfNames.Add(New ListItem((c.FirstName1 & " " & c.LastName1).Trim, NameOptions.OneName))
                If ((c.FirstName2 & c.LastName2) <> "") Then listOfNames.Add(New ListItem((c.FirstName2 & " " & c.LastName2).Trim, NameOptions.SecondName))
                If c.DisplayName <> "" Then listOfNames.Add(New ListItem(c.DisplayName, NameOptions.DisplayName))
            Else
                listOfNames.Add(New ListItem(c.Entity, NameOptions.Company))
                If c.Entity <> c.DisplayName Then listOfNames.Add(New ListItem(c.DisplayName, NameOptions.DisplayName))
            End If
        Else
            ' Without a contact the typed name is the only choice, as for Other contacts.
            listOfNames.Add(New ListItem(txtName.Text, NameOptions.OneName))
        End If

        Me.uPhone.ListOfNames = listOfNames
        Me.uEmail.ListOfNames = listOfNames
        ' Copying happens only for a contact not yet saved (ID 0) that has a source contact and
        ' sync checked; existing records always reload their own phones and emails.
        If curClientContact.ClientContactID = 0 AndAlso (Not c Is Nothing And chkSync.Checked) Then
            curClientContact.Phones.Clear()
            curClientContact.EmailAddresses.Clear()
            For Each p As Phone In c.Phones
                ' An entry is taken when its NameOption equals the selected person index, or when
                ' it belongs to the display name and the first or second person is selected; with
                ' index 1 chosen, the second person's entries and the display-name entries are
                ' taken.
                If p.NameOption = lstPerson.SelectedIndex Or (p.NameOption = NameOptions.DisplayName And (lstPerson.SelectedIndex = 0 Or lstPerson.SelectedIndex = 1)) Then
                    ' Copied entries are marked New_Object so that saving creates them for the
                    ' client contact.
                    If curClientContact.ClientContactID = 0 Then p.State = Enums.ObjectStates.New_Object
                    curClientContact.Phones.Add(p)
                End If
            Next
            For Each e As EmailAddress In c.EmailAddresses
                If e.NameOption = lstPerson.SelectedIndex Or (e.NameOption = NameOptions.DisplayName And (lstPerson.SelectedIndex = 0 Or lstPerson.SelectedIndex = 1)) Then
                    If curClientContact.ClientContactID = 0 Then e.State = Enums.ObjectStates.New_Object
                    curClientContact.EmailAddresses.Add(e)
                End If
            Next

            Me.uPhone.LoadControl(curClientContact.Phones, bIsReadOnly, ObjectTypes.ClientContact)
            Me.uEmail.LoadControl(curClientContact.EmailAddresses, bIsReadOnly, ObjectTypes.ClientContact)
        Else
            curClientContact.LoadPhones(sMsg)
            Me.uPhone.LoadControl(curClientContact.Phones, bIsReadOnly, ObjectTypes.ClientContact)

            curClientContact.LoadEmailAddresses(sMsg)
            Me.uEmail.LoadControl(curClientContact.EmailAddresses, bIsReadOnly, ObjectTypes.ClientContact)
        End If
    End Sub

    ''' <summary>
    ''' Checking a group builds a new membership for it and stores it in the item's Tag; unchecking
    ''' drops it, so only checked items carry a membership.
    ''' </summary>
    Private Sub clstGroups_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstGroups.ItemCheck
        Dim added As ClientContactMembership
        ' Changes made by code during loading are ignored, so they create or remove no
        ' memberships.
        If bIsLoading Then Exit Sub

        ' The flag makes the next clstGroups_SelectedIndexChanged skip once, so the panel values
        ' set here are not reset.
        bItemCheckChanged = True
        If e.NewValue = CheckState.Checked Then
            pnlMembership.Enabled = True
            dtStart.Value = Today
            dtEnd.Checked = False

            ' The new membership starts today with no end date (dNull) and takes the title
            ' currently typed; for a new contact ClientContactID is still 0.
            added = New ClientContactMembership
            added.ClientContactID = curClientContact.ClientContactID
            added.ContactGroupID = CType(clstGroups.Items(e.Index), ListItem).Value
            added.ContactGroupName = CType(clstGroups.Items(e.Index), ListItem).Text
            added.Title = txtTitle.Text
            added.StartDate = dtStart.Value
            added.EndDate = xNullFunctions.dNull()
            CType(clstGroups.Items(e.Index), ListItem).Tag = added


        Else
            pnlMembership.Enabled = False
            CType(clstGroups.Items(e.Index), ListItem).Tag = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected group's membership in the panel, or defaults with the panel disabled when
    ''' the item is unchecked.
    ''' </summary>
    Private Sub clstGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstGroups.SelectedIndexChanged
        Dim membership As ClientContactMembership
        Dim prevStatus As Boolean = bIsLoading

        ' Skips once right after a check change and clears the flag so the following selection
        ' works normally.
        If bItemCheckChanged = True Then
            bItemCheckChanged = False
            Exit Sub
        End If
        ' Loading is turned on while the panel is filled, so UpdateMembership, which these
        ' controls trigger, does not write the defaults back into the membership.
        bIsLoading = True

        dtStart.Value = Today
        dtEnd.Checked = False
        txtTitle.Text = ""
        pnlMembership.Enabled = False

        If Not clstGroups.SelectedItem Is Nothing Then
            If TypeOf CType(clstGroups.SelectedItem, ListItem).Tag Is ClientContactMembership Then
                membership = CType(clstGroups.SelectedItem, ListItem).Tag
                pnlMembership.Enabled = True
                txtTitle.Text = membership.Title
                dtStart.Value = membership.StartDate
                ' An end date later than dNull counts as a real end date; otherwise the end editor
                ' is left unchecked.
                If (membership.EndDate > xNullFunctions.dNull()) Then
                    dtEnd.Value = membership.EndDate
                Else
                    dtEnd.Checked = False
                End If
            End If
        End If
        ' The previous loading state is restored rather than cleared, so a load already in
        ' progress stays in effect.
        bIsLoading = prevStatus
    End Sub

    ''' <summary>
    ''' Title and start date changes both write through to the selected membership.
    ''' </summary>
    Private Sub dtStart_ValueChanged(sender As Object, e As EventArgs) Handles txtTitle.TextChanged, dtStart.ValueChanged
        UpdateMembership()
    End Sub

    Private Sub dtpEnd_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles dtEnd.ButtonClick

    End Sub

    Private Sub dtpEnd_CloseUp(sender As Object, e As DevExpress.XtraEditors.Controls.CloseUpEventArgs) Handles dtEnd.CloseUp

    End Sub

    Private Sub dtEnd_EditValueChanged(sender As Object, e As EventArgs) Handles dtEnd.EditValueChanged
        UpdateMembership()
    End Sub
    ''' <summary>
    ''' Writes the panel values into the membership held in the selected group's Tag; nothing
    ''' happens while loading, with no selection, or when the selected group is unchecked.
    ''' </summary>
    Private Sub UpdateMembership()
        Dim membership As ClientContactMembership
        If Not clstGroups.SelectedItem Is Nothing And bIsLoading = False Then
            membership = CType(CType(clstGroups.SelectedItem, ListItem).Tag, ClientContactMembership)
            If membership Is Nothing Then Exit Sub

            membership.Title = txtTitle.Text
            membership.StartDate = dtStart.Value
            ' An unchecked end editor is stored as dNull, meaning the membership has no end date.
            If dtEnd.Checked = True Then
                membership.EndDate = xNullFunctions.dNull(dtEnd.EditValue)
            Else
                membership.EndDate = xNullFunctions.dNull()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Resets address, phone, email, access, signature, photo and membership controls when the type
    ''' or the selected name changes.
    ''' </summary>
    Private Sub ClearForm()

        txtTitle.Text = ""

        txtAddress1.Text = ""
        txtAddress2.Text = ""
        txtCity.Text = ""
        txtState.Text = ""
        txtZip.Text = ""
        txtCountry.Text = ""

        uPhone.ClearRows()
        uEmail.ClearRows()

        chkAllowDesktopAccess.Checked = False
        chkAllowWebAccess.Checked = False
        chkAuthorizedSigner.Checked = False
        chkAuthorizedInvoiceApprover.Checked = False
        chkSendLetters.Checked = False

        pbSig.Image = Nothing
        pbPhoto.Image = Nothing

        btnResizeSig.Enabled = False
        btnDeleteSig.Enabled = False
        btnDeletePhoto.Enabled = False

        bIsImageNotFound = True
        pbView.Visible = False

        Dim i As Integer
        ' Unchecking every group also clears their membership Tags through clstGroups_ItemCheck
        ' unless loading is on.
        For i = 0 To clstGroups.Items.Count - 1
            clstGroups.SetItemChecked(i, False)
        Next

        ' Sync comes back on only where it may be used; vendor and other contacts keep it off.
        chkSync.Checked = chkSync.Enabled
    End Sub

    ''' <summary>
    ''' Owner mode puts the owner list on top and a free company box below, offers owner credentials
    ''' as the default, turns sync on, then reloads the owner list.
    ''' </summary>
    Private Sub rOwner_CheckedChanged(sender As Object, e As EventArgs) Handles rOwner.CheckedChanged
        If rOwner.Checked Then
            lblName.Text = "Owner Name:"
            lblName.Top = 6
            cboNames.Top = 22
            cboNames.Visible = True
            txtName.Visible = False

            lblCompany.Top = 50
            txtCompany.Top = 66
            txtCompany.Visible = True
            cboCompanies.Visible = False

            ' Only this handler checks that the credentials group has items before touching the
            ' first one.
            If rgCredentials.Properties.Items.Count > 0 Then
                rgCredentials.Properties.Items(0).Enabled = True
                rgCredentials.Properties.Items(0).Description = "Use Owner Credentials"
                rgCredentials.SelectedIndex = 0
            End If

            chkSync.Checked = True
            chkSync.Enabled = True

            ' Lists and form are cleared before LoadOwners so the new list does not mix with the
            ' previous type's entries; ClearForm leaves sync checked because it was just enabled.
            ClearNameCompanyControls()
            ClearForm()

            LoadOwners()
        End If
    End Sub

    ''' <summary>
    ''' Occupant mode uses the same layout as owner mode, but the owner credentials option is
    ''' disabled and the second option is selected.
    ''' </summary>
    Private Sub rOccupant_CheckedChanged(sender As Object, e As EventArgs) Handles rOccupant.CheckedChanged
        If rOccupant.Checked Then
            lblName.Text = "Occupant Name:"
            lblName.Top = 6
            cboNames.Top = 22
            cboNames.Visible = True
            txtName.Visible = False

            lblCompany.Top = 50
            txtCompany.Top = 66
            txtCompany.Visible = True
            cboCompanies.Visible = False

            rgCredentials.Properties.Items(0).Enabled = False
            rgCredentials.Properties.Items(0).Description = "Use Owner Credentials"
            rgCredentials.SelectedIndex = 1

            chkSync.Checked = True
            chkSync.Enabled = True

            ClearNameCompanyControls()
            ClearForm()

            LoadOccupants()
        End If
    End Sub

    ''' <summary>
    ''' Vendor mode swaps the layout: the vendor list goes on top and the vendor contact list below
    ''' it.
    ''' </summary>
    Private Sub rVendor_CheckedChanged(sender As Object, e As EventArgs) Handles rVendor.CheckedChanged
        If rVendor.Checked Then
            lblName.Text = "Vendor Contact:"
            lblName.Top = 50
            cboNames.Top = 66
            cboNames.Visible = True
            txtName.Visible = False

            lblCompany.Top = 6
            cboCompanies.Top = 22
            cboCompanies.Visible = True
            txtCompany.Visible = False

            ' The first credentials option is relabelled for vendor contacts, but the second
            ' option is selected.
            rgCredentials.Properties.Items(0).Enabled = True
            rgCredentials.Properties.Items(0).Description = "Use Vendor Contact Credentials"
            rgCredentials.SelectedIndex = 1

            ' Sync is turned off and locked because only owners and occupants can sync.
            chkSync.Checked = False
            chkSync.Enabled = False

            ClearNameCompanyControls()
            ClearForm()
            LoadVendors()
        End If
    End Sub
    ''' <summary>
    ''' Other mode shows a free-text name and company, disables the first credentials option and
    ''' locks sync off.
    ''' </summary>
    Private Sub rOther_CheckedChanged(sender As Object, e As EventArgs) Handles rOther.CheckedChanged
        If rOther.Checked Then
            lblName.Text = "Name:"
            lblName.Top = 6
            txtName.Top = 22
            txtName.Visible = True
            cboNames.Visible = False

            lblCompany.Top = 50
            txtCompany.Top = 66
            txtCompany.Visible = True
            cboCompanies.Visible = False

            ClearNameCompanyControls()
            ClearForm()

            rgCredentials.Properties.Items(0).Enabled = False
            rgCredentials.SelectedIndex = 1

            chkSync.Checked = False
            chkSync.Enabled = False
        End If

        ' This runs whenever the Other radio changes, whether it was checked or unchecked, and
        ' loads phones and emails with no contact.
        LoadPhonesAndEmails()
    End Sub

    ''' <summary>
    ''' Reacts to a new name selection: owners and occupants reload person, address and membership;
    ''' vendor contacts show the view button; other types just clear the form.
    ''' </summary>
    Private Sub cboNames_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboNames.SelectedIndexChanged
        Dim prevLoading As Boolean
        ' Clearing the group selection first leaves no membership in the panel tied to the
        ' previous name.
        clstGroups.SelectedIndex = -1


        If Not cboNames.SelectedItem Is Nothing Then
            ' Reselecting the same contact as before does nothing, so edits on the form are not
            ' wiped.
            If prevName IsNot Nothing AndAlso (prevName.GetType().Name = cboNames.SelectedItem.GetType().Name And TypeOf prevName Is Contact) Then
                If CType(prevName, Contact).ContactID = CType(cboNames.SelectedItem, Contact).ContactID Then Exit Sub
            End If
            prevLoading = bIsLoading
            ' Loading is turned on so the clearing and filling below do not trigger membership
            ' changes.
            bIsLoading = True
            If Me.rOwner.Checked Or Me.rOccupant.Checked Then
                ClearForm()
                LoadOwnerOccupant()
                Dim cont As Contact = cboNames.SelectedItem

                'What kind of contact were they before?
                Select Case curClientContact.RefType
                    ' Only when the stored record already points to this same contact are its
                    ' memberships, name option and phones reloaded; choosing a different contact
                    ' drops the memberships held in memory.
                    Case ClientContact.ClientContactTypes.Owner, ClientContact.ClientContactTypes.Occupant
                        If curClientContact.RefID <> cont.ContactID Then
                            curClientContact.MemberOf.Clear()
                        Else
                            curClientContact.LoadMembership("")
                            If curClientContact.NameOption < lstPerson.Items.Count Then lstPerson.SelectedIndex = curClientContact.NameOption
                            LoadPhonesAndEmails(cont)
                        End If
                    Case Else
                End Select

                bItemCheckChanged = False
                pnlMembership.Enabled = False
                SetMembership()
            ElseIf Me.rVendor.Checked Then
                Dim vcont As VendorContact = cboNames.SelectedItem


                ' For vendors the view button is placed beside the company label instead of the
                ' name label.
                pbView.Visible = True
                pbView.Left = lblCompany.Right + 4

            Else
                ClearForm()
            End If

            ' The selection is remembered for the same-contact check above, and its text becomes
            ' the contact name.
            prevName = cboNames.SelectedItem

            txtName.Text = cboNames.SelectedItem.ToString()

            bIsLoading = prevLoading
        End If

    End Sub
    ''' <summary>
    ''' Copies the selected contact's two person names and address into the form, and runs the
    ''' person selection handler for the first person.
    ''' </summary>
    Private Sub LoadOwnerOccupant()
        If TypeOf (cboNames.SelectedItem) Is Contact Then
            Dim cont As Contact = cboNames.SelectedItem

            pbView.Left = lblName.Right + 4
            pbView.Visible = True

            lstPerson.Items.Clear()
            ' The person choice is shown only when both the first and the second person have some
            ' name, though both entries are always added so indexes 0 and 1 exist.
            pnlPerson.Visible = (cont.FirstName1 <> "" Or cont.LastName1 <> "") And (cont.FirstName2 <> "" Or cont.LastName2 <> "")

            lstPerson.Items.Add((cont.FirstName1 & " " & cont.LastName1).Trim)
            lstPerson.Items.Add((cont.FirstName2 & " " & cont.LastName2).Trim)
            lstPerson.SelectedIndex = 0

            txtUnitNumber.Text = cont.UnitNumber
            txtAddress1.Text = cont.Address1
            txtAddress2.Text = cont.Address2
            txtCity.Text = cont.City
            txtState.Text = cont.State
            txtZip.Text = cont.ZipCode
            txtCountry.Text = cont.Country

            lstPerson_SelectedIndexChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Empties both name and company lists and their text, and hides the person choice, before a
    ''' type's lists are reloaded.
    ''' </summary>
    Private Sub ClearNameCompanyControls()
        cboNames.Properties.Items.Clear()
        cboCompanies.Items.Clear()
        cboNames.Text = ""
        cboCompanies.Text = ""
        txtName.Text = ""
        txtCompany.Text = ""
        pnlPerson.Visible = False
    End Sub

End Class
