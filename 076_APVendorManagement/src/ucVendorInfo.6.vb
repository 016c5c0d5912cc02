' Backs a vendor editing control. Field change handlers move the form from not-editing into edit
' mode and enable Save. btnSave_Click validates the vendor code, ACH routing number and ACH
' account number, then copies the controls onto curVendor, saves it and raises Saved. When
' bPreventInfoUpdate is set, DidSomethingSignificantChange and RevertGeneralInfo work as a pair
' over the same name, phone and address fields, so those fields are restored instead of saved. The
' bIsLoading flag, State and bNeedsReload are shared across handlers: bNeedsReload is set by the
' assignment menu and by an active-flag change, and cleared after each Saved event.
Imports APClasses
Imports SharedObjects
Imports EventFactory
Imports AlmeVo
Imports System.Collections.Generic
Imports System.Runtime.CompilerServices
Imports ControlsLib
Imports System.ComponentModel
Imports DevExpress.Data.Helpers

Partial Public Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Expands n and every node below it, copying n's ImageIndex down so the whole subtree shows
    ''' the parent's image; each child is expanded by its own recursive call.
    ''' </summary>
    Private Sub ChangeChildStates(ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
        n.Expanded = True
        For Each c As DevExpress.XtraTreeList.Nodes.TreeListNode In n.Nodes
            c.ImageIndex = n.ImageIndex
            ChangeChildStates(c)
        Next
    End Sub
    ''' <summary>
    ''' Copies the parent's ImageIndex to every descendant without touching expansion; the Count
    ''' test only skips recursing into leaves, whose loop would be empty anyway.
    ''' </summary>
    Private Sub SetChildNodeState(ByVal parNode As DevExpress.XtraTreeList.Nodes.TreeListNode)
        For Each child As DevExpress.XtraTreeList.Nodes.TreeListNode In parNode.Nodes
            child.ImageIndex = parNode.ImageIndex
            If child.Nodes.Count > 0 Then SetChildNodeState(child)
        Next
    End Sub
    ''' <summary>
    ''' Shared change handler for most editable controls, so the first edit after loading switches
    ''' the form into edit mode.
    ''' </summary>
    Private Sub txtAddress1_TextChanged(sender As Object, e As EventArgs) Handles txtPhone.TextChanged, _
                                                                                 txtFax.TextChanged, _
                                                                                 txtAddress1.TextChanged, _
                                                                                 txtAddress2.TextChanged, _
                                                                                 txtCity.TextChanged, _
                                                                                 txtZip.TextChanged, _
                                                                                 txtEmail.TextChanged, _
                                                                                 txtWebsite.TextChanged, _
                                                                                 txtState.TextChanged, _
                                                                                 txtCountry.TextChanged, _
                                                                                 clstActivityTypes.ItemCheck, _
                                                                                 txtVendorCode.TextChanged, _
                                                                                 txtCounty.TextChanged, _
                                                                                 txtVendorName.TextChanged, _
                                                                                 txtVendorDBA.TextChanged, _
                                                                                 txtEIN.TextChanged, _
                                                                                 txtStateTaxIDNumber.TextChanged, _
                                                                                 txtSoleProprietorName.TextChanged, _
                                                                                 txtSoleProprietorSSN.TextChanged, _
                                                                                 cboForm1099Types.SelectedIndexChanged, _
                                                                                 txtBusinessLicense.TextChanged, _
                                                                                 txtContractorLicense.TextChanged, _
                                                                                 cboPaymentTerms.SelectedIndexChanged, _
                                                                                 cboAccountTypes.SelectedIndexChanged, _
                                                                                 txtCheckDisplayName.TextChanged, _
                                                                                 txtLocation.TextChanged, _
                                                                                 txtRemitState.TextChanged, _
                                                                                 txtRemitCity.TextChanged, _
                                                                                 txtRemitZip.TextChanged, _
                                                                                 txtRemitAddress2.TextChanged, _
                                                                                 txtRemitCountry.TextChanged, _
                                                                                 txtRemitAddress1.TextChanged, _
                                                                                 txtAccountNumber.TextChanged, _
                                                                                 chkSoleProprietor.CheckedChanged, _
                                                                                 chk1099Required.CheckedChanged, _
                                                                                 chkEDDRequired.CheckedChanged, _
                                                                                 chkEDDReported.CheckedChanged, _
                                                                                 chkActive.CheckedChanged, _
                                                                                 chkCorporateAccPayee.CheckedChanged, _
                                                                                 chkCombinePayments.CheckedChanged, _
                                                                                 txtCreditLimit.TextChanged, _
                                                                                 chkSameAsLocation.CheckedChanged, _
                                                                                 txtACHRoutingNumber.TextChanged, _
                                                                                 txtACHAccountingNumber.TextChanged, _
                                                                                 chkACHActive.CheckedChanged, _
                                                                                 txtACHBankName.TextChanged, _
                                                                                 txtFacebook.TextChanged, _
                                                                                 txtTwitter.TextChanged, _
                                                                                 txtLinkedIn.TextChanged
        ' Both statements after Then belong to the single-line If, so Save is enabled only on that
        ' switch; edits during loading, or while already in edit or add mode, change nothing here.
        If Not bIsLoading And State = Enums.FormStates.NotInEditMode Then _
            State = Enums.FormStates.InEditMode : btnSave.Enabled = True
    End Sub
    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged
        ' Whitespace-only text still counts as non-empty and leaves the email button enabled.
        pbEmail.Enabled = txtEmail.Text <> ""
    End Sub
    Private Sub clstPaymentTypes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstPaymentTypes.ItemCheck
        ' Applies the same dirty rule as the shared handler to the payment type list.
        If Not bIsLoading And State = Enums.FormStates.NotInEditMode Then _
            State = Enums.FormStates.InEditMode : btnSave.Enabled = True
    End Sub
    Private Sub chkAllRatings_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllRatings.CheckedChanged
        ' Toggling this box only reloads the ratings; it is not wired to the dirty tracking, so it
        ' never enables Save.
        LoadRatings()
    End Sub
    Private Sub chkSoleProprietor_CheckedChanged(sender As Object, e As EventArgs) Handles chkSoleProprietor.CheckedChanged
        ' Sole proprietor fields are editable only while the box is checked.
        pnlSoleProprietor.Enabled = chkSoleProprietor.Checked
        ' Both clears depend on the box being unchecked; each clear fires TextChanged, which runs
        ' the dirty handler.
        If Not chkSoleProprietor.Checked Then txtSoleProprietorName.Text = "" : txtSoleProprietorSSN.Text = ""
    End Sub
    Private Sub chk1099Required_CheckedChanged(sender As Object, e As EventArgs) Handles chk1099Required.CheckedChanged
        ' Every toggle, on or off, resets the 1099 type to the first item, which can fire
        ' SelectedIndexChanged and mark the form dirty.
        pnl1099.Enabled = chk1099Required.Checked
        If cboForm1099Types.Items.Count > 0 Then cboForm1099Types.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Restores the controls that DidSomethingSignificantChange compares (name, DBA, code,
    ''' location, phone, fax, county, main and remit address) from v, undoing edits to them; a
    ''' Nothing vendor leaves the controls unchanged.
    ''' </summary>
    Private Sub RevertGeneralInfo(v As Vendor)
        If v Is Nothing Then Exit Sub

        txtVendorName.Text = v.CompanyName
        txtVendorDBA.Text = v.DBA
        txtVendorCode.Text = v.VendorCode
        txtLocation.Text = v.Location
        txtPhone.Text = v.Phone
        txtFax.Text = v.Fax
        txtAddress1.Text = v.Address.Address1
        txtAddress2.Text = v.Address.Address2
        txtCity.Text = v.Address.City
        txtCounty.Text = v.County
        txtState.Text = v.Address.State
        txtZip.Text = v.Address.Zip
        txtCountry.Text = v.Address.Country
        ' Setting this checkbox and the text boxes raises their change events, so the shared dirty
        ' handler runs for each.
        chkSameAsLocation.Checked = v.SameAsLocation
        ' When the remit address follows the location, the remit boxes are filled from the main
        ' address, mirroring how btnSave_Click writes RemitAddress.
        If v.SameAsLocation Then
            txtRemitAddress1.Text = v.Address.Address1
            txtRemitAddress2.Text = v.Address.Address2
            txtRemitCity.Text = v.Address.City
            txtRemitState.Text = v.Address.State
            txtRemitZip.Text = v.Address.Zip
            txtRemitCountry.Text = v.Address.Country
        Else
            txtRemitAddress1.Text = v.RemitAddress.Address1
            txtRemitAddress2.Text = v.RemitAddress.Address2
            txtRemitCity.Text = v.RemitAddress.City
            txtRemitState.Text = v.RemitAddress.State
            txtRemitZip.Text = v.RemitAddress.Zip
            txtRemitCountry.Text = v.RemitAddress.Country
        End If

    End Sub
    ''' <summary>
    ''' Returns True when any control that RevertGeneralInfo restores differs from v; remit boxes
    ''' are compared with the main address when v.SameAsLocation is set, since that is what Save
    ''' stores then.
    ''' </summary>
    Private Function DidSomethingSignificantChange(v As Vendor) As Boolean
        'Is there a change in anything that we've locked in on a check line.. basically the general info lookin through tab
        Try
            If Not v Is Nothing Then
                ' Or does not short-circuit, so every comparison runs; a Nothing Address throws
                ' and the Catch reports no change.
                If txtVendorName.Text <> v.CompanyName Or txtVendorDBA.Text <> v.DBA Or _
                           txtVendorCode.Text <> v.VendorCode Or _
                           txtLocation.Text <> v.Location Or _
                           txtPhone.Text <> v.Phone Or _
                           txtFax.Text <> v.Fax Or _
                           txtAddress1.Text <> v.Address.Address1 Or _
                           txtAddress2.Text <> v.Address.Address2 Or _
                           txtCity.Text <> v.Address.City Or _
                           txtCounty.Text <> v.County Or _
                           txtState.Text <> v.Address.State Or _
                           txtZip.Text <> v.Address.Zip Or _
                           txtCountry.Text <> v.Address.Country _
                    Or chkSameAsLocation.Checked <> v.SameAsLocation Then
                    Return True
                End If
                ' The branch follows the stored flag, not the checkbox; a difference in the
                ' checkbox alone was already caught above.
                If v.SameAsLocation Then
                    If txtRemitAddress1.Text <> v.Address.Address1 Or _
                           txtRemitAddress2.Text <> v.Address.Address2 Or _
                           txtRemitCity.Text <> v.Address.City Or _
                           txtRemitState.Text <> v.Address.State Or _
                           txtRemitZip.Text <> v.Address.Zip Or _
                           txtRemitCountry.Text <> v.Address.Country Then Return True
                Else
                    If txtRemitAddress1.Text <> v.RemitAddress.Address1 Or _
                           txtRemitAddress2.Text <> v.RemitAddress.Address2 Or _
                           txtRemitCity.Text <> v.RemitAddress.City Or _
                           txtRemitState.Text <> v.RemitAddress.State Or _
                           txtRemitZip.Text <> v.RemitAddress.Zip Or _
                           txtRemitCountry.Text <> v.RemitAddress.Country Then Return True
                End If
            End If
        Catch ex As Exception : Return False
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Returns True when the code is free; on False, erMsg holds either the stored procedure's
    ''' message or the duplicate message.
    ''' </summary>
    Private Function ValidateVendorCode(ByVal iVendorID As Integer, ByVal sVendorCode As String, ByRef erMsg As String) As Boolean
        Try
            'Parameter Array to Get the Count of Vendor Code for other Vendors
            Dim Params As New ArrayList
            Params.Add(BuildParam(OleDb.OleDbType.Integer, iVendorID, "@VendorID"))
            Params.Add(BuildParam(OleDb.OleDbType.LongVarChar, sVendorCode, "@VendorCode"))

            Dim iDupeCount = 0
            ' The current vendor's ID goes along with the code; a failed call returns False with
            ' whatever message the call left in erMsg.
            If Not DT.ExecuteSPScalarInteger("[GetVendorCodeCount]", Params.ToArray(GetType(OleDb.OleDbParameter)), iDupeCount, erMsg) Then _
                Return False
            ' Any count above zero rejects the code, e.g. a count of 1 gives the duplicate
            ' message.
            If iDupeCount > 0 Then erMsg = "This Vendor Code is already in use. Please choose another." : Return False
        Catch ex As Exception
            ' Exceptions are reported through erMsg as full exception text, stack trace included.
            erMsg = ex.ToString
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Validations run in order and stop at the first failure with a message box, leaving State
    ''' untouched so the user can correct the entry.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        'validation
        If txtVendorCode.Text.Trim.Length > 20 Then
            ' Length is measured after trimming, so surrounding spaces do not count toward the
            ' 20-character limit.
            MsgBox("Vendor code can be no longer than 20 characters.", MsgBoxStyle.Information, gBrandName)
            txtVendorCode.Focus()
            Exit Sub
        End If
        Dim sEMsg As String = ""
        ' An empty code skips the duplicate lookup; a non-empty code is trimmed before lookup,
        ' matching how it is saved.
        If txtVendorCode.Text <> "" Then
            If Not ValidateVendorCode(xNullFunctions.iNull(curVendor.VendorID), txtVendorCode.Text.Trim, sEMsg) Then
                MsgBox(sEMsg, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
        End If
        ' Only a non-empty routing number is checked; sEMsg is reused from the previous check and
        ' overwritten on failure.
        If txtACHRoutingNumber.Text <> "" Then
            If Not ValidateRoutingNumber(txtACHRoutingNumber.Text, sEMsg) Then
                MsgBox(sEMsg, MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
        End If
        'make sure the account number only contains numbers, letters and the dash
        If txtACHAccountingNumber.Text <> "" Then
            ' Char.IsLetterOrDigit accepts any Unicode letter or digit, so only other characters
            ' except the dash are rejected, e.g. "12-AB" passes and "12 AB" fails on the space.
            Dim ch() As Char = txtACHAccountingNumber.Text.ToCharArray
            For i As Integer = 0 To ch.Length - 1
                If Not Char.IsLetterOrDigit(ch(i)) Then
                    If ch(i) <> "-" Then
                        MsgBox("The ACH Account Number can only contain numbers, letters and dashes, please adjust entry.", MsgBoxStyle.Information, gBrandName)
                        Exit Sub
                    End If
                End If
            Next
        End If

        'save
        If State <> Enums.FormStates.NotInEditMode Then
            ' Saving needs edit or add mode and a loaded vendor; otherwise control falls through
            ' to the reset of buttons and state below.
            If curVendor IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor
                System.Windows.Forms.Cursor.Show()
                'prompt for save
                If bPreventInfoUpdate And DidSomethingSignificantChange(curVendor) Then
                    ' Answering No restores the cursor and jumps to nexgone, skipping the final
                    ' reset so the form stays in edit mode with Save enabled; Yes restores the
                    ' locked fields before the rest is saved.
                    If MessageBox.Show("Due to there being an unpaid invoice for this vendor, information that could appear on checks cannot be edited. Do you wish to save other changes?", "Save Vendor", MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> System.Windows.Forms.DialogResult.Yes Then Me.Cursor = Cursors.Default : GoTo nexgone
                    RevertGeneralInfo(curVendor)
                End If

                ' Blocks the save when the stored payee ID is nonzero and belongs to another
                ' vendor; 0 or this vendor's own ID lets it continue. Unchecking the box here
                ' fires its change handler, and the form stays in edit mode.
                If chkCorporateAccPayee.Checked Then
                    Dim iCorpPayeeID = curVendor.GetCorporateAccountingPayeeId
                    If iCorpPayeeID <> 0 AndAlso iCorpPayeeID <> curVendor.VendorID Then
                        MsgBox("There is a corporate accounting payee already.", MsgBoxStyle.Exclamation, "Unable to proceed")
                        chkCorporateAccPayee.Checked = False
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If

                With curVendor
                    ' Computed before any field is overwritten, so it compares the stored name and
                    ' location with the edited ones.
                    Dim bNameChange As Boolean = (.CompanyName <> txtVendorName.Text) Or (.Location <> txtLocation.Text)
                    ' A change of the active flag makes the Saved event request a reload.
                    If .IsActive <> chkActive.Checked Then bNeedsReload = True

                    ' With updates blocked, the vendor's general fields stay as stored and the
                    ' controls are put back to match them.
                    If Not bPreventInfoUpdate Then
                        .CompanyName = txtVendorName.Text
                        .DBA = txtVendorDBA.Text
                        .VendorCode = txtVendorCode.Text.Trim
                        .Location = txtLocation.Text
                        .Phone = txtPhone.Text
                        .Fax = txtFax.Text
                        .Address.Address1 = txtAddress1.Text
                        .Address.Address2 = txtAddress2.Text
                        .Address.City = txtCity.Text
                        .County = txtCounty.Text
                        .Address.State = txtState.Text
                        .Address.Zip = txtZip.Text
                        .Address.Country = txtCountry.Text
                        .SameAsLocation = chkSameAsLocation.Checked
                        ' With the box checked the remit address is a copy of the main address,
                        ' whatever the remit boxes show.
                        If chkSameAsLocation.Checked Then
                            .RemitAddress.Address1 = txtAddress1.Text
                            .RemitAddress.Address2 = txtAddress2.Text
                            .RemitAddress.City = txtCity.Text
                            .RemitAddress.State = txtState.Text
                            .RemitAddress.Zip = txtZip.Text
                            .RemitAddress.Country = txtCountry.Text
                        Else
                            .RemitAddress.Address1 = txtRemitAddress1.Text
                            .RemitAddress.Address2 = txtRemitAddress2.Text
                            .RemitAddress.City = txtRemitCity.Text
                            .RemitAddress.State = txtRemitState.Text
                            .RemitAddress.Zip = txtRemitZip.Text
                            .RemitAddress.Country = txtRemitCountry.Text
                        End If
                    Else : RevertGeneralInfo(curVendor)
                    End If

                    ' These fields are saved whether or not general info updates are blocked.
                    .Email = txtEmail.Text
                    .Website = txtWebsite.Text
                    .Facebook = txtFacebook.Text
                    .Twitter = txtTwitter.Text
                    .LinkedIn = txtLinkedIn.Text
                    .EIN = txtEIN.Text
                    .VAcctNumber = txtAccountNumber.Text
                    .StateTaxID = txtStateTaxIDNumber.Text
                    .IsSoleProprietor = chkSoleProprietor.Checked
                    .SoleProprietorName = txtSoleProprietorName.Text
                    .SSN = txtSoleProprietorSSN.Text
                    .Requires1099 = chk1099Required.Checked
                    ' With no 1099 type selected, -1 is stored in place of an enum value.
                    If cboForm1099Types.SelectedItem IsNot Nothing Then
                        .Type1099 = CType(CType(cboForm1099Types.SelectedItem, ComboObj).ID, Enums.Ten99Types)
                    Else : .Type1099 = -1
                    End If
                    .BusinessLicense = txtBusinessLicense.Text
                    .ContractorLicense = txtContractorLicense.Text
                    .EDDRequired = chkEDDRequired.Checked
                    .EDDReported = chkEDDReported.Checked
                    ' No selection leaves the stored account type unchanged; payment terms below
                    ' follow the same rule.
                    If cboAccountTypes.SelectedItem IsNot Nothing Then
                        .VAcctTypeID = CInt(CType(cboAccountTypes.SelectedItem, Common_Objects.ListItem).Value)
                    End If
                    If cboPaymentTerms.SelectedItem IsNot Nothing Then
                        .AcctTermsID = CInt(CType(cboPaymentTerms.SelectedItem, Common_Objects.ListItem).Value)
                    End If
                    .CreditLimit = xNullFunctions.iNull(txtCreditLimit.Text)
                    .CheckDisplayName = txtCheckDisplayName.Text
                    .IsActive = chkActive.Checked
                    .CombinePayments = chkCombinePayments.Checked
                    .CorporateAccountingPayee = chkCorporateAccPayee.Checked
                    ' Reset to zero so the loop below rebuilds the value rather than adding to the
                    ' stored one.
                    .PaymentTypesAccepted = 0
                    ' The toolbar toggle is combined with And with bTrackInsurance, so exemption
                    ' is stored only when both are on.
                    .InsuranceExempt = tsbInsuranceExempt.EditValue And bTrackInsurance
                    ' ACH values are stored trimmed.
                    .ACHAccountNumber = txtACHAccountingNumber.Text.Trim
                    .ACHActive = chkACHActive.Checked
                    .ACHBankName = txtACHBankName.Text.Trim
                    .ACHRoutingNumber = txtACHRoutingNumber.Text.Trim
                    'carry the payment types over to the vendor object
                    If clstPaymentTypes.Items.Count > 0 Then
                        ' Adds the Tag of each checked payment type, e.g. checked items tagged 1
                        ' and 4 store 5.
                        For intC As Integer = 0 To clstPaymentTypes.Items.Count - 1
                            If clstPaymentTypes.GetItemChecked(intC) Then
                                .PaymentTypesAccepted += CType(clstPaymentTypes.Items(intC), ComboObj).Tag
                            End If
                        Next
                    End If
                    .Save(sEMsg)

                    'need to reload the ratings
                    .RatingsLoaded = False

                    ' Read before State is reset, so add mode is reported as a new vendor.
                    Dim bIsNew As Boolean = (State = Enums.FormStates.InAddMode)
                    State = Enums.FormStates.NotInEditMode
                    ' Subscribers get the name and reload flags; bNeedsReload is cleared
                    ' afterwards so the next save starts without a pending reload.
                    RaiseEvent Saved(curVendor, bIsNew, bNameChange, bNeedsReload)
                    bNeedsReload = False
                    tabMainSelectionChanged()
                End With

                ' Ratings were marked unloaded above, so this call fetches them again.
                LoadRatings()
            End If
        End If
        ' Reached after a save and also when the form was not in edit mode; buttons, state and
        ' cursor are reset either way.
        btnSave.Enabled = False
        btnClose.Text = "Close"
        State = Enums.FormStates.NotInEditMode
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Cursor.Show()
nexgone:
    End Sub
    ''' <summary>
    ''' Checks a nine-digit ABA routing number with the 3-7-1 weighted checksum; eMsg receives the
    ''' reason on failure.
    ''' </summary>
    Public Function ValidateRoutingNumber(ByVal rn As String, Optional ByRef eMsg As String = "") As Boolean
        Dim ar(8) As String
        Dim aL() As String = {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
        Dim iCountingRoutingNumber As Integer = 0
        Dim cd As Integer

        ' IsNumeric alone accepts text such as "-12345678", which is also nine characters long, so
        ' the per-digit test below is still needed; that example fails on the dash.
        If Not IsNumeric(rn) Then eMsg = "ACH Routing Number is not a number" : Return False
        If rn.Length <> 9 Then eMsg = "ACH Routing Number is not the proper length" : Return False

        ' Weights by position repeat 3, 7, 1; the ninth digit is added with weight 1 after the
        ' loop. E.g. "123456780": 3+14+3+12+35+6+21+56 = 150, plus 0 is 150, and 150 Mod 10 = 0,
        ' so it is valid.
        For xC As Integer = 0 To 8
            ar(xC) = rn.Substring(xC, 1)
            If Not aL.Contains(ar(xC)) Then 'check to make sure that a number isn't using a wrong letter like an O instead of a 0
                eMsg = "ACH Routing Number has illegal characters"
                Return False
            End If
            If xC = 0 Or xC = 3 Or xC = 6 Then
                iCountingRoutingNumber += (3 * CInt(ar(xC)))
            ElseIf xC = 1 Or xC = 4 Or xC = 7 Then
                iCountingRoutingNumber += (7 * CInt(ar(xC)))
            ElseIf xC = 2 Or xC = 5 Then
                iCountingRoutingNumber += CInt(ar(xC))
            End If
        Next
        ' The one-character string is converted implicitly to an Integer.
        cd = ar(8)

        ' Only totals ending in 0 pass; "123456781" gives 151 and fails.
        Dim bIsValid As Boolean = (((iCountingRoutingNumber + cd) Mod 10) = 0)
        If Not bIsValid Then eMsg = "ACH Routing Number is invalid"
        Return bIsValid
    End Function
    ''' <summary>
    ''' With the button reading Cancel, the form is cleared and locked; otherwise it closes only
    ''' when the user lacks the Manage Vendors role or UnsavedChanges returns False.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        If btnClose.Text = "Cancel" Then
            'revert the form
            ClearForm()
            State = Enums.FormStates.NotInEditMode
            btnSave.Enabled = False
            btnClose.Text = "Close"
            pnlMain.Enabled = False
        ElseIf Not gUsr.CheckRoleProperty("Manage Vendors") OrElse Not UnsavedChanges() Then
            'close the form
            RaiseEvent CloseForm()

            ' CloseForm is raised before ClearForm, so its handlers run while the form still holds
            ' the vendor's data.
            ClearForm()
            State = Enums.FormStates.NotInEditMode
            pnlMain.Enabled = False
        End If
        ' Raised on every click, including when neither branch runs.
        Factory.RaiseVendorChangesSavedEvent()
    End Sub
    Private Sub btnViewPrimaryContact_Click(sender As Object, e As EventArgs) Handles btnViewPrimaryContact.Click
        ViewPrimaryContact()
    End Sub
    ''' <summary>
    ''' Each item starts enabled; with a vendor and a focused node, the code from GetNodeColor
    ''' disables at most one of them (0 Unassign, 1 Assign, 2 Do Not Allow), and any other code
    ''' leaves all three enabled.
    ''' </summary>
    Private Sub cmnuAssign_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuAssign.Opening
        AssignToolStripMenuItem.Enabled = True
        UnAssignToolStripMenuItem.Enabled = True
        DoNotAllowToolStripMenuItem.Enabled = True
        ' And evaluates both tests; without a vendor or a focused node, all three items are
        ' disabled below.
        If curVendor IsNot Nothing And tvAssignments.FocusedNode IsNot Nothing Then
            Dim dataType As Common_Objects.DataItemObject.DataItemTypes
            Dim iID As Integer
            Dim iNC As Integer
            GetNodeTypeAndID(tvAssignments.FocusedNode, dataType, iID)
            GetNodeColor(dataType, iID, iNC)
            If iNC = 0 Then
                'green node context menu
                UnAssignToolStripMenuItem.Enabled = False
            End If
            If iNC = 1 Then
                'grey node context menu
                AssignToolStripMenuItem.Enabled = False
            End If
            If iNC = 2 Then
                'red node context menu
                DoNotAllowToolStripMenuItem.Enabled = False
            End If
        Else
            AssignToolStripMenuItem.Enabled = False
            UnAssignToolStripMenuItem.Enabled = False
            DoNotAllowToolStripMenuItem.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Assigns the focused node, then ReassignParentIfAll updates its parent; bNeedsReload makes
    ''' the next Saved event request a reload.
    ''' </summary>
    Private Sub AssignToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AssignToolStripMenuItem.Click
        'assign the selected item
        AssignVendor(tvAssignments.FocusedNode, False, False, True)
        ReassignParentIfAll(tvAssignments.FocusedNode.ParentNode, False)
        bNeedsReload = True
    End Sub
    Private Sub UnAssignToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnAssignToolStripMenuItem.Click
        ' Unassigning resets the parent through ReassignParent with 0, without the all-children
        ' test the other two actions use.
        AssignVendor(tvAssignments.FocusedNode, False, True, True)
        ReassignParent(tvAssignments.FocusedNode.ParentNode, 0)
        bNeedsReload = True
    End Sub
    Private Sub DoNotAllowToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DoNotAllowToolStripMenuItem.Click
        ' Same pattern as Assign, with the first flag set and True passed to the parent update.
        AssignVendor(tvAssignments.FocusedNode, True, False, True)
        ReassignParentIfAll(tvAssignments.FocusedNode.ParentNode, True)
        bNeedsReload = True
    End Sub
    Private Sub AddNewActivityTypeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddNewActivityTypeToolStripMenuItem.Click
        ' Cancelling the InputBox returns an empty string, which skips everything below.
        Dim sNewType As String = InputBox("Please enter the new vendor activity type", "New Vendor Activity Type", "")
        Dim sEMsg As String = ""
        Dim xID As Integer = 0
        If sNewType <> "" Then
            Dim Params As New ArrayList
            Params.Add(BuildParam(OleDb.OleDbType.LongVarChar, sNewType, "@ActivityType"))
            Params.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(gUsr.RefID), "@UserID"))
            ' On a failed call both the message and the exit belong to the single-line If.
            If Not DT.ExecuteSPScalarInteger("[SaveVendorActivityType]", Params.ToArray(GetType(OleDb.OleDbParameter)), xID, sEMsg) Then _
                MsgBox(sEMsg, MsgBoxStyle.Information, gBrandName) : Exit Sub
            If xID > 0 Then 'note with a stored value id of 0 means the row already exist and the insert failed
                Dim xLI As New Common_Objects.ListItem(sNewType, xID)
                'place the new type in the list, in order
                Dim bAdded As Boolean = False
                ' Inserts before the first item whose text sorts after the new type, keeping a
                ' sorted list sorted; e.g. with Electrical and Plumbing listed, HVAC goes in at
                ' index 1. Every item must be a ListItem for the cast.
                For j As Integer = 0 To clstActivityTypes.Items.Count - 1
                    If CType(clstActivityTypes.Items(j), Common_Objects.ListItem).Text > sNewType Then
                        clstActivityTypes.Items.Insert(j, xLI) : bAdded = True : Exit For
                    End If
                Next
                ' No larger item means the new type sorts last, so it is appended.
                If Not bAdded Then clstActivityTypes.Items.Add(xLI)
                ' The new type is selected but not checked.
                clstActivityTypes.SelectedItem = xLI
            End If
        End If
    End Sub
End Class
