' Shows and fills provider-specific settings panels and edits per-job-type print assignments.
' Choosing a provider hides every panel, shows the one for its PrinterProvider, and fills it from
' the provider's account information, loading that information the first time it is needed. One
' click handler serves six options buttons: it finds or builds the Assignment for that job type
' and the chosen provider, edits it in frmAssignedOptions and saves it on OK. Radio-button
' handlers make each other-address or manual-user panel editable only while its option is checked,
' so checking radios while filling a panel also decides which parts can be edited. The
' per-job-type combo handlers enable an options button only when the chosen provider offers
' options for that job type.
Imports AlmeVo
Imports AlmeVo.Enums

Partial Public Class frmThirdPartyPrinterSettings
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs on each provider pick and shows at most one panel, filled for the selected provider.
    ''' Account info is kept on the Provider object after its first load, so reselecting a provider
    ''' reuses it instead of loading again. A PrinterProvider value with no matching Case leaves
    ''' every panel hidden.
    ''' </summary>
    Private Sub cboProviders_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboProviders.SelectedIndexChanged

        ' Hide every panel first so that only the one chosen by the Select Case below ends up
        ' visible.
        pnlLetterStream.Visible = False
        pnlOptimalOutsource.Visible = False
        pnlPagePerPage.Visible = False
        pnlSouthData.Visible = False
        pnlHoaMailers.Visible = False
        pnlBankACount.Visible = False

        ' The info icon is offered only when there is a provider to take a sign-up link from; see
        ' pbPrinterInfo_Click.
        pbPrinterInfo.Visible = cboProviders.SelectedItem IsNot Nothing

        If cboProviders.SelectedItem IsNot Nothing Then
            ' DirectCast raises InvalidCastException if the item is not a Provider, so the combo
            ' must hold Provider objects.
            Dim thisProvider = DirectCast(cboProviders.SelectedItem, Provider)

            Select Case thisProvider.PrinterProvider
                Case PrintingProviders.LetterStream
                    ' The loaded flag is set before loading is tried, so it is still True when the
                    ' account info cannot be loaded and the handler exits below.
                    bLetterStreamLoaded = True
                    pnlLetterStream.Visible = True
                    ' Load only when nothing is cached yet; later selections of the same provider
                    ' skip this call.
                    If thisProvider.AccountInfo Is Nothing Then
                        Call thisProvider.LoadAccountInformation()
                    End If

                    ' If loading still produced nothing, stop and leave the panel visible with
                    ' whatever its controls already held. Every Case below repeats this
                    ' load-then-check pattern.
                    If thisProvider.AccountInfo Is Nothing Then
                        Exit Sub
                    End If

                    ' Relies on AccountInfo holding the LetterStream type for this provider; each
                    ' Case converts it to its own provider's AccountInformation type.
                    Dim lsaInfo As LetterStream.AccountInformation = thisProvider.AccountInfo

                    txtLSAPI_ID.Text = lsaInfo.API_ID
                    txtLSAPI_Key.Text = lsaInfo.API_Key

                    ' Blank the other-address fields first, so that for the three non-Other
                    ' options they show empty rather than text from an earlier load.
                    txtLSOtherName1.Text = ""
                    txtLSOtherName2.Text = ""
                    txtLSOtherAddr1.Text = ""
                    txtLSOtherAddr2.Text = ""
                    txtLSOtherCity.Text = ""
                    txtLSOtherState.Text = ""
                    txtLSOtherZip.Text = ""

                    ' Setting a radio's Checked fires its CheckedChanged handler, so choosing
                    ' rLSOtherAddress also enables pnlLSOtherAddress. A value that matches no Case
                    ' leaves the radios as they were.
                    Select Case lsaInfo.ReturnAddressOption
                        Case LetterStream.AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                            rLSManagementCoAddress.Checked = True
                        Case LetterStream.AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                            rLSClientNameMgmtCoAddress.Checked = True
                        Case LetterStream.AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                            rLSClientOfficialAddress.Checked = True
                        Case LetterStream.AccountInformation.ReturnAddressOptions.OtherAddress
                            rLSOtherAddress.Checked = True
                            txtLSOtherName1.Text = lsaInfo.SenderName1
                            txtLSOtherName2.Text = lsaInfo.SenderName2
                            txtLSOtherAddr1.Text = lsaInfo.SenderAddr1
                            txtLSOtherAddr2.Text = lsaInfo.SenderAddr2
                            txtLSOtherCity.Text = lsaInfo.SenderCity
                            txtLSOtherState.Text = lsaInfo.SenderState
                            txtLSOtherZip.Text = lsaInfo.SenderZip
                    End Select

                Case PrintingProviders.OptimalOutsource
                    bOptimalOutsourceLoaded = True
                    pnlOptimalOutsource.Visible = True

                    If thisProvider.AccountInfo Is Nothing Then
                        Call thisProvider.LoadAccountInformation()
                    End If

                    If thisProvider.AccountInfo Is Nothing Then
                        Exit Sub
                    End If

                    Dim ooInfo As OptimalOutsource.AccountInformation = thisProvider.AccountInfo

                    ' OptimalOutsource keeps its credentials as user and password. Its return
                    ' address is four free lines rather than name, street, city, state and zip
                    ' fields.
                    txtOOUsername.Text = ooInfo.user
                    txtOOPassword.Text = ooInfo.password

                    ' Cleared for the same reason as the LetterStream fields above.
                    txtOOOtherAddressLine1.Text = ""
                    txtOOOtherAddressLine2.Text = ""
                    txtOOOtherAddressLine3.Text = ""
                    txtOOOtherAddressLine4.Text = ""

                    Select Case ooInfo.ReturnAddressOption
                        Case OptimalOutsource.AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                            rOOManagementCoAddress.Checked = True
                        Case OptimalOutsource.AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                            rOOClientNameMgmtCoAddress.Checked = True
                        Case OptimalOutsource.AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                            rOOClientOfficialAddress.Checked = True
                        Case OptimalOutsource.AccountInformation.ReturnAddressOptions.OtherAddress
                            rOOOtherAddress.Checked = True
                            txtOOOtherAddressLine1.Text = ooInfo.ReturnAddressLine1
                            txtOOOtherAddressLine2.Text = ooInfo.ReturnAddressLine2
                            txtOOOtherAddressLine3.Text = ooInfo.ReturnAddressLine3
                            txtOOOtherAddressLine4.Text = ooInfo.ReturnAddressLine4
                    End Select

                Case PrintingProviders.PagePerPage
                    bPagePerPageLoaded = True
                    pnlPagePerPage.Visible = True

                    If thisProvider.AccountInfo Is Nothing Then
                        Call thisProvider.LoadAccountInformation()
                    End If

                    If thisProvider.AccountInfo Is Nothing Then
                        Exit Sub
                    End If

                    Dim ppInfo As PagePerPage.AccountInformation = thisProvider.AccountInfo

                    txtPPApiKey.Text = ppInfo.ApiKey
                    txtPPName.Text = ppInfo.Name
                    txtPPEmail.Text = ppInfo.Email

                    Select Case ppInfo.ReturnAddressOption
                        Case PagePerPage.AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                            rPPManagementCoAddress.Checked = True
                        Case PagePerPage.AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                            rPPClientNameMgmtCoAddress.Checked = True
                        Case PagePerPage.AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                            rPPClientOfficialAddress.Checked = True
                        Case PagePerPage.AccountInformation.ReturnAddressOptions.OtherAddress
                            rPPOtherAddress.Checked = True
                            txtPPOtherName1.Text = ppInfo.SenderName1
                            txtPPOtherName2.Text = ppInfo.SenderName2
                            txtPPOtherAddr1.Text = ppInfo.SenderAddr1
                            txtPPOtherAddr2.Text = ppInfo.SenderAddr2
                            txtPPOtherCity.Text = ppInfo.SenderCity
                            txtPPOtherState.Text = ppInfo.SenderState
                            txtPPOtherZip.Text = ppInfo.SenderZip

                            ' PagePerPage carries both the structured sender fields and four free
                            ' address lines, and both sets are shown for OtherAddress.
                            txtPPOtherAddressLine1.Text = ppInfo.OtherAddressLine1
                            txtPPOtherAddressLine2.Text = ppInfo.OtherAddressLine2
                            txtPPOtherAddressLine3.Text = ppInfo.OtherAddressLine3
                            txtPPOtherAddressLine4.Text = ppInfo.OtherAddressLine4
                    End Select

                    ' UseUserSettings chooses between the current user's details and manually
                    ' entered ones. In the first case the manual fields are blanked so they show
                    ' nothing old. Checking rPPPManualUser enables pnlPPPOtherUserInfo through its
                    ' handler.
                    If ppInfo.UseUserSettings Then
                        rPPPCurrentUser.Checked = True
                        txtPPPUserFirstName.Text = ""
                        txtPPPUserLastName.Text = ""
                        txtPPPUserPhone.Text = ""
                        txtPPPUserEmail.Text = ""
                    Else
                        rPPPManualUser.Checked = True
                        txtPPPUserFirstName.Text = ppInfo.User.fname
                        txtPPPUserLastName.Text = ppInfo.User.lname
                        txtPPPUserPhone.Text = ppInfo.User.phone
                        txtPPPUserEmail.Text = ppInfo.User.email
                    End If


                    ' Company details are filled whatever the return-address and user options are.
                    ' This reads through Company and Company.address, so both must be present on
                    ' the loaded info.
                    txtPPPCompanyName.Text = ppInfo.Company.name
                    txtPPPCompanyAddress1.Text = ppInfo.Company.address.street1
                    txtPPPCompanyAddress2.Text = ppInfo.Company.address.street2
                    txtPPPCompanyCity.Text = ppInfo.Company.address.city
                    txtPPPCompanyState.Text = ppInfo.Company.address.state
                    txtPPPCompanyZipcode.Text = ppInfo.Company.address.zip

                Case PrintingProviders.SouthData
                    bSouthDataLoaded = True
                    pnlSouthData.Visible = True

                    If thisProvider.AccountInfo Is Nothing Then
                        Call thisProvider.LoadAccountInformation()
                    End If

                    If thisProvider.AccountInfo Is Nothing Then
                        Exit Sub
                    End If

                    ' SouthData's credentials are a user ID and password; its return address uses
                    ' four free lines, like OptimalOutsource.
                    Dim sdInfo As SouthData.AccountInformation = thisProvider.AccountInfo
                    txtSDUserID.Text = sdInfo.UserID
                    txtSDPassword.Text = sdInfo.Password

                    ' Blanked first so that the non-Other options show empty address lines.
                    txtSDOtherAddressLine1.Text = ""
                    txtSDOtherAddressLine2.Text = ""
                    txtSDOtherAddressLine3.Text = ""
                    txtSDOtherAddressLine4.Text = ""

                    Select Case sdInfo.ReturnAddressOption
                        Case SouthData.AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                            rSDManagementCoAddress.Checked = True
                        Case SouthData.AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                            rSDClientNameMgmtCoAddress.Checked = True
                        Case SouthData.AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                            rSDClientOfficialAddress.Checked = True
                        Case SouthData.AccountInformation.ReturnAddressOptions.OtherAddress
                            rSDOtherAddress.Checked = True

                            txtSDOtherAddressLine1.Text = sdInfo.ReturnAddressLine1
                            txtSDOtherAddressLine2.Text = sdInfo.ReturnAddressLine2
                            txtSDOtherAddressLine3.Text = sdInfo.ReturnAddressLine3
                            txtSDOtherAddressLine4.Text = sdInfo.ReturnAddressLine4
                    End Select

                Case PrintingProviders.HoaMailers
                    bHoaMailerLoaded = True
                    pnlHoaMailers.Visible = True

                    If thisProvider.AccountInfo Is Nothing Then
                        Call thisProvider.LoadAccountInformation()
                    End If

                    If thisProvider.AccountInfo Is Nothing Then
                        Exit Sub
                    End If

                    Dim hmInfo As HoaMailers.AccountInformation = thisProvider.AccountInfo
                    ' HoaMailers needs only an API key as its credential.
                    txtHMAPI_Key.Text = hmInfo.API_Key

                    Select Case hmInfo.ReturnAddressOption
                        Case HoaMailers.AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                            rHMManagementCoAddress.Checked = True
                        Case HoaMailers.AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                            rHMClientNameMgmtCoAddress.Checked = True
                        Case HoaMailers.AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                            rHMClientOfficialAddress.Checked = True
                        Case HoaMailers.AccountInformation.ReturnAddressOptions.OtherAddress
                            rHMOtherAddress.Checked = True
                            txtHMOtherAddressLine1.Text = hmInfo.ReturnAddressLine1
                            txtHMOtherAddressLine2.Text = hmInfo.ReturnAddressLine2
                            txtHMOtherAddressLine3.Text = hmInfo.ReturnAddressLine3
                            txtHMOtherAddressLine4.Text = hmInfo.ReturnAddressLine4
                    End Select

                Case PrintingProviders.BankACount
                    bBankACountLoaded = True
                    pnlBankACount.Visible = True

                    If thisProvider.AccountInfo Is Nothing Then
                        Call thisProvider.LoadAccountInformation()
                    End If

                    ' Tests the opposite condition from the other Cases. Because this is the last
                    ' Case, skipping the block has the same effect as Exit Sub.
                    If thisProvider.AccountInfo IsNot Nothing Then
                        Dim bacInfo As BankACount.AccountInformation = thisProvider.AccountInfo

                        txtBACUserName.Text = bacInfo.UserName
                        txtBACPassword.Text = bacInfo.Password

                        Select Case bacInfo.ReturnAddressOption
                            Case BankACount.AccountInformation.ReturnAddressOptions.ManagementCompanyAddress
                                rBACManagementCoAddress.Checked = True
                            Case BankACount.AccountInformation.ReturnAddressOptions.ClientNameCareOfManagementCompanyNameAndAddress
                                rBACClientNameMgmtCoAddress.Checked = True
                            Case BankACount.AccountInformation.ReturnAddressOptions.ClientOfficialAddress
                                rBACClientOfficialAddress.Checked = True
                            Case BankACount.AccountInformation.ReturnAddressOptions.OtherAddress
                                rBACOtherAddress.Checked = True
                                txtBACOtherAddressLine1.Text = bacInfo.OtherAddressLine1
                                txtBACOtherAddressLine2.Text = bacInfo.OtherAddressLine2
                                txtBACOtherAddressLine3.Text = bacInfo.OtherAddressLine3
                                txtBACOtherAddressLine4.Text = bacInfo.OtherAddressLine4
                        End Select
                    End If
            End Select

        End If

    End Sub

    ''' <summary>
    ''' Serves all six per-job-type options buttons. The sender decides which provider combo and
    ''' which Assignment.PrintJobTypes value are used, for example btnCouponOptions gives
    ''' cboCouponProviders and Coupons. The assignment for that job type is then edited in
    ''' frmAssignedOptions.
    ''' </summary>
    Private Sub btnComplianceOptions_Click(sender As Object, e As EventArgs) _
        Handles btnMiscellaneousOptions.Click, btnComplianceOptions.Click, btnMaintenanceOptions.Click,
        btnStatementsOptions.Click, btnCouponOptions.Click, btnDelinquencyOptions.Click

        ' If the sender matches no button, printType stays at its default value. In that case cbo
        ' also stays Nothing, and the guard below skips all the work.
        Dim printType As Assignment.PrintJobTypes
        Dim cbo As ControlsLib.BMComboBox = Nothing

        If sender Is btnComplianceOptions Then
            cbo = cboComplianceProviders
            printType = Assignment.PrintJobTypes.Compliance
        ElseIf sender Is btnMaintenanceOptions Then
            cbo = cboMaintenanceProviders
            printType = Assignment.PrintJobTypes.Maintenance
        ElseIf sender Is btnMiscellaneousOptions Then
            cbo = cboMiscellaneousProviders
            printType = Assignment.PrintJobTypes.Miscellaneous
        ElseIf sender Is btnStatementsOptions Then
            cbo = cboStatementsProviders
            printType = Assignment.PrintJobTypes.Statements
        ElseIf sender Is btnCouponOptions Then
            cbo = cboCouponProviders
            printType = Assignment.PrintJobTypes.Coupons
        ElseIf sender Is btnDelinquencyOptions Then
            cbo = cboDelinquencyProviders
            printType = Assignment.PrintJobTypes.Delinquency
        End If

        ' Without a selected provider for this job type there is nothing to assign, so the handler
        ' does nothing.
        If cbo IsNot Nothing AndAlso cbo.SelectedItem IsNot Nothing Then

            Dim provider As Provider = cbo.SelectedItem

            Dim thisAssignment As Assignment = Nothing

            ' Takes the first assignment in listAssigned for this job type and points it at the
            ' chosen provider. The list item changes before the dialog opens, so the new provider
            ' stays on it in memory even if the dialog is cancelled.
            For Each assign In listAssigned
                If assign.PrintJobType = printType Then
                    assign.Provider = provider
                    thisAssignment = assign
                    Exit For
                End If
            Next

            ' When no assignment exists for this job type, a new one is built from the chosen
            ' provider with AllowUserEdit and Batch off and the provider's PrinterID. It is saved
            ' if the dialog returns OK; this handler does not add it to listAssigned.
            If thisAssignment Is Nothing Then
                thisAssignment = New Assignment()
                thisAssignment.AllowUserEdit = False
                thisAssignment.Batch = False

                thisAssignment.PrinterID = provider.PrinterID
                thisAssignment.PrintJobType = printType
                thisAssignment.Provider = provider
            End If

            ' The result is taken from frm.Assignment rather than the local object, and it is
            ' saved only on OK. Using disposes the dialog once it closes.
            Using frm As New frmAssignedOptions(thisAssignment)
                If frm.ShowDialog() = DialogResult.OK Then
                    thisAssignment = frm.Assignment
                    Call thisAssignment.Save()
                End If
            End Using
        End If
    End Sub

    Private Sub frmThirdPartyPrinterSettings_ResizeEnd(sender As Object, e As EventArgs) _
        Handles Me.ResizeEnd
        ' Forces an immediate repaint of the form and its child controls once the user finishes
        ' resizing.
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' This handler and the similar ones below follow Checked in both directions. Choosing another
    ''' radio in the same group unchecks this one, which fires the event again and disables the
    ''' panel. They also run when the provider handler sets Checked during loading.
    ''' </summary>
    Private Sub rOOOtherAddress_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rOOOtherAddress.CheckedChanged
        pnlOOOtherAddress.Enabled = rOOOtherAddress.Checked
    End Sub

    Private Sub rSDOtherAddress_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rSDOtherAddress.CheckedChanged
        pnlSDOtherAddress.Enabled = rSDOtherAddress.Checked
    End Sub

    Private Sub rLSOtherAddress_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rLSOtherAddress.CheckedChanged
        pnlLSOtherAddress.Enabled = rLSOtherAddress.Checked
    End Sub

    Private Sub rPPOtherAddress_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rPPOtherAddress.CheckedChanged
        pnlPPOtherAddress.Enabled = rPPOtherAddress.Checked
    End Sub

    Private Sub rBACOtherAddress_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rBACOtherAddress.CheckedChanged
        pnlBACOtherAddress.Enabled = rBACOtherAddress.Checked
    End Sub

    ''' <summary>
    ''' Makes the PagePerPage manual user fields editable only while the manual-user option is
    ''' checked.
    ''' </summary>
    Private Sub rPPPManualUser_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rPPPManualUser.CheckedChanged
        pnlPPPOtherUserInfo.Enabled = rPPPManualUser.Checked
    End Sub

    ''' <summary>
    ''' Opens the selected provider's SignUpLink by passing it to Process.Start.
    ''' </summary>
    Private Sub pbPrinterInfo_Click(sender As Object, e As EventArgs) _
        Handles pbPrinterInfo.Click

        If cboProviders.SelectedItem IsNot Nothing Then
            Dim link = DirectCast(cboProviders.SelectedItem, Provider).SignUpLink

            ' In VB, comparing a string with "" treats Nothing as equal to "", so a missing link
            ' and an empty link both skip the call.
            If link <> "" Then
                Process.Start(link)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Enables the Statements options button only when the chosen provider's ContainOptions reports
    ''' options for Statements. The shared click handler then opens those options.
    ''' </summary>
    Private Sub cboStatementsProviders_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cboStatementsProviders.SelectedIndexChanged

        btnStatementsOptions.Enabled = DirectCast(cboStatementsProviders.SelectedItem, Provider). _
                ContainOptions(Assignment.PrintJobTypes.Statements)
    End Sub

    ''' <summary>
    ''' Enables the Coupon options button only when the chosen provider's ContainOptions reports
    ''' options for Coupons.
    ''' </summary>
    Private Sub cboCouponProviders_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cboCouponProviders.SelectedIndexChanged

        btnCouponOptions.Enabled = DirectCast(cboCouponProviders.SelectedItem, Provider). _
                ContainOptions(Assignment.PrintJobTypes.Coupons)
    End Sub

    ''' <summary>
    ''' Makes the HoaMailers other-address lines editable only while rHMOtherAddress is checked.
    ''' </summary>
    Private Sub rHMOtherAddress_CheckedChanged(sender As Object, e As EventArgs) _
        Handles rHMOtherAddress.CheckedChanged
        pnlHMOtherAddress.Enabled = rHMOtherAddress.Checked
    End Sub
End Class
