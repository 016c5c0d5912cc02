' Loads lookup data and handles UI events for the client contact form. Owner, occupant and vendor
' lists come from stored procedures keyed by mClientID and are cached in mOwners, mOccupants and
' mVendors, so the database is queried only while a cache is empty. Choosing an owner or occupant
' in cboNames copies its address, phones and emails into the form. The bIsLoading flag stops
' handlers from overwriting data while the form fills itself. The history, document and note tabs
' load their controls on first view, once per tab, tracked by the bLoaded flags.
Imports Caliber.Common_Objects
Imports CaliberDocuments
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports Newtonsoft.Json
Imports SharedObjects.Globals
Imports ToolTips.ToolTipFunctions

Partial Public Class frmDXClientContact
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Loads/UI"

    ''' <summary>
    ''' Fills the owner cache only when it is empty, then appends every cached owner to cboNames;
    ''' the combo is not cleared here, so items are added on each call.
    ''' </summary>
    Private Sub LoadOwners()
        If gCore.CurrentClient IsNot Nothing Then
            Dim sErrMsg As String = ""
            If mOwners.Count = 0 Then
                Dim sSQL As String = ""
                Dim sError As String = ""
                Dim ds As New DataSet
                sSQL = "EXEC LoadOwnersForClientID " & iNull(mClientID, 1, True)
                DT.SelectFill(sSQL, "LO", ds, sError)
                For Each dr As DataRow In ds.Tables("LO").Rows
                    Dim c As New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dr, False)
                    ' An owner is kept only if IsCurrent is set, StartDate is on or before now,
                    ' and EndDate is on or after now or earlier than 2 Jan 2000. An end date of 31
                    ' Dec 1999 therefore counts as having no end. A row with IsCurrent set,
                    ' StartDate in 2020 and EndDate in 2021 is dropped today.
                    If bNull(dr("IsCurrent"), 0, True) And (dNull(dr("StartDate"), 0, True) <= Date.Now) And (dNull(dr("EndDate"), 0, True) >= Date.Now Or dNull(dr("EndDate"), 0, True) < #01/02/2000#) Then mOwners.Add(c)
                Next
            End If

            For Each c As CommonClasses.Contact In mOwners
                cboNames.Properties.Items.Add(c)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same cache-then-append pattern as LoadOwners, but every returned occupant row is kept
    ''' without any date or current-status filter.
    ''' </summary>
    Private Sub LoadOccupants()
        If gCore.CurrentClient IsNot Nothing Then
            Dim sErrMsg As String = ""
            If mOccupants.Count = 0 Then
                Dim sSQL As String = ""
                Dim sError As String = ""
                Dim ds As New DataSet
                sSQL = "EXEC LoadOccupantsForClientID " & iNull(mClientID, 1, True)
                DT.SelectFill(sSQL, "LO", ds, sError)
                For Each dr As DataRow In ds.Tables("LO").Rows
                    Dim c As New CommonClasses.Contact(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), dr, False)
                    mOccupants.Add(c)
                Next

            End If

            For Each c As CommonClasses.Contact In mOccupants
                cboNames.Properties.Items.Add(c)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Vendors go to cboCompanies rather than cboNames, and are built from the row plus connection
    ''' details and the current user's RefID.
    ''' </summary>
    Private Sub LoadVendors()
        ''Load all vendors.

        If gCore.CurrentClient IsNot Nothing Then
            Dim sErrMsg As String = ""
            If mVendors.Count = 0 Then
                Dim sSQL As String = ""
                Dim sError As String = ""
                Dim ds As New DataSet
                sSQL = "EXEC LoadVendorsForClient " & iNull(mClientID, 1, True)
                DT.SelectFill(sSQL, "LO", ds, sError)
                For Each dr As DataRow In ds.Tables("LO").Rows
                    Dim c As New APClasses.Vendor(dr, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                    mVendors.Add(c)
                Next

            End If

            For Each c As APClasses.Vendor In mVendors
                cboCompanies.Items.Add(c)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the group checklist from scratch for the client and current division. Each item
    ''' carries its group ID as value and the contact's membership record in Tag.
    ''' </summary>
    Private Sub LoadContactGroups()
        Dim item As ListItem = Nothing
        Dim sError As String = ""
        Dim s As New DataSet
        Dim iCurrentDivID As Integer = 0
        Dim sSQL As String = ""

        ' With no current division, 0 is passed to the procedure as the division ID.
        If gCore.CurrentDivision IsNot Nothing Then iCurrentDivID = gCore.CurrentDivision.DivisionID

        clstGroups.Items.Clear()

        sSQL = "EXEC LoadClientContactGroups " & iNull(mClientID, 1, True) & ", " & iNull(iCurrentDivID, 1, True)
        DT.SelectFill(sSQL, "G", s, sError)

        For Each r As DataRow In s.Tables("G").Rows
            item = New ListItem(sNull(r("GroupName"), 0, True), iNull(r("GroupID"), 0, True))
            ' Tag is Nothing when the contact is not a member of this group, or when no contact is
            ' loaded.
            item.Tag = GetMembership(iNull(r("GroupID"), 0, True))
            clstGroups.Items.Add(item)
        Next
        ' Leaves the list with no row selected after filling.
        clstGroups.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Loads the contact's memberships lazily on first use, then returns the first membership whose
    ''' ContactGroupID matches. If the contact has no memberships, LoadMembership runs again on
    ''' every call, since the count stays zero.
    ''' </summary>
    Private Function GetMembership(GroupID As Integer) As CommonClasses.ClientContactMembership
        If curClientContact IsNot Nothing Then
            If curClientContact.MemberOf.Count = 0 Then curClientContact.LoadMembership("")
            For Each m As CommonClasses.ClientContactMembership In curClientContact.MemberOf
                If GroupID = m.ContactGroupID Then Return m
            Next
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Scales pbPhoto to fit pnlPhoto while keeping the image's aspect ratio; the not-found
    ''' placeholder is shown at its own size instead.
    ''' </summary>
    Private Sub ResizePhoto()
        Dim img As Image = pbPhoto.Image
        If img IsNot Nothing Then
            If bIsImageNotFound Then
                pbPhoto.Size = img.Size
            Else
                ' Taller-than-panel images are fitted by height. Example: image 300x600 (ratio 2)
                ' in a 200x100 panel (ratio 0.5) gives height 100 and width 300/600*100 = 50.
                If img.Height / img.Width > pnlPhoto.Height / pnlPhoto.Width Then
                    pbPhoto.Height = pnlPhoto.Height
                    pbPhoto.Width = CInt(img.Width / img.Height * pbPhoto.Height)
                Else
                    pbPhoto.Width = pnlPhoto.Width
                    pbPhoto.Height = CInt(img.Height / img.Width * pbPhoto.Width)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each tab's control is loaded only the first time the tab is shown; the flags prevent
    ''' reloading on later visits.
    ''' </summary>
    Private Sub tabMain_SelectedTabChanged(sender As Object, e As DevExpress.XtraBars.Ribbon.BackstageViewItemEventArgs) Handles tabMain.SelectedTabChanged
        Select Case e.Item.Name
            Case "tbAPIChangeLog"
                If Not bLoadedAPIChangeLog Then
                    ' The address label is Address1, with ", Unit #" and the unit appended only
                    ' when UnitNumber is non-empty.
                    uAPIChangeLog.LoadControl("ClientContacts",
                                              curClientContact.ClientContactID,
                                              curClientContact.Name,
                                              curClientContact.Address.Address1 & If(curClientContact.Address.UnitNumber <> "", ", Unit #" & curClientContact.Address.UnitNumber, ""),
                                              True)
                    bLoadedAPIChangeLog = True
                End If
            Case "tbDocuments"
                If Not bLoadedDocuments Then
                    uDocs.LoadControl(curClientContact.Documents, curClientContact.ClientID, ObjectTypes.SalesClientContact, curClientContact.ClientContactID, bIsReadOnly, NoteTypes.ClientContact, gUsr)
                    bLoadedDocuments = True
                End If
            Case "tbNotes"
                If Not bLoadedNotes Then
                    uNotes.LoadControl(ObjectTypes.SalesClientContact, curClientContact.ClientContactID, NoteTypes.ClientContact, curClientContact.ClientID, bIsReadOnly)
                    bLoadedNotes = True
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Pushes the typed name to the phone and email controls as a one-item list tagged with the
    ''' selected name option.
    ''' </summary>
    Private Sub txtName_TextChanged(sender As Object, e As EventArgs) Handles txtName.TextChanged
        Dim nOccupantOwner As New List(Of ListItem)
        Dim opt As NameOptions

        If (rOwner.Checked = True) Or (rOccupant.Checked = True) Then
            ' The lstPerson index is cast straight to NameOptions, so the list order must match
            ' the enum order. With neither radio checked, opt keeps the enum's zero value.
            opt = CType(lstPerson.SelectedIndex, NameOptions)
        End If
        ' An empty name yields an empty list, clearing the names offered by uPhone and uEmail.
        If txtName.Text <> "" Then nOccupantOwner.Add(New ListItem(txtName.Text, opt))

        uPhone.ListOfNames = nOccupantOwner
        uEmail.ListOfNames = nOccupantOwner
    End Sub

    Private Sub lstPerson_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstPerson.SelectedIndexChanged
        ' While an existing contact (ID > 0) is loading, its stored data is left alone. A new
        ' contact (ID 0) still gets fields copied even during loading.
        If bIsLoading And curClientContact.ClientContactID > 0 Then Exit Sub
        If cboNames.SelectedItem Is Nothing Then Exit Sub

        ' Set for the duration so other change handlers treat the field updates below as loading,
        ' not user edits.
        bIsLoading = True
        Dim occ As CommonClasses.Contact = TryCast(cboNames.SelectedItem, CommonClasses.Contact)
        ClearForm()
        If (rOwner.Checked) Or (rOccupant.Checked) Then

            Dim c As CommonClasses.Contact = CType(cboNames.SelectedItem, CommonClasses.Contact)
            Select Case curClientContact.RefType
                Case CommonClasses.ClientContact.ClientContactTypes.Owner, CommonClasses.ClientContact.ClientContactTypes.Occupant
                    ' Memberships belong to the previously referenced person, so they are dropped
                    ' when a different contact is picked.
                    If curClientContact.RefID <> c.ContactID Then
                        curClientContact.MemberOf.Clear()
                    End If
            End Select

            txtUnitNumber.Text = c.UnitNumber
            txtAddress1.Text = c.Address1
            txtAddress2.Text = c.Address2
            txtCity.Text = c.City
            txtState.Text = c.State
            txtZip.Text = c.ZipCode
            txtCountry.Text = c.Country
            LoadPhonesAndEmails(c)
            ' bItemCheckChanged is off while SetMembership runs and is switched back on
            ' afterwards.
            bItemCheckChanged = False
            pnlMembership.Enabled = False
            SetMembership()
            bItemCheckChanged = True
        End If
        bIsLoading = False
    End Sub

    Private Sub chkSync_CheckedChanged(sender As Object, e As EventArgs) Handles chkSync.CheckedChanged
        If cboNames.SelectedItem Is Nothing OrElse cboNames.SelectedItem.ToString = "" Then Exit Sub

        Dim sync As Boolean = False

        If chkSync.Checked Then
            ' A new contact has nothing to lose, so it syncs without asking.
            If curClientContact.ClientContactID = 0 Then
                sync = True
            ElseIf Not IsTheSameInfo() Then
                Dim overwriteTarget As String = IIf(rOwner.Checked, "Owner ", CStr(IIf(rOccupant.Checked, "Occupant ", CStr(IIf(rVendor.Checked, "Vendor ", "")))))

                Dim result As MsgBoxResult _
                    = CType(MsgBox("Do you want to overwrite this Client Contact Info with the information from their " & overwriteTarget & "Contact record?" & vbNewLine &
                                   vbNewLine & "Click 'Yes' to overwrite this information, click 'No' to overwrite the information in their " & overwriteTarget & "Contact record with this information, or click 'Cancel' to cancel this operation.",
                                   MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Sync Contact Information"), MsgBoxResult)

                Select Case result
                    Case MsgBoxResult.Yes
                        sync = True
                    Case MsgBoxResult.No
                        sync = False
                    Case MsgBoxResult.Cancel
                        chkSync.Checked = False
                        Exit Sub
                End Select
            End If
        End If

        ' Only owner and occupant selections are copied into the form; a vendor sync changes no
        ' fields here.
        If sync Then
            If (rOwner.Checked) Or (rOccupant.Checked) Then
                ClearForm()
                Dim c As CommonClasses.Contact = CType(cboNames.SelectedItem, CommonClasses.Contact)
                txtUnitNumber.Text = c.UnitNumber
                txtAddress1.Text = c.Address1
                txtAddress2.Text = c.Address2
                txtCity.Text = c.City
                txtState.Text = c.State
                txtZip.Text = c.ZipCode
                txtCountry.Text = c.Country
                LoadPhonesAndEmails(c)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports True when no contact or company is selected for the chosen mode, so there is nothing
    ''' to compare. Otherwise the six address fields are compared; the unit number is not part of
    ''' the comparison. Returns False when no radio is checked.
    ''' </summary>
    Private Function IsTheSameInfo() As Boolean
        If (((rOwner.Checked = True) Or (rOccupant.Checked = True)) And cboNames.SelectedItem Is Nothing) Or (rVendor.Checked = True And cboCompanies.SelectedItem Is Nothing) Then Return True

        If ((rOwner.Checked = True) Or (rOccupant.Checked = True)) Then
            Dim c As CommonClasses.Contact = CType(cboNames.SelectedItem, CommonClasses.Contact)
            Dim bSuccess As Boolean = (txtAddress1.Text = c.Address1) And (txtAddress2.Text = c.Address2) And (txtCity.Text = c.City) And
                                      (txtState.Text = c.State) And (txtZip.Text = c.ZipCode) And (txtCountry.Text = c.Country)
            Return bSuccess
        ElseIf (rVendor.Checked) Then
            Dim c As APClasses.Vendor = CType(cboCompanies.SelectedItem, APClasses.Vendor)
            Dim bSuccess As Boolean = (txtAddress1.Text = c.Address.Address1) And (txtAddress2.Text = c.Address.Address2) And (txtCity.Text = c.Address.City) And
                                      (txtState.Text = c.Address.State) And (txtZip.Text = c.Address.Zip) And (txtCountry.Text = c.Address.Country)
            Return bSuccess
        End If
        Return False
    End Function

    ''' <summary>
    ''' The invoice approver flag cannot stay on without web access.
    ''' </summary>
    Private Sub chkAllowWebAccess_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowWebAccess.CheckedChanged
        If chkAllowWebAccess.Checked = False Then chkAuthorizedInvoiceApprover.Checked = False
    End Sub

    Private Sub pbHelp_Click(sender As Object, e As EventArgs) Handles pbHelp.Click
        GetNaviToolTip(sender)
    End Sub

    Private Sub llResetAccount_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llResetAccount.LinkClicked
        Dim sError As String = ""
        Dim sSQL As String = ""

        If MsgBox("Resetting the account will require the user to register a new account login on Caliber Portal." & vbCrLf & vbCrLf &
                  "Are you sure you want to reset this account?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Reset Account") = MsgBoxResult.Yes Then

            ' Passes the contact ID and the current user's RefID. On failure, the reason returned
            ' in sError is shown to the user.
            sSQL = "EXEC ResetCaliberWebLoginAccount 25, " & iNull(curClientContact.ClientContactID, 1, True) & ", 0, " &
                   iNull(gUsr.RefID, 1, True)

            If DT.ExecuteSQL(sSQL, sError, Nothing) = True Then
                MsgBox("This user's Caliber Portal login account has been reset.", MsgBoxStyle.Information, "Account Successfully Reset")
            Else
                MsgBox("Resetting this account failed for the following reason: " & sError,
                       MsgBoxStyle.Exclamation, "Account Reset Failed")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Unticking authorized signer disables signature loading and default signer, and removes any
    ''' existing signature without asking.
    ''' </summary>
    Private Sub chkAuthorizedSigner_CheckedChanged(sender As Object, e As EventArgs) Handles chkAuthorizedSigner.CheckedChanged
        btnLoadSig.Enabled = chkAuthorizedSigner.Checked
        chkDefaultSigner.Enabled = chkAuthorizedSigner.Checked

        If chkAuthorizedSigner.Checked = False And pbSig.Image IsNot Nothing Then
            DeleteSignature(False)
        End If
    End Sub

    Private Sub DeleteSignature(bPrompt As Boolean)
        ' The signature is removed unless the user answers No; with bPrompt False the dialog is
        ' skipped entirely.
        If bPrompt = False OrElse MsgBox("Are you sure you want to remove this signature?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") <> MsgBoxResult.No Then
            pbSig.Image = Nothing
            bSigChanged = True
            btnResizeSig.Enabled = False
            btnDeleteSig.Enabled = False

            ' Save is enabled and the state set to Changed only for a fully loaded form, so
            ' clearing the signature during loading does not mark the record as edited.
            If bIsLoading = False And State = ObjectStates.Loaded Then
                btnSave.Enabled = True
                State = ObjectStates.Changed
            End If
        End If
    End Sub

#End Region

End Class
