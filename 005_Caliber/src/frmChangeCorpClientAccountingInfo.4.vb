' Edits the current corporate client's accounting details in a dialog: official and billing
' addresses, accounting basis, check layout, signers and payment workflow flags. Checkbox and
' radio-button handlers keep dependent controls editable, enabled or visible. While the official
' option is chosen, they also copy official address text into the billing boxes.
' CheckLayoutChanged calls ReloadSigCount to ask the database how many signers the chosen check
' layout needs, and stores that count on gCore.CurrentClientFull. btnSave_Click later reads that
' count to decide which signer picks to keep. Saving copies the controls into
' gCore.CurrentClientFull, saves it, then updates the corporate accounting payee, cost center and
' remit address settings, and sets DialogResult to tell the caller whether to close.
Imports System.Data.OleDb
Imports Common_Objects
Imports APClasses
Imports SharedObjects
Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports AlmeVo.Enums

Partial Public Class frmChangeCorpClientAccountingInfo
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private methods "

    ''' <summary>
    ''' Blanks the official address, phone and fax and the billing address lines. Checking
    ''' rUniqueAddress fires the shared billing-source handler, which makes the billing boxes
    ''' editable again.
    ''' </summary>
    Private Sub ClearForm()
        txtOfficialAddress1.Text = ""
        txtOfficialAddress2.Text = ""
        txtOfficialCity.Text = ""
        txtOfficialState.Text = ""
        txtOfficialZip.Text = ""
        txtOfficialCountry.Text = ""
        txtBillingAddress1.Text = ""
        txtBillingAddress2.Text = ""
        txtBillingCity.Text = ""
        txtBillingState.Text = ""
        txtBillingZip.Text = ""
        txtBillingCountry.Text = ""
        rUniqueAddress.Checked = True
        txtOfficialPhone.Text = ""
        txtOfficialFax.Text = ""
    End Sub
    ''' <summary>
    ''' Returns the signer count for the chosen layout and shows only the signer panels that count
    ''' needs. For example, a result of 1 shows pnlFirstSigner and hides pnlSecondSigner, and a
    ''' result of 2 shows both. A failed query hides both panels and returns 0.
    ''' </summary>
    Private Function ReloadSigCount() As Integer
        Dim error_desc As String = ""
        Dim rows As Integer = 0
        Dim sql As String = ""
        'Get Sigcount
        If Not rMaster.Checked AndAlso cboCheckSettings.SelectedItem Is Nothing Then Return 0
        ' The master option sends 0 in place of a CheckSetting ID; with no selection under the
        ' select option the function has already returned 0.
        sql = "EXEC GetSigCount " & xNullFunctions.iNull(If(rMaster.Checked, 0, DirectCast(cboCheckSettings.SelectedItem, CheckSetting).CheckSettingID), 1, True)
        ' rows is filled by reference. Because the second panel needs exactly 2, any other
        ' positive count shows only the first panel.
        If DT.SelectScalarInteger(sql, rows, error_desc) Then
            pnlFirstSigner.Visible = rows > 0
            pnlSecondSigner.Visible = rows = 2
            Return rows
        Else
            pnlFirstSigner.Visible = False
            pnlSecondSigner.Visible = False
            Return 0
        End If
    End Function

