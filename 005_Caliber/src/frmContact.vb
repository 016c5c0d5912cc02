' Edits one contact in a dialog through the embedded uCnt control and writes the edits back onto
' the contact object. A caller builds the form with a client ID, calls LoadForm with the contact
' (or Nothing for a new one) and the unit account, then shows it. LoadForm hands the contact to
' uCnt, applies the new-contact defaults, and then sets read-only and enabled states from the
' user's role properties. Save stays disabled until uCnt raises SomethingChanged. SaveContact
' validates, copies the fields from uCnt onto mCurContact, may flag the current unit as a rental,
' rebuilds the directory opt-outs, and saves the contact and then uCnt's custom fields, closing
' with OK only when both saves succeed.
Imports AlmeVo
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions
Imports SharedObjects.Globals

Public Class frmContact
    ''' <summary>
    ''' The contact being edited. When LoadForm gets Nothing, this holds the contact it creates, and
    ''' CurrentContact is how the caller gets it back. SaveContact changes this same object in
    ''' place.
    ''' </summary>
    Private mCurContact As CommonClasses.Contact
    Private mClientID As Integer = 0
    Private mUnitAccount As Common_Objects.UnitAccount
    ''' <summary>
    ''' Starts as True, but LoadForm always overwrites it from its bEditable argument before
    ''' SetFormAttributes reads it.
    ''' </summary>
    Private bIsReadOnly As Boolean = True
    Private mAddressChangePermission As Boolean = True
    ''' <summary>
    ''' Must be set before the form is shown, because both the Load and Activated handlers read it
    ''' to pick the starting tab.
    ''' </summary>
    Public bIsFamilyMember As Boolean = False
    'set to true if loading from family member edit request in server
    Private bIsFirst As Boolean = True
    'Needed this hack to give focus to the unit number tab for unit display name without unit number checkbox

    Public Sub New(iClientID As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = Favicon
        mClientID = iClientID
    End Sub

    ReadOnly Property CurrentContact() As CommonClasses.Contact
        Get
            Return mCurContact
        End Get
    End Property

    ''' <summary>
    ''' Runs once, on the first activation, which comes after Load. A normal contact opens on the
    ''' names tab. A family-member load keeps the family tab that Load selected.
    ''' </summary>
    Private Sub frmContact_Activated(sender As System.Object, e As System.EventArgs) Handles Me.Activated
        If bIsFirst Then
            If Not bIsFamilyMember Then Me.uCnt.tabMain.SelectedTabPage = Me.uCnt.pNames
            bIsFirst = False
        End If
    End Sub

    Private Sub frmContact_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        If bIsFamilyMember Then
            Me.uCnt.tabMain.SelectedTabPage = Me.uCnt.pFamily
        End If
    End Sub

    ''' <summary>
    ''' Call this before showing the form. It loads the contact into uCnt first, then sets the
    ''' defaults for a new contact, and applies the role-based permissions last so that they
    ''' override those defaults.
    ''' </summary>
    Public Sub LoadForm(ByRef cnt As CommonClasses.Contact, ByRef ua As Common_Objects.UnitAccount, Optional ByVal bEditable As Boolean = True)
        Dim bNewContact As Boolean = False

        If ua IsNot Nothing Then uCnt.CurrentUnit = ua.Unit

        mCurContact = cnt
        mUnitAccount = ua

        bIsReadOnly = Not bEditable

        ' A new contact gets its own connection parameters, built from the DT settings and the
        ' current user, so that it can later save itself.
        If mCurContact Is Nothing Then
            mCurContact = New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))

            bNewContact = True

            mCurContact.ContactID = -1  'set to -1 so that orphaned directory opt outs are not automatically deleted 2/25/15

        End If

        LoadContact()

        ' The defaults are set only after LoadContact, so that uCnt's reset during loading does
        ' not wipe them.
        If bNewContact Then
            With uCnt
                'set defaults
                'now, the uc does this all in its reset action
                'the reset clears the names/phones/etc (incase a previous contact was loaded) 
                .rPerson.Checked = True
                'the role properties decide whether the contact defaults to owner
                If (gUsr.CheckRoleProperty("Manage Unit Contact Addresses") And Not gUsr.CheckRoleProperty("Manage Unit Contacts")) _
                    Or gUsr.CheckRoleProperty("Manage Unit Contacts (limited)") Then
                    ' The contact defaults to not owner when the user can manage addresses but not
                    ' contacts, or has the limited contacts role. For example, a user with only
                    ' "Manage Unit Contact Addresses" gets an unchecked Owner box. A user with
                    ' "Manage Unit Contacts" and without the limited role gets it checked.
                    .chkOwner.Checked = False
                Else
                    .chkOwner.Checked = True
                End If
                .chkPrimaryOwner.Checked = False
                .rFFL.Checked = True
                .txtFirstName1.Focus()
                .chkSameAsUnit.Checked = True
            End With

            ' A new contact's address starts as a copy of the unit's address, field by field. This
            ' is skipped when there is no unit account or no unit.
            If mUnitAccount IsNot Nothing Then
                uCnt.CurrentUnit = mUnitAccount.Unit
                If mUnitAccount.Unit IsNot Nothing Then
                    mCurContact.Address1 = mUnitAccount.Unit.Address1
                    mCurContact.Address2 = mUnitAccount.Unit.Address2
                    mCurContact.City = mUnitAccount.Unit.City
                    mCurContact.State = mUnitAccount.Unit.State
                    mCurContact.ZipCode = mUnitAccount.Unit.Zip

                End If
            End If
        End If

        SetFormAttributes()
        ' With the limited role, a new contact can be typed freely but cannot be made an owner or
        ' primary owner. An existing contact has its name, entity, occupant and display-name areas
        ' locked.
        If gUsr.AllowedRoleProperties.Contains("Manage Unit Contacts (limited)") Then
            If bNewContact Then
                Me.uCnt.rPerson.Enabled = True
                Me.uCnt.pnlPerson.Enabled = True
                Me.uCnt.rEntity.Enabled = True
                Me.uCnt.pnlOwnerOccupants.Enabled = True
                Me.uCnt.chkOwner.Enabled = False
                Me.uCnt.chkOwner.Checked = False
                Me.uCnt.chkPrimaryOwner.Enabled = False
                Me.uCnt.pnlDisplayName.Enabled = True
            Else
                Me.uCnt.rPerson.Enabled = False
                Me.uCnt.rEntity.Enabled = False
                Me.uCnt.pnlPerson.Enabled = False
                Me.uCnt.txtEntity.ReadOnly = True
                Me.uCnt.pnlOwnerOccupants.Enabled = False
                Me.uCnt.pnlDisplayName.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Applies bIsReadOnly to uCnt and to the buttons. Without the address-management role, the
    ''' mailing address panel is passed to RecurseReadonlyControls. Read-only mode hides Save and
    ''' turns Cancel into Close.
    ''' </summary>
    Private Sub SetFormAttributes()
        uCnt.ReadOnly = bIsReadOnly
        If Not gUsr.CheckRoleProperty("Manage Unit Contact Addresses", False) Then
            mAddressChangePermission = False
            RecurseReadonlyControls(uCnt.pMailingAddress)
        End If

        If bIsReadOnly Then
            Me.Text = "Contact Record (READ-ONLY)"
            btnSave.Visible = False
            btnCancel.Text = "Close"
        Else
            Me.Text = "Contact Record"
            btnCancel.Text = "Cancel"
        End If
    End Sub
    ''' <summary>
    ''' Tells uCnt whether the account open in the main admin screen is a rental owner or renter
    ''' account. Both flags stay False when that screen or its account is absent. Save is disabled
    ''' afterwards, so loading alone never makes the form look changed.
    ''' </summary>
    Private Sub LoadContact()

        Dim isOwnerAcct As Boolean = False
        Dim isRenterAcct As Boolean = False
        If fMain.uAdmin IsNot Nothing AndAlso fMain.uAdmin.uAcct IsNot Nothing Then
            isOwnerAcct = fMain.uAdmin.uAcct.IsRentalOwnerAccount
            isRenterAcct = fMain.uAdmin.uAcct.IsRenterAccount
        End If
        uCnt.LoadContact(mCurContact, mClientID, isOwnerAcct, isRenterAcct)
        btnSave.Enabled = False
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        SaveContact()
    End Sub

    ''' <summary>
    ''' This is the event that will actually load/save/commit the contact changes to the work-in-progress contact record
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveContact()
        Dim strErrorMessage As String = ""
        Dim cur As CommonClasses.Contact
        If IsValidated() Then
            'contacts are now objects; mCurContact (at this level) will be a reference to a valid, fully loaded contact object, so we just modify it's properties and save the result.
            If mCurContact IsNot Nothing Then
                'secondly, load the (modified) contact.
                cur = mCurContact
                ' Only one name style is kept: a person contact clears the entity, and an entity
                ' contact clears all ten person fields, so values from the other option are never
                ' saved.
                If uCnt.rPerson.Checked Then
                    cur.Title1 = CType(uCnt.cboTitle1.SelectedItem, String)
                    cur.FirstName1 = uCnt.txtFirstName1.Text
                    cur.MiddleInitial1 = uCnt.txtMI1.Text
                    cur.LastName1 = uCnt.txtLastName1.Text
                    cur.Suffix1 = uCnt.Suffix1
                    cur.Title2 = CType(uCnt.cboTitle2.SelectedItem, String)
                    cur.FirstName2 = uCnt.txtFirstName2.Text
                    cur.MiddleInitial2 = uCnt.txtMI2.Text
                    cur.LastName2 = uCnt.txtLastName2.Text
                    cur.Suffix2 = uCnt.Suffix2
                Else
                    cur.Title1 = ""
                    cur.FirstName1 = ""
                    cur.MiddleInitial1 = ""
                    cur.LastName1 = ""
                    cur.Suffix1 = ""
                    cur.Title2 = ""
                    cur.FirstName2 = ""
                    cur.MiddleInitial2 = ""
                    cur.LastName2 = ""
                    cur.Suffix2 = ""
                End If

                If uCnt.rEntity.Checked Then
                    cur.Entity = uCnt.txtEntity.Text
                Else
                    cur.Entity = ""
                End If

                ' SameAsUnit is recomputed only when the unit is known, and it needs all seven
                ' address fields to equal the unit's. For example, a zip of 12345 against a unit
                ' zip of 12346 makes it False. Without a unit, the loaded value is kept.
                cur.DisplayName = uCnt.DisplayName
                If mUnitAccount IsNot Nothing AndAlso mUnitAccount.Unit IsNot Nothing Then
                    cur.SameAsUnit = uCnt.txtUnitNumber.Text = mUnitAccount.Unit.UnitNumber And _
                                     uCnt.txtAddress1.Text = mUnitAccount.Unit.Address1 And _
                                     uCnt.txtAddress2.Text = mUnitAccount.Unit.Address2 And _
                                     uCnt.txtCity.Text = mUnitAccount.Unit.City And _
                                     uCnt.txtState.Text = mUnitAccount.Unit.State And _
                                     uCnt.txtZip.Text = mUnitAccount.Unit.Zip And _
                                     uCnt.txtCountry.Text = mUnitAccount.Unit.Country
                End If
                cur.InCareOf = uCnt.txtInCareOf.Text
                cur.UnitNumber = uCnt.txtUnitNumber.Text
                cur.Address1 = uCnt.txtAddress1.Text
                cur.Address2 = uCnt.txtAddress2.Text
                cur.City = uCnt.txtCity.Text
                cur.State = uCnt.txtState.Text
                cur.ZipCode = uCnt.txtZip.Text
                cur.Country = uCnt.txtCountry.Text
                cur.AllowLogIn = uCnt.chkOwnerAllowLogIn.Checked
                cur.AllowLogIn2 = uCnt.chkAllowSecondLogin.Checked
                cur.Username1 = uCnt.txtOwnerUserID.Text
                cur.Password1 = uCnt.txtOwnerPassword.Text


                ' The second login is blanked when the second person has neither a first nor a
                ' last name. For example, if both txtFirstName2 and txtLastName2 are empty,
                ' Username2 and Password2 are saved as "" whatever was typed in the login boxes.
                cur.Username2 = IIf(uCnt.txtLastName2.Text = "" And uCnt.txtFirstName2.Text = "", "", uCnt.txtUserID2.Text)
                cur.Password2 = IIf(uCnt.txtLastName2.Text = "" And uCnt.txtFirstName2.Text = "", "", uCnt.txtPassword2.Text)
                cur.DOB1 = uCnt.dtpDOB1.Value
                cur.DOB2 = uCnt.dtpDOB2.Value
                cur.OptOut = uCnt.chkOptOut.Checked
                ' The date values are copied even when the pickers are unchecked. The DOB1Set and
                ' DOB2Set flags record whether those dates count.
                cur.DOB1Set = uCnt.dtpDOB1.Checked
                cur.DOB2Set = uCnt.dtpDOB2.Checked
                cur.PreferredLanguageId = uCnt.PreferredLanguageId

                ' When uCnt reports that an image was not found, the photo is stored as Nothing
                ' rather than the placeholder picture shown in the box.
                If uCnt.IsImage1NotFound Then
                    cur.Photo1 = Nothing
                Else
                    cur.Photo1 = uCnt.pb1.Image
                End If
                If uCnt.IsImage2NotFound Then
                    cur.Photo2 = Nothing
                Else
                    cur.Photo2 = uCnt.pb2.Image
                End If

                ' Empty lists replace Nothing, so Save always receives phone and email
                ' collections.
                If cur.Phones Is Nothing Then
                    cur.Phones = New List(Of CommonClasses.Phone)
                End If
                If cur.EmailAddresses Is Nothing Then
                    cur.EmailAddresses = New List(Of CommonClasses.EmailAddress)
                End If

                If gCore.CurrentUnit IsNot Nothing Then
                    If Not cur.Renter And uCnt.chkRenter.Checked And Not gCore.CurrentUnit.IsHOARental Then
                        'added check to see if unit is already rental in database.  If owner is changing resident to renter, set the unit as a rental if it isn't already
                        If MsgBox("You are setting this contact as a renter but the unit is not listed as a rental property.  Would you like to flag this unit as a rental property?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Rental Property") = MsgBoxResult.Yes Then
                            If Not gCore.CurrentUnit.IsFullyLoaded Then gCore.CurrentUnit.LoadFull("")
                            gCore.CurrentUnit.IsHOARental = True
                            ' The unit is saved here, before the contact. A failed unit save (Save shows
                            ' why) stops the contact save; if the contact save fails, the flag stays set.
                            If Not gCore.CurrentUnit.Save(strErrorMessage) Then
                                gCore.CurrentUnit.IsHOARental = False
                                Exit Sub
                            End If
                        End If
                    End If
                End If

                'Occupants must be either an Owner, Co-Owner, Renter, or "None"
                If Not uCnt.chkOwner.Checked And uCnt.chkOccupant.Checked Then
                    ' Reached only for occupants not marked as owners. For owners and
                    ' non-occupants, Renter and the rental dates keep their loaded values. An
                    ' open-ended rental, with the end picker unchecked, stores whatever dNull
                    ' gives for Nothing.
                    cur.Renter = uCnt.chkRenter.Checked
                    If cur.Renter Then
                        cur.RentalStartDate = uCnt.dtpRentalStart.Value
                        If uCnt.dtpRentalEnd.Checked Then
                            cur.RentalEndDate = uCnt.dtpRentalEnd.Value
                        Else
                            cur.RentalEndDate = dNull(Nothing, 0, True)
                        End If
                    Else
                        cur.RentalStartDate = dNull(Nothing, 0, True)
                        cur.RentalEndDate = dNull(Nothing, 0, True)
                    End If
                End If

                'Need to set up the opt out properly based on the current setting in the ui. 
                If uCnt.DirectoryOptOutsLoaded Then
                    ' The opt-out list is rebuilt from the UI each time. "Entirely" produces a
                    ' single entry; otherwise there is one entry per checked box, in the order
                    ' unit address, mailing address, name, phone, email.
                    cur.DirectoryOptOuts.Clear()
                    If uCnt.rDOOEntirely.Checked Then
                        cur.DirectoryOptOuts.Add(New CommonClasses.DirectoryOptOut(Enums.ObjectTypes.Contact, cur.ContactID, 0, "", True, Enums.OptOutTypes.Entirely))
                    Else
                        If uCnt.chkDOOUnitAddress.Checked Then 'this can be set with a note with each individual piece of information or it can be a generic note. Unit address, DOB, logins, etc.
                            cur.DirectoryOptOuts.Add(New CommonClasses.DirectoryOptOut(Enums.ObjectTypes.Contact, cur.ContactID, 0, "unitaddress", False, Enums.OptOutTypes.UnitAddress))
                        End If

                        If uCnt.chkDOOMailingAddress.Checked Then
                            cur.DirectoryOptOuts.Add(New CommonClasses.DirectoryOptOut(Enums.ObjectTypes.Contact, cur.ContactID, 0, "mailingaddress", False, Enums.OptOutTypes.MailingAddress))
                        End If

                        If uCnt.chkDOOOptOutName.Checked Then
                            cur.DirectoryOptOuts.Add(New CommonClasses.DirectoryOptOut(Enums.ObjectTypes.Contact, cur.ContactID, 0, "name", False, Enums.OptOutTypes.Name))
                        End If

                        If uCnt.chkDOOPhone.Checked Then
                            cur.DirectoryOptOuts.Add(New CommonClasses.DirectoryOptOut(Enums.ObjectTypes.Contact, cur.ContactID, 0, "phone", False, Enums.OptOutTypes.Phone))
                        End If

                        If uCnt.chkDOOEmail.Checked Then
                            cur.DirectoryOptOuts.Add(New CommonClasses.DirectoryOptOut(Enums.ObjectTypes.Contact, cur.ContactID, 0, "email", False, Enums.OptOutTypes.Email))
                        End If

                        'delete records in this instance or they will automatically add
                        If uCnt.DirectoryClientSettings IsNot Nothing Then
                            ' Client-level settings take precedence; master settings are consulted
                            ' only when uCnt has no client settings. When DirectorySettingsMatch
                            ' is True, each entry just built is deleted, and the list is emptied
                            ' before saving.
                            If DirectorySettingsMatch(uCnt.DirectoryClientSettings) Then
                                If cur.DirectoryOptOuts IsNot Nothing AndAlso cur.DirectoryOptOuts.Count > 0 Then
                                    For Each dirOptOutObj As CommonClasses.DirectoryOptOut In cur.DirectoryOptOuts
                                        dirOptOutObj.Delete(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), strErrorMessage) ' NOSONAR
                                    Next
                                    cur.DirectoryOptOuts.Clear()
                                End If
                            End If
                        ElseIf uCnt.DirectoryMasterSettings IsNot Nothing Then
                            If DirectorySettingsMatch(uCnt.DirectoryMasterSettings) Then
                                If cur.DirectoryOptOuts IsNot Nothing AndAlso cur.DirectoryOptOuts.Count > 0 Then
                                    For Each dirOptOutObj As CommonClasses.DirectoryOptOut In cur.DirectoryOptOuts
                                        dirOptOutObj.Delete(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), strErrorMessage) ' NOSONAR
                                    Next
                                    cur.DirectoryOptOuts.Clear()
                                End If
                            End If
                        End If
                    End If
                Else
                    ' When uCnt never loaded the opt-outs, the list is set to Nothing rather than
                    ' emptied.
                    cur.DirectoryOptOuts = Nothing
                End If

                ' The contact is saved before the custom fields, and either failure shows its
                ' message and returns without setting DialogResult, so the form stays open. A
                ' contact saved before a custom-field failure stays saved.
                If Not cur.Save(strErrorMessage) Then
                    MsgBox(strErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                ' Custom fields are keyed by cur.ContactID as it stands after the contact's Save.
                If Not uCnt.SaveCustomFields(cur.ContactID, strErrorMessage) Then
                    MsgBox(strErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End If
            ' OK is set only on this path, once validation and both saves have passed.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when each of the five opt-out checkboxes differs from its matching Enabled
    ''' flag. For example, if all five settings are enabled and all five boxes are unchecked, it
    ''' returns True. If the phone box is checked while PhoneNumberEnabled is True, the phone test
    ''' returns False.
    ''' </summary>
    Private Function DirectorySettingsMatch(settings As UtilityClasses.Directory.DirectorySetting) As Boolean
        'if everything is zeroed out, zero out associated opt out table structures

        If uCnt.chkDOOUnitAddress.Checked = settings.UnitAddressEnabled Then Return False
        If uCnt.chkDOOMailingAddress.Checked = settings.MailingAddressEnabled Then Return False
        If uCnt.chkDOOOptOutName.Checked = settings.NameEnabled Then Return False
        If uCnt.chkDOOPhone.Checked = settings.PhoneNumberEnabled Then Return False
        If uCnt.chkDOOEmail.Checked = settings.EmailEnabled Then Return False


        Return True
    End Function

    ''' <summary>
    ''' Runs its checks in order and reports only the first failure. A person needs a display name
    ''' and either a first or last name; an entity needs entity text. An entity with an empty
    ''' display name passes.
    ''' </summary>
    Private Function IsValidated() As Boolean

        If uCnt.DisplayName = "" And uCnt.rPerson.Checked Then
            MsgBox("You must enter a value in the display name field.", MsgBoxStyle.Information, gBrandName)
            Return False
        ElseIf uCnt.rPerson.Checked And uCnt.txtFirstName1.Text = "" And uCnt.txtLastName1.Text = "" Then
            MsgBox("If you select the 'Person or Person and Spouse/Partner' option, you must enter a name in the First Name or Last Name fields.  Please try again.", MsgBoxStyle.Information, "Validation Error")
            Return False
        ElseIf uCnt.rEntity.Checked And uCnt.txtEntity.Text = "" Then
            MsgBox("If you select the 'Entity/Organization or Combined Names' option, you must enter a name in the Entity field.  Please try again.", MsgBoxStyle.Information, "Validation Error")
            Return False
        Else
            Return True
        End If
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing anything: the contact object has only been changed by earlier
        ' successful saves.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' This is the only handler shown that re-enables Save after LoadContact disabled it.
    ''' </summary>
    Private Sub uCnt_SomethingChanged() Handles uCnt.SomethingChanged
        btnSave.Enabled = True
    End Sub
End Class
