' Holds the button and selection handlers of the client contact dialog, which edits one
' ClientContact that may be an owner, occupant, vendor contact or free-text contact. btnSave_Click
' copies every control into curClientContact and saves it; the form closes with OK only if Save
' succeeds. The image handlers keep the signature and photo boxes and the bSigChanged,
' bPhotoChanged and bIsImageNotFound flags in step with what Save later reads. Edits made after
' loading switch an existing record's State to Modified and enable Save. Choosing a vendor company
' fills the address fields and the names list from that vendor.
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo.Enums
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports ControlsLib

Partial Public Class frmDXClientContact
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Builds the record field by field from the controls, choosing RefType, RefID, Name,
    ''' NameOption and Company from whichever of the four radio buttons is checked, then hands it to
    ''' Save.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim bIsNew As Boolean
        Dim msg As String = ""
        ' bIsNew is True only when the sync checkbox differs from bOrigSync; it is passed as the
        ' first argument of Save.
        bIsNew = chkSync.Checked <> bOrigSync
        ' With no loaded record, a fresh ClientContact is built on the global connection settings,
        ' so the same path serves both add and edit.
        If curClientContact Is Nothing Then curClientContact = New ClientContact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))

        ' Typed text can leave a plain String as the selected item. Re-selecting the list object
        ' with the same text lets the later casts to Contact or VendorContact work. If no item
        ' matches, the selection stays cleared.
        If cboNames.SelectedItem IsNot Nothing Then
            If TypeOf cboNames.SelectedItem Is String Then
                Dim sName As String = ""
                sName = cboNames.SelectedItem.ToString
                cboNames.SelectedIndex = -1
                For Each Item In cboNames.Properties.Items
                    If Item.ToString = sName Then
                        cboNames.SelectedItem = Item
                        Exit For
                    End If
                Next
            End If
        End If

        curClientContact.ClientID = mClientID

        If rOwner.Checked Then
            ' An owner needs a chosen contact; without one the save is abandoned and the dialog
            ' stays open.
            If cboNames.SelectedItem Is Nothing Then
                MsgBox("You have not selected an owner, item will not be saved.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            curClientContact.RefType = ClientContact.ClientContactTypes.Owner
            curClientContact.RefID = CType(cboNames.SelectedItem, Contact).ContactID
            curClientContact.Name = cboNames.Text

            ' When the person panel shows, list index 0 or no selection stores the first name form
            ' with option 0, and any later index stores the second with option 1.
            If pnlPerson.Visible Then
                If lstPerson.SelectedIndex <= 0 Then
                    curClientContact.Name = lstPerson.Items(0)
                    curClientContact.NameOption = 0
                Else
                    curClientContact.Name = lstPerson.Items(1)
                    curClientContact.NameOption = 1
                End If
            Else
                curClientContact.NameOption = 0
            End If

            ' A contact with a non-empty Entity overrides the option to 2 but keeps the name
            ' chosen above. For example, a second-name selection first gives option 1 and then
            ' becomes 2.
            If CType(cboNames.SelectedItem, Contact).Entity <> "" Then
                curClientContact.NameOption = 2
            End If

            curClientContact.Company = txtCompany.Text

        ElseIf rOccupant.Checked Then
            curClientContact.RefType = ClientContact.ClientContactTypes.Occupant
            curClientContact.RefID = CType(cboNames.SelectedItem, Contact).ContactID
            curClientContact.Name = cboNames.Text

            ' Occupants follow the same name and option rules as owners.
            If pnlPerson.Visible Then
                If lstPerson.SelectedIndex <= 0 Then
                    curClientContact.Name = lstPerson.Items(0)
                    curClientContact.NameOption = 0
                Else
                    curClientContact.Name = lstPerson.Items(1)
                    curClientContact.NameOption = 1
                End If
            Else
                curClientContact.NameOption = 0
            End If

            If CType(cboNames.SelectedItem, Contact).Entity <> "" Then
                curClientContact.NameOption = 2
            End If

            curClientContact.Company = txtCompany.Text
        ElseIf rVendor.Checked Then
            curClientContact.RefType = ClientContact.ClientContactTypes.Vendor
            ' With no company chosen, the vendor reference falls back to 0 and an empty company.
            If cboCompanies.SelectedItem IsNot Nothing Then
                curClientContact.RefID = CType(cboCompanies.SelectedItem, APClasses.Vendor).VendorID
                curClientContact.Company = cboCompanies.Text
            Else
                curClientContact.RefID = 0
                curClientContact.Company = ""
            End If
            If cboNames.SelectedItem IsNot Nothing Then
                curClientContact.Name = CType(cboNames.SelectedItem, APClasses.VendorContact).Name
                ' For vendors, NameOption holds the chosen vendor contact's VContactID rather than
                ' a name-format choice.
                curClientContact.NameOption = CType(cboNames.SelectedItem, APClasses.VendorContact).VContactID
            Else
                curClientContact.Name = ""
                curClientContact.NameOption = 0
            End If
        Else
            curClientContact.RefType = ClientContact.ClientContactTypes.Other
            curClientContact.RefID = 0
            curClientContact.Name = txtName.Text
            curClientContact.NameOption = 0
            curClientContact.Company = txtCompany.Text
        End If

        curClientContact.Address.UnitNumber = txtUnitNumber.Text
        curClientContact.Address.Address1 = txtAddress1.Text
        curClientContact.Address.Address2 = txtAddress2.Text
        curClientContact.Address.City = txtCity.Text
        curClientContact.Address.State = txtState.Text
        curClientContact.Address.Zip = txtZip.Text
        curClientContact.Address.Country = txtCountry.Text
        curClientContact.Sync = chkSync.Checked

        ' Memberships are rebuilt from scratch. Only checked entries whose Tag holds a
        ' ClientContactMembership are kept, so unchecking an item removes it on save.
        curClientContact.MemberOf.Clear()

        For i = 0 To clstGroups.Items.Count - 1
            If clstGroups.GetItemChecked(i) And DirectCast(clstGroups.Items(i), ListItem).Tag IsNot Nothing Then
                Dim t As ListItem = DirectCast(clstGroups.Items(i), ListItem)
                Dim m As ClientContactMembership = CType(t.Tag, ClientContactMembership)
                curClientContact.MemberOf.Add(m)
            End If
        Next
        curClientContact.AllowAccessWeb = chkAllowWebAccess.Checked
        curClientContact.AllowAccessDesktop = chkAllowDesktopAccess.Checked
        curClientContact.AllowAccessMobile = chkAllowMobileAccess.Checked
        ' The credentials type is stored as the radio group's selected index.
        curClientContact.CredentialsType = rgCredentials.SelectedIndex
        curClientContact.SendLetters = chkSendLetters.Checked
        curClientContact.AuthorizedSigner = chkAuthorizedSigner.Checked
        curClientContact.DefaultSigner = chkDefaultSigner.Checked

        ' Invoice approval is saved as True only when web access is also checked; otherwise it is
        ' stored as False.
        curClientContact.InvoiceApprover = chkAuthorizedInvoiceApprover.Checked And chkAllowWebAccess.Checked

        curClientContact.Signature = pbSig.Image
        ' After the photo is deleted, bIsImageNotFound makes Save store Nothing whatever the
        ' picture box still holds.
        If bIsImageNotFound Then
            curClientContact.Photo = Nothing
        Else
            curClientContact.Photo = pbPhoto.Image
        End If
        curClientContact.Notes = uNotes.Notes


        ' On failure Save fills msg, which is shown while the dialog stays open; only success sets
        ' DialogResult OK and closes it.
        If Not curClientContact.Save(bIsNew, msg) Then
            MsgBox(msg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Else
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub pbView_Click(sender As System.Object, e As System.EventArgs) Handles pbView.Click

        ' Owners and occupants open the contact editor and reload the owner/occupant lists when it
        ' returns OK. Vendors open vendor management with the global vendor-insurance setting.
        If (rOwner.Checked Or rOccupant.Checked) And cboNames.SelectedItem IsNot Nothing Then
            Dim oForm As New frmContact(mClientID)
            oForm.LoadForm(cboNames.SelectedItem, Nothing, True)
            If oForm.ShowDialog() = DialogResult.OK Then
                LoadOwnerOccupant()
            End If
        ElseIf rVendor.Checked And cboCompanies.SelectedItem IsNot Nothing Then
            With CType(cboCompanies.SelectedItem, APClasses.Vendor)
                Dim oVendor As New AP___Vendor_Management.frmDXMain(.VendorID, SharedObjects.Globals.gUsr, Globals.gMgmtCO.TrackVendorInsurance)
                oVendor.ShowDialog()
            End With
        End If

    End Sub


    Private Sub btnLoadSig_Click(sender As System.Object, e As System.EventArgs) Handles btnLoadSig.Click
        ' The file dialog opens in the user's Pictures folder.
        ofdSig.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        If ofdSig.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Resize and delete become available only once a file has actually been loaded.
            If System.IO.File.Exists(ofdSig.FileName) Then
                btnResizeSig.Enabled = True
                btnDeleteSig.Enabled = True
                bSigChanged = True
                pbSig.Image = New Bitmap(ofdSig.FileName)
                pbSig.Refresh()
            End If

            ' Only a record that already exists and is not being loaded moves to Modified; new
            ' records keep their state.
            If Not bIsLoading And State = ObjectStates.Existing Then
                btnSave.Enabled = True
                State = ObjectStates.Modified
            End If
        End If
    End Sub

    Private Sub btnResizeSig_Click(sender As System.Object, e As System.EventArgs) Handles btnResizeSig.Click
        Dim oResize As New frmResize
        ' The current image size is shown in the resize dialog as its starting point.
        oResize.lblCurHeight.Text = pbSig.Image.Height
        oResize.lblCurWidth.Text = pbSig.Image.Width
        Dim myBitmap As Bitmap
        Dim abort As Image.GetThumbnailImageAbort
        Dim callback As New IntPtr
        If oResize.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' IsNumeric accepts decimals, and CInt then rounds them, so a width entry of 120.6
            ' gives 121 pixels.
            If IsNumeric(oResize.txtNewWidth.Text) And IsNumeric(oResize.txtNewHeight.Text) Then
                abort = Nothing

                ' GetThumbnailImage is called with no abort callback and a zero data pointer. It
                ' returns a new bitmap of exactly the requested size, which replaces the
                ' signature.
                myBitmap = New Bitmap(pbSig.Image).GetThumbnailImage(CInt(oResize.txtNewWidth.Text), CInt(oResize.txtNewHeight.Text), abort, callback)
                pbSig.Image = myBitmap
                pbSig.Refresh()

                bSigChanged = True
                If Not bIsLoading And State = ObjectStates.Existing Then
                    btnSave.Enabled = True
                    State = ObjectStates.Modified
                End If
            Else
                MsgBox("The values for new height and width must be numeric. Please try again.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Entry Error")
            End If
        End If
    End Sub

    Private Sub btnDeleteSig_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteSig.Click
        ' The signature is removed only after the user confirms. Resize and delete are disabled
        ' again until another image is loaded.
        If MsgBox("Are you sure you want to remove this signature?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
            pbSig.Image = Nothing
            pbSig.Refresh()
            bSigChanged = True
            btnResizeSig.Enabled = False
            btnDeleteSig.Enabled = False
            If Not bIsLoading And State = ObjectStates.Existing Then
                btnSave.Enabled = True
                State = ObjectStates.Modified
            End If
        End If
    End Sub

    Private Sub btnLoadPhoto_Click(sender As System.Object, e As System.EventArgs) Handles btnLoadPhoto.Click
        ' The photo reuses the signature's file dialog and is fitted to its panel by ResizePhoto.
        ofdSig.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        If ofdSig.ShowDialog() = Windows.Forms.DialogResult.OK Then
            If System.IO.File.Exists(ofdSig.FileName) Then
                bPhotoChanged = True
                pbPhoto.Image = New Bitmap(ofdSig.FileName)
                ' Clearing the not-found flag lets Save store the newly loaded photo.
                bIsImageNotFound = False
                ResizePhoto()
            End If

            If Not bIsLoading And State = ObjectStates.Existing Then
                btnSave.Enabled = True
                State = ObjectStates.Modified
            End If
        End If
    End Sub

    ''' <summary>
    ''' After confirmation the photo is cleared and the picture box is stretched back to the panel
    ''' size. bIsImageNotFound makes the next save store no photo.
    ''' </summary>
    Private Sub btnDeletePhoto_Click(sender As System.Object, e As System.EventArgs) Handles btnDeletePhoto.Click
        If MsgBox("Are you sure you want to remove this photo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remove Photo") = MsgBoxResult.Yes Then
            bPhotoChanged = True
            pbPhoto.Image = Nothing
            btnDeletePhoto.Enabled = False
            bIsImageNotFound = True
            pbPhoto.Size = pnlPhoto.Size
        End If
    End Sub

    ''' <summary>
    ''' The photo is refitted whenever its panel changes size.
    ''' </summary>
    Private Sub pnlPhoto_Resize(sender As System.Object, e As System.EventArgs) Handles pnlPhoto.Resize
        ResizePhoto()
    End Sub

    Private Sub uDocs_DisplayNote(NoteID As Integer, srcType As AlmeVo.Enums.NoteTypes, docId As Integer) Handles uDocs.DisplayNote
        ' Notes opened from the documents control are editable unless the form is read-only.
        Dim oForm As New Notes.frmNote(NoteID, Not bIsReadOnly, srcType, False, docId)
        oForm.ShowDialog()

    End Sub

    Private Sub cboCompanies_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCompanies.SelectedIndexChanged
        ' The names list is only rebuilt in vendor mode and when a company is actually selected.
        If rVendor.Checked AndAlso cboCompanies.SelectedItem IsNot Nothing Then
            With CType(cboCompanies.SelectedItem, APClasses.Vendor)
                ' The form is cleared first so no data from the previous vendor or contact is left
                ' behind. The vendor's address then fills every address field except the unit
                ' number.
                ClearForm()
                cboNames.Properties.Items.Clear()
                cboNames.Text = ""

                txtAddress1.Text = .Address.Address1
                txtAddress2.Text = .Address.Address2
                txtCity.Text = .Address.City
                txtState.Text = .Address.State
                txtZip.Text = .Address.Zip
                txtCountry.Text = .Address.Country
                pbView.Visible = True
                ' The view button is placed 4 pixels to the right of the company label.
                pbView.Left = lblCompany.Right + 4
                ' Vendor contacts are loaded on demand, only when none have been loaded yet. They
                ' are added as VendorContact objects, which btnSave_Click casts back to read Name
                ' and VContactID.
                If .Contacts.Count = 0 Then
                    .LoadVendorContacts("")
                End If
                For Each c In CType(cboCompanies.SelectedItem, APClasses.Vendor).Contacts
                    cboNames.Properties.Items.Add(c)
                Next
            End With
        End If
    End Sub

    Private Sub pbView_EditValueChanged(sender As Object, e As EventArgs) Handles pbView.EditValueChanged

    End Sub
End Class
