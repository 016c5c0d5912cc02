' Collects a rental applicant's details from the form's controls into curApplicant, saves that
' object, and then records its link to the current client, group, unit and status through a
' stored-procedure call. The Save button runs SaveApplicant and closes the dialog with OK only
' when both the object save and the link succeed. The Close button ends the dialog with Cancel and
' saves nothing. ConstructDisplayName builds a combined name for one or two applicants and writes
' it into the display-name box. SaveApplicant copies that box like any other field, so the saved
' display name is whatever the box holds at save time. The methods share curApplicant, the global
' gCore context and the signed-in user gUsr.
Imports System.Data.OleDb
Imports CaliberData.clsData
Imports Common_Objects
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports EO.Pdf
Imports AlmeVo

Partial Public Class frmRentalApplication
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Functions - Private"

    ''' <summary>
    ''' Copies every field on the form into curApplicant, saves it, then links it to the client,
    ''' group, unit and status. It returns False when Save or the link fails, after showing the error.
    ''' </summary>
    Private Function SaveApplicant() As Boolean
        Dim sError As String = ""
        Dim sSQL As String = ""

        ' The With block only assigns properties and checks nothing itself, so any rejection of
        ' bad data has to come from curApplicant.Save further down.
        With Me.curApplicant
            ' Each context ID is copied only when its global context object exists. Otherwise the
            ' applicant keeps the ID it already had instead of being cleared.
            If Not (gCore.CurrentClient Is Nothing) Then .ClientID = gCore.CurrentClient.ClientID
            If Not (gCore.CurrentGroup Is Nothing) Then .GroupID = gCore.CurrentGroup.ID
            If Not (gCore.CurrentUnit Is Nothing) Then .UnitID = gCore.CurrentUnit.UnitID

            ' The status comes from the selected ListItem's Value. With nothing selected, StatusID
            ' becomes 0, and that 0 is later sent to the link procedure.
            If Not Me.cboStatus.SelectedItem Is Nothing Then
                .StatusID = DirectCast(Me.cboStatus.SelectedItem, Common_Objects.ListItem).Value
            Else
                .StatusID = 0
            End If

            ' SelectedItem is Nothing when no title or suffix is chosen, so these values go
            ' through sNull instead of being read directly.
            .Title1 = xNullFunctions.sNull(Me.cboTitle1.SelectedItem)
            .FirstName1 = Me.txtFirstName1.Text
            .MiddleInitial1 = Me.txtMI1.Text
            .LastName1 = Me.txtLastName1.Text
            .Suffix1 = xNullFunctions.sNull(Me.cboSuffix1.SelectedItem)

            .Title2 = xNullFunctions.sNull(Me.cboTitle2.SelectedItem)
            .FirstName2 = Me.txtFirstName2.Text
            .MiddleInitial2 = txtMiddleInitial2.Text
            .LastName2 = Me.txtLastName2.Text
            .Suffix2 = xNullFunctions.sNull(Me.cboSuffix2.SelectedItem)

            .DisplayName = Me.txtDisplayName.Text

            .UnitNumber = Me.txtUnitNumber.Text
            .Address1 = Me.txtAddress1.Text
            .City = Me.txtCity.Text
            .State = Me.txtState.Text
            .ZipCode = Me.txtZipCode.Text

            .HomePhone = Me.txtHomePhone.Text
            .CellPhone1 = Me.txtCellPhone.Text
            .Email1 = Me.txtEmail1.Text

            .CurrentApartmentName = Me.txtCurrentApartmentName.Text
            .CurrentOwnerManagerName = Me.txtCurrentOwnerManagerName.Text
            .CurrentOwnerManagerPhone = Me.txtCurrentOwnerManagerPhone.Text
            ' Dates and amounts come from free text through dNull and decNull. Unparseable text is
            ' not refused here; what it turns into depends on those helpers.
            .CurrentAddressMoveInDate = xNullFunctions.dNull(Me.txtCurrentAddressMoveInDate.Text)
            .CurrentRent = xNullFunctions.decNull(Me.txtCurrentRent.Text)
            .CurrentReasonForLeaving = Me.txtCurrentReasonForLeaving.Text

            .PriorAddress1 = Me.txtPriorAddress1.Text
            .PriorUnitNumber = Me.txtPriorUnitNumber.Text
            .PriorCity = Me.txtPriorCity.Text
            .PriorState = Me.txtPriorState.Text
            .PriorZipCode = Me.txtPriorZipCode.Text
            .PriorApartmentName = Me.txtPriorApartmentName.Text
            .PriorOwnerManagerName = Me.txtPriorOwnerManagerName.Text
            .PriorOwnerManagerPhone = Me.txtPriorOwnerManagerPhone.Text
            .PriorAddressMoveInDate = xNullFunctions.dNull(Me.txtPriorAddressMoveInDate.Text)
            .PriorAddressMoveOutDate = xNullFunctions.dNull(Me.txtPriorAddressMoveOutDate.Text)
            .PriorRent = xNullFunctions.decNull(Me.txtPriorRent.Text)

            .SSN1 = txtSSN1.Text
            .SSN2 = txtSSN2.Text
            .IDNumber1 = Me.txtIDNumber1.Text
            .IDNumber2 = Me.txtIDNumber2.Text
            .IDSource1 = Me.txtIDSource1.Text
            .IDSource2 = Me.txtIDSource2.Text
            .AddressOnLicense = Me.txtAddressOnLicense.Text
            .FormerLastNames1 = Me.txtFormerLastNames1.Text
            .FormerLastNames2 = Me.txtFormerLastNames2.Text
            ' DOB1Set records separately whether the text passes IsDate. This lets a blank or
            ' invalid birth date be told apart from whatever value dNull returns for it.
            .DOB1Set = IsDate(Me.txtDOB1.Text)
            .DOB1 = xNullFunctions.dNull(Me.txtDOB1.Text)
            .DOB2Set = IsDate(Me.txtDOB2.Text)
            .DOB2 = xNullFunctions.dNull(Me.txtDOB2.Text)
            .Height1 = Me.txtHeight1.Text
            .Height2 = Me.txtHeight2.Text
            ' Weight is kept as an integer through iNull, so text such as a decimal or a unit
            ' suffix is handled by that helper, not by this form.
            .Weight1 = xNullFunctions.iNull(Me.txtWeight1.Text)
            .Weight2 = xNullFunctions.iNull(Me.txtWeight2.Text)
            ' Sex and marital status are saved as the combo's SelectedIndex, so the stored number
            ' depends on the order of the combo's items. Reordering the items changes what old
            ' values mean, and -1 is stored when nothing is selected.
            .Sex1 = Me.cboSex1.SelectedIndex
            .Sex2 = Me.cboSex2.SelectedIndex
            .EyeColor1 = Me.txtEyes1.Text
            .EyeColor2 = Me.txtEyes2.Text
            .Hair1 = Me.txtHair1.Text
            .Hair2 = Me.txtHair2.Text
            .MaritalStatus = Me.cboMaritalStatus.SelectedIndex
            .USCitizen1 = Me.chkUSCitizen1.Checked
            .USCitizen2 = Me.chkUSCitizen2.Checked
            .Smoker = Me.chkSmoker.Checked
            .Animals = Me.chkAnimals.Checked

            .CurrentEmployer1 = Me.txtCurrentEmployer1.Text
            .CurrentEmployer1Address1 = Me.txtCurrentEmployer1Address1.Text
            .CurrentEmployer1Address2 = Me.txtCurrentEmployer1Address2.Text
            .CurrentEmployer1City = Me.txtCurrentEmployer1City.Text
            .CurrentEmployer1State = Me.txtCurrentEmployer1State.Text
            .CurrentEmployer1ZipCode = Me.txtCurrentEmployer1ZipCode.Text
            .CurrentEmployer1Phone = Me.txtCurrentEmployer1Phone.Text
            .CurrentEmployer1Position = Me.txtCurrentEmployer1Position.Text
            .CurrentEmployer1MonthlyIncome = xNullFunctions.decNull(Me.txtCurrentEmployer1MonthlyIncome.Text)
            .CurrentEmployer1StartDate = xNullFunctions.dNull(Me.txtCurrentEmployer1StartDate.Text)
            .CurrentEmployer1SupervisorName = Me.txtCurrentEmployer1SupervisorName.Text
            .CurrentEmployer1SupervisorPhone = Me.txtCurrentEmployer1SupervisorPhone.Text

            .PriorEmployer = Me.txtPriorEmployer.Text
            .PriorEmployerAddress1 = Me.txtPriorEmployerAddress1.Text
            .PriorEmployerAddress2 = Me.txtPriorEmployerAddress2.Text
            .PriorEmployerCity = Me.txtPriorEmployerCity.Text
            .PriorEmployerState = Me.txtPriorEmployerState.Text
            .PriorEmployerZipCode = Me.txtPriorEmployerZipCode.Text
            .PriorEmployerPhone = Me.txtPriorEmployerPhone.Text
            .PriorEmployerPosition = Me.txtPriorEmployerPosition.Text
            .PriorEmployerMonthlyIncome = xNullFunctions.decNull(Me.txtPriorEmployerMonthlyIncome.Text)
            .PriorEmployerStartDate = xNullFunctions.dNull(Me.txtPriorEmployerStartDate.Text)
            .PriorEmployerEndDate = xNullFunctions.dNull(Me.txtPriorEmployerEndDate.Text)
            .PriorEmployerSupervisorName = Me.txtPriorEmployerSupervisorName.Text
            .PriorEmployerSupervisorPhone = Me.txtPriorEmployerSupervisorPhone.Text

            .BankName = Me.txtBankName.Text
            .BankCity = Me.txtBankCity.Text
            .BankState = Me.txtBankState.Text
            .BankZipCode = Me.txtBankZipCode.Text
            .MajorCreditCards = Me.txtMajorCreditCards.Text
            .OtherIncome = Me.txtOtherIncome.Text
            .PastCreditProblems = Me.txtPastCreditProblems.Text
            .Evicted = Me.chkEvicted.Checked
            .EarlyTermination = Me.chkEarlyTermination.Checked
            .Bankruptcy = Me.chkBankruptcy.Checked
            .SuedForRent = Me.chkSuedForRent.Checked
            .SuedForDamage = Me.chkSuedForDamage.Checked
            .FelonyConviction = Me.chkFelonyConviction.Checked
            .FelonyPending = Me.chkFelonyPending.Checked
            .FelonyInfo = Me.txtFelonyInfo.Text

            .CellPhone2 = Me.txtCellPhone2.Text
            .Email2 = Me.txtEmail2.Text

            .CurrentEmployer2 = Me.txtCurrentEmployer2.Text
            .CurrentEmployer2Address1 = Me.txtCurrentEmployer2Address1.Text
            .CurrentEmployer2Address2 = Me.txtCurrentEmployer2Address2.Text
            .CurrentEmployer2City = Me.txtCurrentEmployer2City.Text
            .CurrentEmployer2State = Me.txtCurrentEmployer2State.Text
            .CurrentEmployer2ZipCode = Me.txtCurrentEmployer2ZipCode.Text
            .CurrentEmployer2Phone = Me.txtCurrentEmployer2Phone.Text
            .CurrentEmployer2Position = Me.txtCurrentEmployer2Position.Text
            .CurrentEmployer2MonthlyIncome = xNullFunctions.decNull(Me.txtCurrentEmployer2MonthlyIncome.Text)
            .CurrentEmployer2StartDate = xNullFunctions.dNull(Me.txtCurrentEmployer2StartDate.Text)
            .CurrentEmployer2SupervisorName = Me.txtCurrentEmployer2SupervisorName.Text
            .CurrentEmployer2SupervisorPhone = Me.txtCurrentEmployer2SupervisorPhone.Text

            ' The referral fields are kept mutually exclusive: every branch blanks the fields of
            ' the sources not chosen, so text left in another source's box is never saved.
            ' Example: with rReferred and rLocator checked, the agent company and agent name are
            ' stored, OtherReferredBy and SelfReferredSourceInfo become empty, and the self-source
            ' type is set to StoppedBy.
            .Referred = Me.rReferred.Checked
            If .Referred Then
                If Me.rLocator.Checked Then
                    .LocatorAgentCompanyName = Me.txtLocatorAgentCompanyName.Text
                    .LocatorAgentName = Me.txtLocatorAgentName.Text
                    .OtherReferredBy = ""
                Else
                    .OtherReferredBy = Me.txtOtherReferredBy.Text
                    .LocatorAgentCompanyName = ""
                    .LocatorAgentName = ""
                End If
                .SelfReferredSourceInfo = ""
                ' Even a referred applicant is given a self-referral type, StoppedBy with empty
                ' info, because both branches always assign SelfReferredSourceType.
                .SelfReferredSourceType = Enums.ReferralSources.StoppedBy
            Else
                If Me.rStoppedBy.Checked Then
                    .SelfReferredSourceInfo = ""
                    .SelfReferredSourceType = Enums.ReferralSources.StoppedBy
                ElseIf Me.rInternet.Checked Then
                    .SelfReferredSourceInfo = Me.txtInternet.Text
                    .SelfReferredSourceType = Enums.ReferralSources.Internet
                ElseIf Me.rRentalMag.Checked Then
                    .SelfReferredSourceInfo = Me.txtRentalMag.Text
                    .SelfReferredSourceType = Enums.ReferralSources.RentalMagazine
                ElseIf Me.rNewspaper.Checked Then
                    .SelfReferredSourceInfo = Me.txtNewspaper.Text
                    .SelfReferredSourceType = Enums.ReferralSources.NewsPaper
                Else
                    .SelfReferredSourceInfo = Me.txtOther.Text
                    .SelfReferredSourceType = Enums.ReferralSources.Other
                End If
                .LocatorAgentCompanyName = ""
                .LocatorAgentName = ""
                .OtherReferredBy = ""
            End If

            .EmergencyContactName = Me.txtEmergencyContactName.Text
            .EmergencyContactAddress = Me.txtEmergencyContactAddress.Text
            .EmergencyContactCity = Me.txtEmergencyContactCity.Text
            .EmergencyContactState = Me.txtEmergencyContactState.Text
            .EmergencyContactZipCode = Me.txtEmergencyContactsZipCode.Text
            .EmergencyContactHomePhone = Me.txtEmergencyContactHomePhone.Text
            .EmergencyContactCellPhone = Me.txtEmergencyContactCellPhone.Text
            .EmergencyContactWorkPhone = Me.txtEmergencyContactWorkPhone.Text
            .EmergencyContactRelationship = Me.txtEmergencyContactRelationship.Text

            .EntryAffidavitPerson = Me.chkEntryAffidavitPerson.Checked
            .EntryAffidavitSpouse = Me.chkEntryAffidavitSpouse.Checked
            .EntryAffidavitParent = Me.chkEntryAffidavitParent.Checked
            .EntryAffidavitChild = Me.chkEntryAffidavitChild.Checked

            ' The property preferences are copied checkbox by checkbox with no exclusivity, so
            ' several can be true together, for example Bedrooms2 and Bedrooms3, or both parking
            ' types.
            .SingleFamily = Me.chkSingleFamily.Checked
            .Townhome = Me.chkTownhome.Checked
            .Duplex = Me.chkDuplex.Checked
            .Apartment = Me.chkApartment.Checked
            .Condo = Me.chkCondo.Checked
            .Transient = Me.chkTransient.Checked
            .Studio = Me.chkStudio.Checked
            .Bedrooms1 = Me.chkBedrooms1.Checked
            .Bedrooms2 = Me.chkBedrooms2.Checked
            .Bedrooms3 = Me.chkBedrooms3.Checked
            .Bedrooms4 = Me.chkBedrooms4.Checked
            .Bathrooms1 = Me.chkBathrooms1.Checked
            .Bathrooms1andHalf = Me.chkBathrooms1andHalf.Checked
            .Bathrooms2 = Me.chkBathrooms2.Checked
            .Bathrooms3 = Me.chkBathrooms3.Checked
            .YardFront = Me.chkYardFront.Checked
            .YardBack = Me.chkYardBack.Checked
            .YardFenced = Me.chkYardFenced.Checked
            .Parking1 = Me.chkParking1.Checked
            .Parking2 = Me.chkParking2.Checked
            .Parking3 = Me.chkParking3.Checked
            .ParkingTypeGarage = Me.chkParkingTypeGarage.Checked
            .ParkingTypeCarport = Me.chkParkingTypeCarport.Checked
            .PoolPrivate = Me.chkPoolPrivate.Checked
            .PoolCommunity = Me.chkPoolCommunity.Checked
            .SpaPrivate = Me.chkSpaPrivate.Checked
            .SpaCommunity = Me.chkSpaCommunity.Checked
            .Gym = Me.chkGym.Checked

        End With

        Dim ApplicantID As Integer = Me.curApplicant.ApplicantID
        ' Save reports failure by filling sError, which is passed by reference. On failure no link
        ' is written and the method returns before the success message.
        If Not Me.curApplicant.Save(sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, "Save Applicant Failed")
            Return False
        Else
            ' The link call is built as EXEC text by string interpolation. The applicant, client,
            ' group, unit and status IDs each go through iNull with the same arguments, and the
            ' current user's RefID is added last. The applicant ID is read after Save returns, so
            ' it reflects any ID that Save set.
            sSQL = $"EXEC AddApplicantLink {xNullFunctions.iNull(Me.curApplicant.ApplicantID, 1, True)}, {xNullFunctions.iNull(Me.curApplicant.ClientID, 1, True)}, {xNullFunctions.iNull(Me.curApplicant.GroupID, 1, True)}, {xNullFunctions.iNull(Me.curApplicant.UnitID, 1, True)}, {xNullFunctions.iNull(Me.curApplicant.StatusID, 1, True)}, {xNullFunctions.iNull(gUsr.RefID, 1, True)}"
            ' sError is cleared because ExecuteSQL signals failure only by leaving text in it. Any
            ' text left over from Save would otherwise be shown as a link failure.
            sError = ""
            DT.ExecuteSQL(sSQL, sError)
            If sError <> "" Then
                MsgBox(sError, MsgBoxStyle.Exclamation, "Link Applicant Failed")
                ' The applicant record written by Save stays saved here even though the method
                ' returns False.
                Return False
            End If
            ' The confirmation is shown before returning True. The caller then sets the dialog
            ' result.
            MsgBox("Applicant was successfully saved.", MsgBoxStyle.Information, "Applicant Saved")
            Return True
        End If

    End Function

    ''' <summary>
    ''' Builds the display name from the two applicants' name boxes. It shares one surname when the
    ''' second applicant has a first name and either the same last name or none; otherwise it joins
    ''' two full names with an ampersand.
    ''' </summary>
    Private Sub ConstructDisplayName()
        Dim sDisplayName As String = ""

        sDisplayName = Me.txtFirstName1.Text
        ' The middle initial, and the space before it, are added only when the initial is present,
        ' so an empty box leaves no extra space.
        If Me.txtMI1.Text <> "" Then sDisplayName &= " " & Me.txtMI1.Text

        'If the second firstname has a value but one of the applicant's lastname is the same, then they share a lastname
        If Me.txtFirstName2.Text <> "" And (Me.txtLastName1.Text = Me.txtLastName2.Text Or Me.txtLastName2.Text = "") Then
            ' Example: John, A, Smith and Jane, blank, Smith give "John A & Jane Smith". If the
            ' second last name is blank, the result is the same.
            sDisplayName &= " & " & Me.txtFirstName2.Text
            If Me.txtMiddleInitial2.Text <> "" Then sDisplayName &= " " & Me.txtMiddleInitial2.Text
            ' The first applicant's last name is used for both here, which covers the case where
            ' the second last name was left blank.
            sDisplayName &= " " & Me.txtLastName1.Text
        Else
            ' This branch is reached when there is no second first name, or when the last names
            ' differ. The space is added only if something is already in the name. Example: first
            ' name blank and last name Smith give "Smith".
            sDisplayName &= IIf(sDisplayName <> "", " ", "") & IIf(Me.txtLastName1.Text <> "", Me.txtLastName1.Text, "")
            ' The ampersand is added when either second-name box has text. Example: John, Smith
            ' and Jane, Doe give "John Smith & Jane Doe", while a blank second first name with
            ' last name Doe gives "John Smith & Doe".
            If Me.txtFirstName2.Text <> "" Or Me.txtLastName2.Text <> "" Then
                sDisplayName &= " &"

                If Me.txtFirstName2.Text <> "" Then sDisplayName &= " " & Me.txtFirstName2.Text
                If Me.txtMiddleInitial2.Text <> "" Then sDisplayName &= " " & Me.txtMiddleInitial2.Text
                If Me.txtLastName2.Text <> "" Then sDisplayName &= " " & Me.txtLastName2.Text
            End If
        End If

        ' The result overwrites whatever was typed in the display-name box. This is what
        ' SaveApplicant stores in DisplayName.
        Me.txtDisplayName.Text = sDisplayName
    End Sub

#End Region
#Region "Functions - Event"

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' DialogResult is set to OK only when both the save and the link succeed. A failed save
        ' leaves the form open, with its entries intact, so they can be corrected and saved again.
        If SaveApplicant() Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Cancel ends the dialog without calling SaveApplicant. Records written by an earlier save
        ' attempt, including one whose link step failed, are not undone.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

End Class
