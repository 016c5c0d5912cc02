' Fills the rental application form's editors from the current applicant record when that record
' already has an ID, then clears the loading flag so later selection changes count as user
' actions. Edits to either applicant's name parts rebuild the display name only for a new
' applicant, and the display name in turn sets the window caption. Picking the status entry whose
' value is 0 asks for a status text. It reuses an existing status that matches case-insensitively,
' or else inserts a new row and reloads the list. One paint handler draws a gradient behind the
' form and every tab page.
Imports Common_Objects
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPrinting
Imports AlmeVo
Imports Microsoft.VisualBasic.FileIO
Imports ThirdPartyPrinting

Partial Public Class frmRentalApplication
    Inherits XtraForm

#Region "Form Events"

    ''' <summary>
    ''' Copies every stored field of curApplicant into its editor. ApplicantID greater than 0 marks
    ''' a saved applicant; 0 is the new-applicant case, where the editors are left as designed and
    ''' only the status list and loading flag are handled.
    ''' </summary>
    Private Sub frmRentalApplication_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The status list has to be filled before the loop below, because that loop can only
        ' select an item that is already in cboStatus.Items.
        LoadStatuses("")

        'Fill all rental application data for an existing applicant
        If curApplicant.ApplicantID > 0 Then

            With curApplicant

                ' Matches on the item's Value against StatusID and stops at the first hit. If no
                ' item matches, the selection is left as LoadStatuses set it.
                For Each item As ListItem In cboStatus.Items
                    If item.Value = .StatusID Then
                        cboStatus.SelectedItem = item
                        Exit For
                    End If
                Next

                'Names
                cboTitle1.SelectedItem = .Title1
                ' Setting these name editors fires txtFirstName1_TextChanged, but that handler
                ' only rebuilds the display name when ApplicantID is 0. This keeps the stored
                ' DisplayName assigned a few lines below from being replaced while loading a saved
                ' applicant.
                txtFirstName1.Text = .FirstName1
                txtMI1.Text = .MiddleInitial1
                txtLastName1.Text = .LastName1
                cboSuffix1.SelectedItem = .Suffix1
                cboTitle2.SelectedItem = .Title2
                txtFirstName2.Text = .FirstName2
                txtMiddleInitial2.Text = .MiddleInitial2
                txtLastName2.Text = .LastName2
                cboSuffix2.SelectedItem = .Suffix2
                txtDisplayName.Text = .DisplayName

                'Address
                txtUnitNumber.Text = .UnitNumber
                txtAddress1.Text = .Address1
                txtCity.Text = .City
                txtState.Text = .State
                txtZipCode.Text = .ZipCode

                'Contact info
                txtHomePhone.Text = .HomePhone
                txtCellPhone.Text = .CellPhone1
                txtEmail1.Text = .Email1

                'Current residence info
                txtCurrentApartmentName.Text = .CurrentApartmentName
                txtCurrentOwnerManagerName.Text = .CurrentOwnerManagerName
                txtCurrentOwnerManagerPhone.Text = .CurrentOwnerManagerPhone
                ' The date returned by xNullFunctions.dNull() acts as the "no date" value and
                ' shows as a blank box. Any other date shows in the current culture's short date
                ' format. IIf evaluates both branches, so ToShortDateString runs even when the
                ' blank is chosen.
                txtCurrentAddressMoveInDate.Text = IIf(.CurrentAddressMoveInDate = xNullFunctions.dNull(), "", .CurrentAddressMoveInDate.ToShortDateString)
                ' A rent of 0 shows blank rather than as a zero amount. Other amounts go through
                ' FormatCurrency with the regional settings, for example 1250 becomes "$1,250.00"
                ' under US settings.
                txtCurrentRent.Text = IIf(.CurrentRent = 0, "", FormatCurrency(.CurrentRent))
                txtCurrentReasonForLeaving.Text = .CurrentReasonForLeaving

                'Prior Residence Info
                txtPriorAddress1.Text = .PriorAddress1
                txtPriorUnitNumber.Text = .PriorUnitNumber
                txtPriorCity.Text = .PriorCity
                txtPriorState.Text = .PriorState
                txtPriorZipCode.Text = .PriorZipCode
                txtPriorApartmentName.Text = .PriorApartmentName
                txtPriorOwnerManagerName.Text = .PriorOwnerManagerName
                txtPriorOwnerManagerPhone.Text = .PriorOwnerManagerPhone
                txtPriorAddressMoveInDate.Text = IIf(.PriorAddressMoveInDate = xNullFunctions.dNull(), "", .PriorAddressMoveInDate.ToShortDateString)
                txtPriorAddressMoveOutDate.Text = IIf(.PriorAddressMoveOutDate = xNullFunctions.dNull(), "", .PriorAddressMoveOutDate.ToShortDateString)
                txtPriorRent.Text = IIf(.PriorRent = 0, "", FormatCurrency(.PriorRent))

                'License and Descriptive info
                txtSSN1.Text = .SSN1
                txtSSN2.Text = .SSN2
                txtIDNumber1.Text = .IDNumber1
                txtIDNumber2.Text = .IDNumber2
                txtIDSource1.Text = .IDSource1
                txtIDSource2.Text = .IDSource2
                txtAddressOnLicense.Text = .AddressOnLicense
                txtFormerLastNames1.Text = .FormerLastNames1
                txtFormerLastNames2.Text = .FormerLastNames2
                ' Date of birth uses the separate DOB1Set and DOB2Set flags instead of the dNull
                ' sentinel, so an unset birth date shows blank. Because IIf evaluates both
                ' branches, the DOB value is still read when the flag is False.
                txtDOB1.Text = IIf(.DOB1Set, .DOB1, "")
                txtDOB2.Text = IIf(.DOB2Set, .DOB2, "")
                txtHeight1.Text = .Height1
                txtHeight2.Text = .Height2
                ' Weight 0 means not entered and shows blank. Any other value is placed in Text
                ' through IIf's Object result.
                txtWeight1.Text = IIf(.Weight1 = 0, "", .Weight1)
                txtWeight2.Text = IIf(.Weight2 = 0, "", .Weight2)
                ' The stored sex value is used directly as the list index. Stored numbers must
                ' therefore line up with the order of items in cboSex1 and cboSex2.
                cboSex1.SelectedIndex = .Sex1
                cboSex2.SelectedIndex = .Sex2
                txtEyes1.Text = .EyeColor1
                txtEyes2.Text = .EyeColor2
                txtHair1.Text = .Hair1
                txtHair2.Text = .Hair2
                ' Like sex, marital status is stored as a position in cboMaritalStatus's item
                ' list.
                cboMaritalStatus.SelectedIndex = .MaritalStatus
                chkUSCitizen1.Checked = .USCitizen1
                chkUSCitizen2.Checked = .USCitizen2
                chkSmoker.Checked = .Smoker
                chkAnimals.Checked = .Animals

                'Current Employer 1 info
                txtCurrentEmployer1.Text = .CurrentEmployer1
                txtCurrentEmployer1Address1.Text = .CurrentEmployer1Address1
                txtCurrentEmployer1Address2.Text = .CurrentEmployer1Address2
                txtCurrentEmployer1City.Text = .CurrentEmployer1City
                txtCurrentEmployer1State.Text = .CurrentEmployer1State
                txtCurrentEmployer1ZipCode.Text = .CurrentEmployer1ZipCode
                txtCurrentEmployer1Phone.Text = .CurrentEmployer1Phone
                txtCurrentEmployer1Position.Text = .CurrentEmployer1Position
                txtCurrentEmployer1MonthlyIncome.Text = IIf(.CurrentEmployer1MonthlyIncome = 0, "", FormatCurrency(.CurrentEmployer1MonthlyIncome))
                txtCurrentEmployer1StartDate.Text = IIf(.CurrentEmployer1StartDate = xNullFunctions.dNull(), "", .CurrentEmployer1StartDate.ToShortDateString)
                txtCurrentEmployer1SupervisorName.Text = .CurrentEmployer1SupervisorName
                txtCurrentEmployer1SupervisorPhone.Text = .CurrentEmployer1SupervisorPhone

                'Prior Employer info
                txtPriorEmployer.Text = .PriorEmployer
                txtPriorEmployerAddress1.Text = .PriorEmployerAddress1
                txtPriorEmployerAddress2.Text = .PriorEmployerAddress2
                txtPriorEmployerCity.Text = .PriorEmployerCity
                txtPriorEmployerState.Text = .PriorEmployerState
                txtPriorEmployerZipCode.Text = .PriorEmployerZipCode
                txtPriorEmployerPhone.Text = .PriorEmployerPhone
                txtPriorEmployerPosition.Text = .PriorEmployerPosition
                txtPriorEmployerMonthlyIncome.Text = IIf(.PriorEmployerMonthlyIncome = 0, "", FormatCurrency(.PriorEmployerMonthlyIncome))
                txtPriorEmployerStartDate.Text = IIf(.PriorEmployerStartDate = xNullFunctions.dNull(), "", .PriorEmployerStartDate.ToShortDateString)
                txtPriorEmployerEndDate.Text = IIf(.PriorEmployerEndDate = xNullFunctions.dNull(), "", .PriorEmployerEndDate.ToShortDateString)
                txtPriorEmployerSupervisorName.Text = .PriorEmployerSupervisorName
                txtPriorEmployerSupervisorPhone.Text = .PriorEmployerSupervisorPhone

                'Credi History Info
                txtBankName.Text = .BankName
                txtBankCity.Text = .BankCity
                txtBankState.Text = .BankState
                txtBankZipCode.Text = .BankZipCode
                txtMajorCreditCards.Text = .MajorCreditCards
                txtOtherIncome.Text = .OtherIncome
                txtPastCreditProblems.Text = .PastCreditProblems
                chkEvicted.Checked = .Evicted
                chkEarlyTermination.Checked = .EarlyTermination
                chkBankruptcy.Checked = .Bankruptcy
                chkSuedForRent.Checked = .SuedForRent
                chkSuedForDamage.Checked = .SuedForDamage
                chkFelonyConviction.Checked = .FelonyConviction
                chkFelonyPending.Checked = .FelonyPending
                txtFelonyInfo.Text = .FelonyInfo

                'Contact info applicant 2
                txtCellPhone2.Text = .CellPhone2
                txtEmail2.Text = .Email2

                'Current Employer 2 info
                txtCurrentEmployer2.Text = .CurrentEmployer2
                txtCurrentEmployer2Address1.Text = .CurrentEmployer2Address1
                txtCurrentEmployer2Address2.Text = .CurrentEmployer2Address2
                txtCurrentEmployer2City.Text = .CurrentEmployer2City
                txtCurrentEmployer2State.Text = .CurrentEmployer2State
                txtCurrentEmployer2ZipCode.Text = .CurrentEmployer2ZipCode
                txtCurrentEmployer2Phone.Text = .CurrentEmployer2Phone
                txtCurrentEmployer2Position.Text = .CurrentEmployer2Position
                txtCurrentEmployer2MonthlyIncome.Text = IIf(.CurrentEmployer2MonthlyIncome = 0, "", FormatCurrency(.CurrentEmployer2MonthlyIncome))
                txtCurrentEmployer2StartDate.Text = IIf(.CurrentEmployer2StartDate = xNullFunctions.dNull(), "", .CurrentEmployer2StartDate.ToShortDateString)
                txtCurrentEmployer2SupervisorName.Text = .CurrentEmployer2SupervisorName
                txtCurrentEmployer2SupervisorPhone.Text = .CurrentEmployer2SupervisorPhone

                'Referred info
                rReferred.Checked = .Referred
                ' For a referred applicant, a non-blank locator company name chooses the locator
                ' option and fills both locator boxes. A blank company name falls back to the
                ' other-person option with OtherReferredBy.
                If .Referred Then
                    If .LocatorAgentCompanyName <> "" Then
                        rLocator.Checked = True
                        txtLocatorAgentCompanyName.Text = .LocatorAgentCompanyName
                        txtLocatorAgentName.Text = .LocatorAgentName
                    Else
                        rOtherPerson.Checked = True
                        txtOtherReferredBy.Text = .OtherReferredBy
                    End If
                Else
                    ' For an applicant who was not referred, SelfReferredSourceType picks the
                    ' source option. The stopped-by case has no text box, so
                    ' SelfReferredSourceInfo is not shown for it. Any value not listed, including
                    ' an unset one, lands in the Other case, with the info text placed in
                    ' txtOther.
                    rNotReferred.Checked = True
                    Select Case .SelfReferredSourceType
                        Case Enums.ReferralSources.StoppedByOfficeOrSawProperty
                            rStoppedBy.Checked = True
                        Case Enums.ReferralSources.Internet
                            rInternet.Checked = True
                            txtInternet.Text = .SelfReferredSourceInfo
                        Case Enums.ReferralSources.RentalMagazine
                            rRentalMag.Checked = True
                            txtRentalMag.Text = .SelfReferredSourceInfo
                        Case Enums.ReferralSources.Newspaper
                            rNewspaper.Checked = True
                            txtNewspaper.Text = .SelfReferredSourceInfo
                        Case Else
                            rOther.Checked = True
                            txtOther.Text = .SelfReferredSourceInfo
                    End Select
                End If

                'Emergency Contact info
                txtEmergencyContactName.Text = .EmergencyContactName
                txtEmergencyContactAddress.Text = .EmergencyContactAddress
                txtEmergencyContactCity.Text = .EmergencyContactCity
                txtEmergencyContactState.Text = .EmergencyContactState
                txtEmergencyContactsZipCode.Text = .EmergencyContactZipCode
                txtEmergencyContactHomePhone.Text = .EmergencyContactHomePhone
                txtEmergencyContactCellPhone.Text = .EmergencyContactCellPhone
                txtEmergencyContactWorkPhone.Text = .EmergencyContactWorkPhone
                txtEmergencyContactRelationship.Text = .EmergencyContactRelationship

                'Entry Affidavit info
                chkEntryAffidavitPerson.Checked = .EntryAffidavitPerson
                chkEntryAffidavitSpouse.Checked = .EntryAffidavitSpouse
                chkEntryAffidavitParent.Checked = .EntryAffidavitParent
                chkEntryAffidavitChild.Checked = .EntryAffidavitChild

                'Checklist info
                chkSingleFamily.Checked = .SingleFamily
                chkTownhome.Checked = .Townhome
                chkDuplex.Checked = .Duplex
                chkApartment.Checked = .Apartment
                chkCondo.Checked = .Condo
                chkTransient.Checked = .Transient
                chkStudio.Checked = .Studio
                chkBedrooms1.Checked = .Bedrooms1
                chkBedrooms2.Checked = .Bedrooms2
                chkBedrooms3.Checked = .Bedrooms3
                chkBedrooms4.Checked = .Bedrooms4
                chkBathrooms1.Checked = .Bathrooms1
                chkBathrooms1andHalf.Checked = .Bathrooms1andHalf
                chkBathrooms2.Checked = .Bathrooms2
                chkBathrooms3.Checked = .Bathrooms3
                chkYardFront.Checked = .YardFront
                chkYardBack.Checked = .YardBack
                chkYardFenced.Checked = .YardFenced
                chkParking1.Checked = .Parking1
                chkParking2.Checked = .Parking2
                chkParking3.Checked = .Parking3
                chkParkingTypeGarage.Checked = .ParkingTypeGarage
                chkParkingTypeCarport.Checked = .ParkingTypeCarport
                chkPoolPrivate.Checked = .PoolPrivate
                chkPoolCommunity.Checked = .PoolCommunity
                chkSpaPrivate.Checked = .SpaPrivate
                chkSpaCommunity.Checked = .SpaCommunity
                chkGym.Checked = .Gym

            End With

        End If

        ' From here on, cboStatus_SelectedIndexChanged treats selection changes as user actions.
        ' This runs for new and saved applicants alike, so the status selections made above never
        ' trigger the new-status prompt.
        bIsLoading = False

    End Sub

    ''' <summary>
    ''' Shared by the form and all tab pages. Casting sender to Control sizes the gradient to
    ''' whichever surface is being painted, not always to the form.
    ''' </summary>
    Private Sub frmRentalApplication_Paint(sender As Object, e As PaintEventArgs) Handles tpApplicant.Paint, tpWork.Paint, tpCreditHistory.Paint, tpRentalCriminalHistory.Paint, tpSpouse.Paint, tpOtherOccupants.Paint, tpVehicles.Paint, tpEmergency.Paint, tpAuthorization.Paint, tpCurrentAddress.Paint, tpPreviousAddress.Paint, tpReferralInfo.Paint, tpDocuments.Paint, tpNotes.Paint, tpPets.Paint, tpPreferences.Paint, tpChecklist.Paint, Me.Paint
        ThemeTools.Functions.PaintGradient(CType(sender, Control).ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Handles the title, first, middle, last and suffix editors of both applicants. For a saved
    ''' applicant (ApplicantID not 0) the display name is never rebuilt, so it stays as stored or as
    ''' typed.
    ''' </summary>
    Private Sub txtFirstName1_TextChanged(sender As Object, e As EventArgs) Handles txtMI1.TextChanged, txtLastName1.TextChanged, txtFirstName1.TextChanged, cboSuffix1.SelectedIndexChanged, cboTitle1.SelectedIndexChanged, txtMiddleInitial2.TextChanged, txtLastName2.TextChanged, txtFirstName2.TextChanged, cboSuffix2.SelectedIndexChanged, cboTitle2.SelectedIndexChanged
        If curApplicant.ApplicantID = 0 Then ConstructDisplayName()
    End Sub

    Private Sub txtDisplayName_TextChanged(sender As Object, e As EventArgs) Handles txtDisplayName.TextChanged
        ' Keeps the caption in step with the display name. For example, display name "X" gives
        ' "Rental Application - X", and a blank display name gives just "Rental Application".
        Text = "Rental Application" & IIf(txtDisplayName.Text <> "", " - " & txtDisplayName.Text, "")
    End Sub

    Private Sub cboStatus_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStatus.SelectedIndexChanged
        ' While the form is loading, selections made by code are ignored, so filling the status
        ' from the record never opens the input prompt.
        If Not bIsLoading Then
            Dim sSQL As String = ""
            If cboStatus.SelectedItem IsNot Nothing Then
                Dim cli As ListItem = CType(cboStatus.SelectedItem, ListItem)
                Dim sError As String = ""
                ' The item with Value 0 works as an "add a new status" entry. Choosing any other
                ' status needs no action here.
                If cli.Value = 0 Then
                    ' InputBox returns an empty string when the user cancels. After trimming, that
                    ' takes the same path as a blank entry.
                    Dim sStatus As String = InputBox("Please enter a new status:", "New Status").Trim
                    If sStatus.Trim <> "" Then
                        For Each item As ListItem In cboStatus.Items
                            ' A case-insensitive match against existing statuses, skipping the
                            ' value-0 entry, selects that status and exits, so no duplicate row is
                            ' inserted. That selection fires this handler again, but its Value is
                            ' above 0, so nothing more happens.
                            If item.Value > 0 AndAlso item.Text.ToLower = sStatus.ToLower Then
                                cboStatus.SelectedItem = item
                                Exit Sub
                            End If
                        Next
                        ' The new status is stored as non-default (IsDefault 0). The status text
                        ' reaches the statement through xNullFunctions.sNull, and DT.Insert
                        ' reports any failure through sError.
                        sSQL = "INSERT INTO ApplicantStatuses (StatusText, IsDefault) VALUES (" & xNullFunctions.sNull(sStatus) & ", 0)"
                        DT.Insert(sSQL, sError)
                        ' Reloads the list so it contains the new row, passing the new text where
                        ' the Load handler passes an empty string.
                        LoadStatuses(sStatus)
                    Else
                        ' On a blank or cancelled entry the selection is cleared so the "new"
                        ' entry does not stay chosen. That raises this handler again with
                        ' SelectedItem Nothing, which the IsNot Nothing check ignores.
                        cboStatus.SelectedItem = Nothing
                    End If
                End If
            End If
        End If
    End Sub

#End Region

#Region "Toolbar Events"

    Private Sub tsbNewOccupant_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub tsbEditOccupant_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub tsbDeleteOccupant_Click(sender As Object, e As EventArgs)
    End Sub

#End Region

End Class