#End Region


    ''' <summary>
    ''' One handler serves all three billing-source options, and only the unique option leaves the
    ''' billing boxes editable. The official option copies the current official values once, and
    ''' AddressChanged keeps them in step afterwards. The management company option copies gMgmtCO's
    ''' address, phone and fax. The unique option keeps whatever text is already there. The event
    ''' fires for both the option losing its check and the option gaining it, but each run reads
    ''' only the current Checked states, so the end result is the same.
    ''' </summary>
    Private Sub rOfficialAddress_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rOfficialAddress.CheckedChanged, rUniqueAddress.CheckedChanged, rMgmtCoAddress.CheckedChanged
        'Handling of Billing Address
        If (rUniqueAddress.Checked) Then
            txtBillingAddress1.ReadOnly = False
            txtBillingAddress2.ReadOnly = False
            txtBillingCity.ReadOnly = False
            txtBillingState.ReadOnly = False
            txtBillingZip.ReadOnly = False
            txtBillingCountry.ReadOnly = False
            txtBillingPhone.ReadOnly = False
            txtBillingFax.ReadOnly = False
        Else
            txtBillingAddress1.ReadOnly = True
            txtBillingAddress2.ReadOnly = True
            txtBillingCity.ReadOnly = True
            txtBillingState.ReadOnly = True
            txtBillingZip.ReadOnly = True
            txtBillingCountry.ReadOnly = True
            txtBillingPhone.ReadOnly = True
            txtBillingFax.ReadOnly = True
        End If

        If rOfficialAddress.Checked Then
            txtBillingAddress1.Text = txtOfficialAddress1.Text
            txtBillingAddress2.Text = txtOfficialAddress2.Text
            txtBillingCity.Text = txtOfficialCity.Text
            txtBillingState.Text = txtOfficialState.Text
            txtBillingZip.Text = txtOfficialZip.Text
            txtBillingCountry.Text = txtOfficialCountry.Text
            txtBillingPhone.Text = txtOfficialPhone.Text
            txtBillingFax.Text = txtOfficialFax.Text
        ElseIf rMgmtCoAddress.Checked Then
            txtBillingAddress1.Text = gMgmtCO.Address.Address1
            txtBillingAddress2.Text = gMgmtCO.Address.Address2
            txtBillingCity.Text = gMgmtCO.Address.City
            txtBillingState.Text = gMgmtCO.Address.State
            txtBillingZip.Text = gMgmtCO.Address.Zip
            txtBillingCountry.Text = gMgmtCO.Address.Country
            txtBillingPhone.Text = gMgmtCO.Phone
            txtBillingFax.Text = gMgmtCO.Fax
        End If
    End Sub
    ''' <summary>
    ''' Routes on the sender's control Name, which is resolved late-bound at run time. A renamed
    ''' official box whose Case string is not updated stops being mirrored. This handler copies only
    ''' while the official option is checked; the other options leave billing text alone.
    ''' </summary>
    Private Sub AddressChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOfficialAddress1.TextChanged, txtOfficialAddress2.TextChanged, txtOfficialCity.TextChanged, txtOfficialCountry.TextChanged, txtOfficialFax.TextChanged, txtOfficialPhone.TextChanged, txtOfficialState.TextChanged, txtOfficialZip.TextChanged
        'Handle synchronization with Billing Address
        If rOfficialAddress.Checked Then
            Select Case sender.name.ToString()
                Case "txtOfficialAddress1" : txtBillingAddress1.Text = txtOfficialAddress1.Text
                Case "txtOfficialAddress2" : txtBillingAddress2.Text = txtOfficialAddress2.Text
                Case "txtOfficialCity" : txtBillingCity.Text = txtOfficialCity.Text
                Case "txtOfficialState" : txtBillingState.Text = txtOfficialState.Text
                Case "txtOfficialZip" : txtBillingZip.Text = txtOfficialZip.Text
                Case "txtOfficialCountry" : txtBillingCountry.Text = txtOfficialCountry.Text
                Case "txtOfficialPhone" : txtBillingPhone.Text = txtOfficialPhone.Text
                Case "txtOfficialFax" : txtBillingFax.Text = txtOfficialFax.Text
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Validates the form, copies it into the shared client object, saves it and then runs the
    ''' dependent updates. Each failure path sets DialogResult to None so the dialog stays open for
    ''' correction.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim addrChanged As Boolean = False
        Dim error_desc As String = ""
        Dim sql As String = ""

        ' A failed validation that gives no message aborts without showing a message box.
        If Not ValidateForm(error_desc) Then
            If error_desc <> "" Then
                MsgBox(error_desc, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            End If
            Me.DialogResult = System.Windows.Forms.DialogResult.None
            Exit Sub
        End If

        ' Every assignment below changes the shared current client object. The values therefore
        ' stay in memory even when Save fails and the dialog stays open.
        With gCore.CurrentClientFull
            .Name = txtClientName.Text
            .Code = txtClientCode.Text
            .EIN = txtEIN.Text
            .StateTaxID = txtStateTaxID.Text
            ' Fixed to IntegrateAccounting whatever the form shows.
            .MainModule = CaliberMainModules.IntegrateAccounting
            .LegalName = txtLegalName.Text

            'official address
            .OfficialAddress1 = txtOfficialAddress1.Text
            .OfficialAddress2 = txtOfficialAddress2.Text
            .OfficialCity = txtOfficialCity.Text
            .OfficialState = txtOfficialState.Text
            .OfficialZip = txtOfficialZip.Text
            ' The county comes from txtCounty, which ClearForm does not blank.
            .OfficialCounty = txtCounty.Text
            .OfficialCountry = txtOfficialCountry.Text
            .OfficialPhone = txtOfficialPhone.Text
            .OfficialFax = txtOfficialFax.Text
            'billing address
            .BillingAddress1 = txtBillingAddress1.Text
            .BillingAddress2 = txtBillingAddress2.Text
            .BillingCity = txtBillingCity.Text
            .BillingState = txtBillingState.Text
            .BillingZip = txtBillingZip.Text
            .BillingCountry = txtBillingCountry.Text
            .BillingPhone = txtBillingPhone.Text
            .BillingFax = txtBillingFax.Text

            ' Maps the three exclusive options to SameAs. The management company value is the
            ' fallback when neither of the other two options is checked.
            If rUniqueAddress.Checked Then
                .SameAs = Common_Objects.Client.SameAsTypes.Unique
            ElseIf rOfficialAddress.Checked Then
                .SameAs = Common_Objects.Client.SameAsTypes.OfficialAddress
            Else
                .SameAs = Common_Objects.Client.SameAsTypes.MgmtCOAddress
            End If
            .ExtendAddressToUnits = False
            .AccountNumberSetting = ans
            .ClientClosingDay = Convert.ToInt32(nudClientClosingDay.Value)
            ' A zero-based combo index becomes a one-based month, so index 6 is stored as month 7.
            ' The items must therefore stay in calendar order, and no selection (-1) stores 0.
            .FYStartMonth = cboFYStartMonth.SelectedIndex + 1
            ' Writes the client's existing ForceBudgetedGL value to CCSettings for this client; no
            ' control on this form changes that value here.
            CCSettings.ForceBudgetedGL(.ClientID) = .ForceBudgetedGL


            'Cash settings - ***LICENSE LIMITATION***
            If Not gCaliberExpress Then
                If rAPAccrual.Checked Then
                    .APBasis = AccountingBasis.Accrual
                    ' Under accrual, the AP account is the list item's Value. No pick stores 0,
                    ' and so does cash basis.
                    If Not cboAPAccounts.SelectedItem Is Nothing Then
                        .APGLAccountID = DirectCast(cboAPAccounts.SelectedItem, ListItem).Value
                    Else
                        .APGLAccountID = 0
                    End If
                Else
                    .APBasis = AccountingBasis.Cash
                    .APGLAccountID = 0
                End If

                If rARAccrual.Checked Then
                    .ARBasis = AccountingBasis.Accrual
                Else
                    .ARBasis = AccountingBasis.Cash
                End If
                ' Stored separately and before the client's Save, so the AR basis persists even if
                ' Save fails later.
                SetClientARBasis(.ClientID, .ARBasis)

                'Check Setting
                If rMaster.Checked Then
                    ' The master layout is stored as ID 0, the same value ReloadSigCount sends for
                    ' it. A select with no layout chosen also stores 0.
                    .CheckSettingID = 0
                ElseIf Not cboCheckSettings.SelectedItem Is Nothing Then
                    .CheckSettingID = DirectCast(cboCheckSettings.SelectedItem, CheckSetting).CheckSettingID
                Else
                    .CheckSettingID = 0
                End If

                ' Flags are copied only when the client already has a workflow definition. All
                ' approval flags are forced off with counts of 1, whatever the form shows.
                If Not .PaymentWorkflowDef Is Nothing Then
                    With .PaymentWorkflowDef
                        .Received = chkReceived.Checked
                        .Validated = chkValidated.Checked
                        .OnHold = chkOnHold.Checked
                        .PostedToGL = chkPostedToGL.Checked
                        .APApproved = False
                        .MgrApproved = False
                        .BoardApproved = False
                        .AllowBoardApprovedOverride = False
                        .ReadyToPay = chkReadyToPay.Checked
                        .Rejected = chkRejected.Checked

                        .ValidatedComp = chkValidatedComp.Checked
                        .PostedToGLComp = chkPostToGLComp.Checked
                        .AutoCheckPostToGL = chkAutoPostGL.Checked
                        .APApprovedComp = False
                        .MgrApprovedComp = False
                        .BoardApprovedComp = False
                        .ReadyToPayComp = chkReadyToPayComp.Checked
                        .APApprovedNum = 1
                        .MgrApprovedNum = 1
                        .BoardApprovedNum = 1
                        .AutoCheck = chkAutoCheck.Checked
                        .RefundsToReadyToPay = False
                        .APAutomation_EnableOverrideMS = chkEnableOverrideManagementSetting.Checked
                        .APAutomation_EnablePostToGL = chkEnablePostToGL.Checked
                        ' The date choices are saved as raw combo indexes, so reordering the combo
                        ' items changes what a saved value means.
                        .APAutomation_PostToGLDate = cboPostToGLDate.SelectedIndex
                        .APAutomation_EnableAPApproval = chkEnableAPApproval.Checked
                        .APAutomation_APApprovalDate = cboAPApprovalDate.SelectedIndex
                        .APAutomation_EnableManagerApproval = chkEnableManagerApproval.Checked
                        .APAutomation_ManagerApprovalDate = cboManagerApprovalDate.SelectedIndex
                    End With
                End If

                'Remove entire applications auto sorting feature
                .AutoApplicationSortMode = AppliedPaymentSorting.None
                ' The sort mode is forced to None and written to CCSettings at once, independent
                ' of the later client Save.
                CCSettings.SetAppliedPaymentSortType(.ClientID, .AutoApplicationSortMode)

            End If

            If Not gCaliberExpress Then
                'Retained Earnings account
                If Not cboOperatingREGLAccount.SelectedItem Is Nothing Then
                    ' iNull turns a null Value into 0. With no selection, the account ID already
                    ' on the client is kept.
                    .RetainedEarningsOperatingGLAccountID = iNull(DirectCast(cboOperatingREGLAccount.SelectedItem, ListItem).Value, 0, True)
                End If
                If Not cboReserveREGLAccount.SelectedItem Is Nothing Then
                    .RetainedEarningsReserveGLAccountID = iNull(DirectCast(cboReserveREGLAccount.SelectedItem, ListItem).Value, 0, True)
                End If

                'check name options
                .CheckNameOption = CheckNameOptions.ClientName


                ' Because the check name is fixed to the client name, the other-name text is
                ' blanked.
                .CheckNameOther = ""
            End If

            'first signer
            If gCore.CurrentClientFull.SigCount > 0 And Not cboFirstSigner.SelectedItem Is Nothing Then
                ' SigCount is the value CheckLayoutChanged last stored. The list item's Tag
                ' carries the signer type next to its ID, and zero signers or no pick stores 0 for
                ' both.
                .FirstSignerID = DirectCast(cboFirstSigner.SelectedItem, ListItem).Value
                .FirstSignerType = DirectCast(cboFirstSigner.SelectedItem, ListItem).Tag
            Else
                .FirstSignerID = 0
                .FirstSignerType = 0
            End If

            ' The second signer is kept only when exactly two are required, which matches when
            ' pnlSecondSigner is shown.
            If gCore.CurrentClientFull.SigCount = 2 And Not cboSecondSigner.SelectedItem Is Nothing Then
                .SecondSignerID = DirectCast(cboSecondSigner.SelectedItem, ListItem).Value
                .SecondSignerType = DirectCast(cboSecondSigner.SelectedItem, ListItem).Tag
            Else
                .SecondSignerID = 0
                .SecondSignerType = 0
            End If

            .EnableCentralDisbursing = False
            .ACHDescription = ""

            .ExtendAddressToUnits = False

            ' Under accrual, an existing APGLSetting gets ClientID 0. That is the same value
            ' btnCashAPGLPostingSettings_Click replaces with the management company's setting.
            If rAPAccrual.Checked AndAlso Not .APGLSetting Is Nothing Then .APGLSetting.ClientID = 0

            .RunAutoApplicationThroughToday = False

            .NSFFee = -1

            ' The payee update and the settings below run only when this Save leaves
            ' error_desc empty.
            error_desc = ""
            ' Save reports failure only through error_desc. Clearing it first stops a leftover
            ' validation message from being read as a save error.
            .Save(error_desc)
            If error_desc <> "" Then
                MsgBox(error_desc, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                Exit Sub
            End If
            ' Runs after a successful client save, so a payee change is never stored for a client
            ' whose save failed.
            UpdateCorporateAccountingPayee()

            CCSettings.SetForceCostCenters(.ClientID, .ForceCostCenters)
            ' A failed remit address save shows the message and the method carries on. A remit
            ' address marked deleted is dropped from the client after its save.
            If Not .RemitAddressIsNothing Then
                If Not .SpecifiedRemitAddress.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), error_desc) Then MsgBox(error_desc, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                If .SpecifiedRemitAddress.IsDeleted Then .SpecifiedRemitAddress = Nothing
            End If

            If addrChanged Then
                sql = "EXEC UpdateCityStateZipForAllUnits " & iNull(.ClientID, 1, True) & _
                    ", " & sNull(.OfficialCity, 1, True) & _
                    ", " & sNull(.OfficialState, 1, True) & _
                    ", " & sNull(.OfficialZip, 1, True) & _
                    ", " & sNull(.OfficialCountry, 1, True) & _
                    "," & iNull(gUsr.RefID, 1, True)
                If Not DT.ExecuteSQL(sql, error_desc, Nothing) Then
                    MsgBox(error_desc, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    gCore.CurrentClient.ClearChildUnitsRecursive()
                End If
            End If

        End With

        ' This is reached on every path past validation and the client save, so the dialog closes
        ' with OK even when the remit address save above reported an error.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Cancel leaves any values a failed save attempt already copied into gCore.CurrentClientFull
    ''' in memory.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Also fires for the option losing its check, but both runs read rAPAccrual. The AP account
    ''' panel and the Post to GL box therefore end up matching accrual, which overwrites any earlier
    ''' Post to GL choice.
    ''' </summary>
    Private Sub rAPCash_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rAPCash.CheckedChanged, rAPAccrual.CheckedChanged
        pnlAPAccount.Visible = rAPAccrual.Checked
        chkPostedToGL.Checked = rAPAccrual.Checked 'Enable 'Post to GL' if AP account is selected.
    End Sub
    Private Sub rSelect_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rSelect.CheckedChanged
        ' rSelect's CheckedChanged also fires when it loses its check, which disables the layout
        ' combo.
        cboCheckSettings.Enabled = rSelect.Checked
    End Sub
    Private Sub frmChangeClientDetailsInfo_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' bIsFirst limits the tab reset to the first activation, so returning to the form later
        ' keeps the user's tab.
        If bIsFirst Then
            tabMain.SelectedTabPage = tpClientInfo 'This starts us on the client tab, in case the user selected a unit.
            bIsFirst = False
        End If
    End Sub
    ''' <summary>
    ''' Not wired with Handles here. Opens the collection policy dialog for the current client and
    ''' disposes it when closed.
    ''' </summary>
    Private Sub btnCollectionPolicy_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Using frm As New frmCollectionPolicy(gCore.CurrentClientFull.ClientID)
            frm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' bIsLoading suppresses the query while the form is being filled, so loading does not
    ''' overwrite the stored SigCount. After loading, each layout change re-queries and stores the
    ''' count that btnSave_Click relies on.
    ''' </summary>
    Private Sub CheckLayoutChanged(sender As Object, e As EventArgs) Handles rMaster.CheckedChanged, rSelect.CheckedChanged, cboCheckSettings.SelectedIndexChanged
        If Not bIsLoading Then gCore.CurrentClientFull.SigCount = ReloadSigCount()
    End Sub

    ''' <summary>
    ''' Not wired with Handles here. On OK the edited setting replaces the client's. A result with
    ''' ClientID 0 is swapped for a clone of the management company's cash AP GL setting, so the
    ''' client does not hold the company's instance.
    ''' </summary>
    Private Sub btnCashAPGLPostingSettings_Click(sender As Object, e As EventArgs)
        Using cashSettingsFrm As New frmAPGLPostingSettings(gCore.CurrentClientFull.APGLSetting, gCore.CurrentClientFull.ClientID)

        If cashSettingsFrm.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            gCore.CurrentClientFull.APGLSetting = cashSettingsFrm.APGLSetting
            If gCore.CurrentClientFull.APGLSetting.ClientID = 0 Then gCore.CurrentClientFull.APGLSetting = gMgmtCO.CashAPGLDescriptionSetting.Clone()
        End If
        End Using
    End Sub

    Private Sub frmChangeClientAccountingInfo_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Paints the form background; the tab pages below use the same gradient.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub tpAccounting_Paint(sender As Object, e As PaintEventArgs) Handles tpAccounting.Paint, tpBillingAddress.Paint, tpOfficialAddress.Paint
        ' Uses the sender's own rectangle, so one handler serves all three tab pages.
        ThemeTools.Functions.PaintGradient(DirectCast(sender, DevExpress.XtraTab.XtraTabPage).ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' With override on, each date combo is enabled only when its step checkbox is checked. With
    ''' override off, enablement is left as it is, because ShowHideAvidPayAutomation hides the whole
    ''' group anyway.
    ''' </summary>
    Private Sub ToogleOverrideManagementSetting()

        If chkEnableOverrideManagementSetting.Checked Then

            If chkEnablePostToGL.Checked Then
                cboPostToGLDate.Enabled = True
            Else
                cboPostToGLDate.Enabled = False
            End If

            If chkEnableAPApproval.Checked Then
                cboAPApprovalDate.Enabled = True
            Else
                cboAPApprovalDate.Enabled = False
            End If

            If chkEnableManagerApproval.Checked Then
                cboManagerApprovalDate.Enabled = True
            Else
                cboManagerApprovalDate.Enabled = False
            End If

        End If

        ' Visibility follows only the override box, whatever the individual step checkboxes say.
        ShowHideAvidPayAutomation(chkEnableOverrideManagementSetting.Checked)

    End Sub

    Private Sub ShowHideAvidPayAutomation(enableAvidPayAutomation As Boolean)
        lblPostToGL.Visible = enableAvidPayAutomation
        chkEnablePostToGL.Visible = enableAvidPayAutomation
        cboPostToGLDate.Visible = enableAvidPayAutomation

        lblAPApproval.Visible = enableAvidPayAutomation
        chkEnableAPApproval.Visible = enableAvidPayAutomation
        cboAPApprovalDate.Visible = enableAvidPayAutomation

        lblManagerApproval.Visible = enableAvidPayAutomation
        chkEnableManagerApproval.Visible = enableAvidPayAutomation
        cboManagerApprovalDate.Visible = enableAvidPayAutomation
    End Sub

    Private Sub chkEnableOverrideManagementSetting_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableOverrideManagementSetting.CheckedChanged

        ' Runs the enable and visibility rules each time the override box changes.
        ToogleOverrideManagementSetting()

    End Sub

    Private Sub chkEnablePostToGL_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnablePostToGL.CheckedChanged

        ' Both branches reset the date to index 0, so turning a step off and on discards the
        ' earlier date pick. The combo is usable only while the step is enabled.
        If chkEnablePostToGL.Checked Then
            cboPostToGLDate.SelectedIndex = 0
            cboPostToGLDate.Enabled = True
        Else
            cboPostToGLDate.SelectedIndex = 0
            cboPostToGLDate.Enabled = False
        End If

    End Sub

    Private Sub chkEnableAPApproval_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableAPApproval.CheckedChanged

        ' Same reset-then-enable pattern as the Post to GL step, applied to the AP approval date.
        If chkEnableAPApproval.Checked Then
            cboAPApprovalDate.SelectedIndex = 0
            cboAPApprovalDate.Enabled = True
        Else
            cboAPApprovalDate.SelectedIndex = 0
            cboAPApprovalDate.Enabled = False
        End If

    End Sub

    Private Sub chkEnableManagerApproval_CheckedChanged(sender As Object, e As EventArgs) Handles chkEnableManagerApproval.CheckedChanged

        ' Same reset-then-enable pattern, applied to the manager approval date.
        If chkEnableManagerApproval.Checked Then
            cboManagerApprovalDate.SelectedIndex = 0
            cboManagerApprovalDate.Enabled = True
        Else
            cboManagerApprovalDate.SelectedIndex = 0
            cboManagerApprovalDate.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Moves the corporate accounting payee flag to the vendor chosen in cboCorpAccountingPayee.
    ''' Nothing happens when nothing is chosen or when the VendorID matches mCurCorpAccountingPayee.
    ''' A previous payee with VendorID above 0 is cleared and saved first, and if that save fails
    ''' the new vendor is left untouched. If the new vendor's save fails, the old payee's flag is
    ''' set back and saved. mCurCorpAccountingPayee moves to the new vendor only after both saves
    ''' succeed.
    ''' </summary>
    Private Sub UpdateCorporateAccountingPayee()
        Dim curCorpAccountingPayee As Vendor = CType(cboCorpAccountingPayee.SelectedItem, Vendor)
        If (Not curCorpAccountingPayee Is Nothing) Then
            If (curCorpAccountingPayee.VendorID <> mCurCorpAccountingPayee.VendorID) Then
                Dim err_desc As String
                'reset the current corporate accounting payee flag
                If (mCurCorpAccountingPayee.VendorID > 0) Then
                    mCurCorpAccountingPayee.CorporateAccountingPayee = False
                    If (Not mCurCorpAccountingPayee.Save(err_desc)) Then
                        MsgBox(err_desc)
                        Exit Sub
                    End If
                End If
                curCorpAccountingPayee.CorporateAccountingPayee = True
                If (Not curCorpAccountingPayee.Save(err_desc)) Then
                    MsgBox(err_desc)
                    If (mCurCorpAccountingPayee.VendorID > 0) Then
                        mCurCorpAccountingPayee.CorporateAccountingPayee = True
                        mCurCorpAccountingPayee.Save(err_desc)
                    End If
                    Exit Sub
                Else
                    mCurCorpAccountingPayee = curCorpAccountingPayee
                End If
            End If
        End If
    End Sub

End Class
