' Fills the client-settings form from the client object in gCore.CurrentClientFull and checks the
' form before it is saved. LoadForm drives the load: each LoadXxx helper clears one combo and
' refills it from a stored procedure through DT.SelectFill, and LoadForm then picks the entry
' whose ID matches the stored client value. The Load methods share the form fields bReadOnly,
' bEditOnly and bIsLoading, and LoadVendors also sets mCurCorpAccountingPayee. The helpers must
' run before their selection loops, and LoadPermissions must run before the IsReadOnly argument is
' applied again. ValidateForm returns False with a message in erMsg, or after the user declines a
' basis change.
Imports System.ComponentModel
Imports APClasses
Imports CaliberData.SharedFunctions
Imports Common_Objects
Imports DevExpress.Utils
Imports ControlsLib
Imports CaliberData
Imports BelteLin
Imports CommonObjects
Imports DevExpress.XtraEditors.DXErrorProvider
Imports AlmeVo
Imports Newtonsoft.Json
Imports SharedObjects

Partial Public Class frmChangeCorpClientAccountingInfo
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Runs once per display of the form, in a fixed order: signers first, then identity and
    ''' permissions, then addresses, then (outside Caliber Express) the accounts, check settings and
    ''' payment workflow, and finally the read-only and role-based overrides.
    ''' </summary>
    Private Sub LoadForm(ByVal IsReadOnly As Boolean)
        '*******************************************************
        'Purpose:       fills the form from the current client's settings
        'Parameters:    IsReadOnly - set form to read only mode
        'Modification history:
        '
        '   Date        Reason
        '   05/27/09    Added AP and REGL Account combos
        '*******************************************************
        Dim sc As Common_Objects.ListItem, scc As Common_Objects.ListItem
        Dim ip As CheckSetting

        bReadOnly = IsReadOnly

        ' Held True while the controls are filled.
        bIsLoading = True

        Dim tmpDS As New System.Data.DataSet
        Dim i As Integer


        ' Gives 366 choices, the integers 0 to 365 inclusive, which are added to the combo on each
        ' call.
        For i = 0 To 365
            cmbStatementLateDay.Items.Add(i)
        Next


        ' SigCount 0 hides both signer panels, 1 shows only the first, and 2 shows both.
        pnlFirstSigner.Visible = (gCore.CurrentClientFull.SigCount > 0)
        pnlSecondSigner.Visible = (gCore.CurrentClientFull.SigCount = 2)
        ' The combos must be filled before the loops below can match the stored signers against
        ' their items.
        Call LoadSignerCombos(gCore.CurrentClientFull.SigCount)
        If (gCore.CurrentClientFull.SigCount > 0) Then
            If (gCore.CurrentClientFull.FirstSignerID > 0) Then
                For Each sc In cboFirstSigner.Items
                    ' A match needs both the signer ID (Value) and the signer type (Tag), so two
                    ' signers that share an ID but differ in type never match each other. The
                    ' [NONE] entry (0, -1) is never chosen here, because this branch runs only for
                    ' IDs above 0.
                    If sc.Value = gCore.CurrentClientFull.FirstSignerID And CInt(sc.Tag) = gCore.CurrentClientFull.FirstSignerType Then
                        cboFirstSigner.SelectedItem = sc
                        Exit For
                    End If
                Next sc
            End If
            If (gCore.CurrentClientFull.SecondSignerID > 0) Then
                For Each scc In cboSecondSigner.Items
                    If scc.Value = gCore.CurrentClientFull.SecondSignerID And CInt(scc.Tag) = gCore.CurrentClientFull.SecondSignerType Then
                        cboSecondSigner.SelectedItem = scc
                        Exit For
                    End If
                Next scc
            End If
        Else
            ' With no signers configured, the stored signer IDs and types are cleared on the
            ' shared client object itself, not only on the form.
            gCore.CurrentClientFull.FirstSignerID = Nothing
            gCore.CurrentClientFull.FirstSignerType = Nothing
            gCore.CurrentClientFull.SecondSignerID = Nothing
            gCore.CurrentClientFull.SecondSignerType = Nothing
        End If

        With gCore.CurrentClientFull
            pnlAR.Visible = True

            ' Set True again around the identity fields and the permission step.
            bIsLoading = True

            LoadVendors()
            txtClientName.Text = .Name
            txtClientCode.Text = .Code
            txtEIN.Text = .EIN
            txtStateTaxID.Text = .StateTaxID

            chkActive.Checked = .IsActive
            pnlActivation.Visible = Not (.IsActive)
            ' Starts disabled; LoadPermissions enables it only when the user holds a tax-ID role.
            btnEditEIN.Enabled = False
            LoadPermissions()
            ' Puts back the caller's read-only request after LoadPermissions has reset bReadOnly
            ' from the user's roles.
            If IsReadOnly Then bReadOnly = True

            bIsLoading = False

            txtLegalName.Text = .LegalName

            ' A SameAs value other than these three leaves all three address-choice radios in
            ' their design-time state.
            Select Case .SameAs
                Case Client.SameAsTypes.UniqueAddress
                    rUniqueAddress.Checked = True
                Case Client.SameAsTypes.OfficialAddress
                    rOfficialAddress.Checked = True
                Case Client.SameAsTypes.MCAddress
                    rMgmtCoAddress.Checked = True
            End Select

            txtOfficialAddress1.Text = .OfficialAddress1
            txtOfficialAddress2.Text = .OfficialAddress2
            txtOfficialCity.Text = .OfficialCity
            txtOfficialState.Text = .OfficialState
            txtOfficialZip.Text = .OfficialZip
            txtCounty.Text = .OfficialCounty
            txtOfficialCountry.Text = .OfficialCountry
            txtOfficialPhone.Text = .OfficialPhone
            txtOfficialFax.Text = .OfficialFax


            ' A stored closing day of 0 is shown as 31. For example, 0 shows 31 and 15 shows 15.
            nudClientClosingDay.Value = IIf(.ClientClosingDay = 0, 31, .ClientClosingDay)
            ' Months are 1-based and combo indexes are 0-based, so FYStartMonth 1 selects index 0
            ' and 7 selects index 6. A stored 0 gives index -1.
            cboFYStartMonth.SelectedIndex = .FYStartMonth - 1

            CCSettings.SetForceCostCenters(.ClientID, .ForceCostCenters)

            ' Billing fields are filled only for a unique address. Otherwise they keep whatever
            ' they already held.
            If (rUniqueAddress.Checked = True) Then
                'use client address
                txtBillingAddress1.Text = .BillingAddress1
                txtBillingAddress2.Text = .BillingAddress2
                txtBillingCity.Text = .BillingCity
                txtBillingState.Text = .BillingState
                txtBillingZip.Text = .BillingZip
                txtBillingCountry.Text = .BillingCountry
                txtBillingPhone.Text = .BillingPhone
                txtBillingFax.Text = .BillingFax
            End If

            If Not (gCaliberExpress) Then
                Call LoadAPAccounts()
                Call LoadAllAccounts()

                ' Any basis other than Cash selects the Accrual radio.
                If .APBasis = AlmeVo.Enums.AccountingBasis.Cash Then
                    rAPCash.Checked = True
                Else
                    rAPAccrual.Checked = True
                End If

                If .ARBasis = AlmeVo.Enums.AccountingBasis.Cash Then
                    rARCash.Checked = True
                Else
                    rARAccrual.Checked = True
                End If

                ' Reset before the search, so that a previous selection or placeholder text does
                ' not remain when no account matches.
                cboAPAccounts.Enabled = True
                cboAPAccounts.Text = ""

                Dim li As Common_Objects.ListItem
                ' The AP GL account is looked up only under accrual. On cash the combo stays
                ' blank, and ValidateForm does not require an account then.
                If rAPAccrual.Checked Then
                    'select the account from the combo box list of accounts
                    For Each li In cboAPAccounts.Items
                        If (.APGLAccountID = li.Value) Then
                            cboAPAccounts.SelectedItem = li
                            Exit For
                        End If
                    Next li
                End If

                ' LoadAPAccounts leaves the list empty when the query fails or returns no rows.
                ' The combo is then locked and shows a placeholder instead of an account.
                If cboAPAccounts.Items.Count = 0 Then 'there are no accounts in the list
                    cboAPAccounts.Enabled = False
                    cboAPAccounts.Text = "<No AP Account Types Available>"
                End If

                'Next line selects the Operating REGL Account
                For Each li In cboOperatingREGLAccount.Items
                    If (.RetainedEarningsOperatingGLAccountID = li.Value) Then
                        cboOperatingREGLAccount.SelectedItem = li
                        Exit For
                    End If
                Next li
                If cboOperatingREGLAccount.Items.Count = 0 Then
                    cboOperatingREGLAccount.Enabled = False
                    cboOperatingREGLAccount.Text = "<No Account Types Available>"
                End If

                'Next line selects the Reserve REGL Account
                For Each li In cboReserveREGLAccount.Items
                    If (.RetainedEarningsReserveGLAccountID = li.Value) Then
                        cboReserveREGLAccount.SelectedItem = li
                        Exit For
                    End If
                Next li
                If cboReserveREGLAccount.Items.Count = 0 Then
                    cboReserveREGLAccount.Enabled = False
                    cboReserveREGLAccount.Text = "<No Account Types Available>"
                End If

                Call LoadCheckSettings()
                ' CheckSettingID 0 means the master setting is used. Any other ID selects the
                ' matching entry of the combo.
                If (.CheckSettingID = 0) Then
                    rMaster.Checked = True
                Else
                    rSelect.Checked = True
                    ' LoadCheckSettings has already selected the default entry, so if no item has
                    ' this ID, the default stays selected even though rSelect is checked.
                    For Each ip In cboCheckSettings.Items
                        If (.CheckSettingID = ip.CheckSettingID) Then
                            cboCheckSettings.SelectedItem = ip
                            Exit For
                        End If
                    Next ip
                End If

                ' Loads the workflow definition into .PaymentWorkflowDef before its flags are
                ' copied to the checkboxes below.
                .LoadPaymentWorkflowDefinition(0)
                With .PaymentWorkflowDef
                    chkReceived.Checked = .Received
                    chkValidated.Checked = .Validated
                    chkOnHold.Checked = .OnHold
                    chkPostedToGL.Checked = .PostedToGL
                    chkReadyToPay.Checked = .ReadyToPay
                    chkRejected.Checked = .Rejected
                    chkValidatedComp.Checked = .ValidatedComp
                    chkPostToGLComp.Checked = .PostedToGLComp
                    chkAutoPostGL.Checked = .AutoCheckPostToGL
                    chkReadyToPayComp.Checked = .ReadyToPayComp
                    chkAutoCheck.Checked = .AutoCheck

                    chkEnableOverrideManagementSetting.Checked = .APAutomation_EnableOverrideMS
                    chkEnablePostToGL.Checked = .APAutomation_EnablePostToGL
                    ' The three date combos take the stored integers directly as indexes, so each
                    ' stored value must lie within its combo's item range.
                    cboPostToGLDate.SelectedIndex = .APAutomation_PostToGLDate
                    chkEnableAPApproval.Checked = .APAutomation_EnableAPApproval
                    cboAPApprovalDate.SelectedIndex = .APAutomation_APApprovalDate
                    chkEnableManagerApproval.Checked = .APAutomation_EnableManagerApproval
                    cboManagerApprovalDate.SelectedIndex = .APAutomation_ManagerApprovalDate

                    ' Runs only after the override checkbox and date combos hold their loaded
                    ' values.
                    ToogleOverrideManagementSetting()

                End With
            End If
        End With

        ' bReadOnly here holds what LoadPermissions set, or True when the IsReadOnly argument
        ' requested read-only mode.
        If bReadOnly = True Then
            'set form to read only
            Call RecurseReadonlyControlsDX(Me, btnCancel)
            cmnuPhoto.Enabled = False
            btnCancel.Text = "Close"
            btnSave.Visible = False
        End If

        If Not (gUsr.CheckRoleProperty("Change AR Accounting Basis", True)) Then
            rARAccrual.Enabled = False
            rARCash.Enabled = False
        Else
            rARAccrual.Enabled = True
            rARCash.Enabled = True
        End If

        If Not (gUsr.CheckRoleProperty("Change AP Accounting Basis", True)) Then
            rAPAccrual.Enabled = False
            rAPCash.Enabled = False
        Else
            rAPAccrual.Enabled = True
            rAPCash.Enabled = True
        End If

        ' Caliber Express has no accounting tab. In other modes the tab is inserted again at
        ' position 3 if an earlier load removed it.
        If gCaliberExpress Then
            tabMain.TabPages.Remove(tpAccounting)
        Else
            If Not tabMain.TabPages.Contains(tpAccounting) Then
                tabMain.TabPages.Insert(3, tpAccounting)
            End If
        End If

        ' Cleared here after the accounting, read-only and tab steps have finished.
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Resets both mode flags and then derives them from roles. Add/Delete Clients or Manage Client
    ''' Info gives full edit, Edit Clients alone gives edit-only, and none of them gives read-only.
    ''' </summary>
    Private Sub LoadPermissions()
        '*******************************************************
        'Purpose:       sets read only or edit only mode from the user's role properties
        '*******************************************************
        bReadOnly = False
        bEditOnly = False


        ' Manage enables the button with its own caption, while View enables it and renames it
        ' "View". With neither role it stays as LoadForm left it, which is disabled.
        If (gUsr.CheckRoleProperty("Manage Client Tax IDs", True)) Then
            btnEditEIN.Enabled = True
        ElseIf (gUsr.CheckRoleProperty("View Client Tax IDs", True)) Then
            btnEditEIN.Enabled = True
            btnEditEIN.Text = "View"
        End If

        'add/delete client

        If Not (gUsr.CheckRoleProperty("Add/Delete Clients") Or gUsr.CheckRoleProperty("Manage Client Info")) Then
            'if there is only edit ability give them edit only
            If (gUsr.CheckRoleProperty("Edit Clients")) Then
                ' Reached only when the user has neither Add/Delete Clients nor Manage Client
                ' Info.
                bEditOnly = True
            Else
                'there is no ablilty to do anything so gee just let them look at it...
                bReadOnly = True
            End If
        End If

        ' The title is set here on every load and is replaced below in read-only mode.
        Me.Text = "Change Client Info"

        If bReadOnly = True Then
            'set form to read only
            Me.btnSave.Visible = False
            btnCancel.Text = "Close"
            Me.Text = "View Client Info"
            Call SharedObjects.Functions.RecurseReadonlyControls(Me, btnCancel)

            ' Locking the controls can disable the tax-ID button as well, so users with either
            ' tax-ID role get it back in view-only form.
            If (gUsr.CheckRoleProperty("View Client Tax IDs", True) Or gUsr.CheckRoleProperty("Manage Client Tax IDs", True)) Then
                btnEditEIN.Enabled = True
                btnEditEIN.Text = "View"
            End If
        End If

        ' Edit-only locks the controls through the same shared routine with txtClientName as its
        ' second argument, then turns Save and Cancel back on so that changes can still be saved.
        If bEditOnly = True Then
            'set form to read only
            Call SharedObjects.Functions.RecurseReadonlyControls(Me, txtClientName)

            'reset the save button
            Me.btnSave.Enabled = True
            Me.btnCancel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Fills cboCorpAccountingPayee with active vendors only and tries to preselect the corporate
    ''' accounting payee.
    ''' </summary>
    Private Sub LoadVendors()
        '*******************************************************
        'Purpose:       Pulls the active vendors and creates Vendor objects
        '*******************************************************
        Dim mVendor As APClasses.Vendor
        Dim mCurCorpAccountingPayeeId As Integer, KwL As System.Data.DataSet
        Dim errMsg As String = "", keyWordSearchSQL As String = ""
        KwL = New DataSet

        'pull all vendors at AP select form 
        keyWordSearchSQL = "EXEC [LoadVendors]"
        ' On a failed query or a missing "V" table, the payee combo stays unfilled and
        ' mCurCorpAccountingPayee is not touched.
        If Not DT.SelectFill(keyWordSearchSQL, "V", KwL, errMsg) OrElse KwL.Tables("V") Is Nothing Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        For Each r As DataRow In KwL.Tables("V").Rows
            mVendor = New APClasses.Vendor(r, DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            ' Inactive vendors are built but never added, so they cannot be selected or matched as
            ' the payee.
            If mVendor.IsActive = True Then
                cboCorpAccountingPayee.Items.Add(mVendor)
            End If
        Next

        ' Starts with no selection, which is the state kept when no payee matches.
        cboCorpAccountingPayee.SelectedIndex = -1
        ' The first active vendor is used only to look up the corporate accounting payee ID. With
        ' no active vendor, no lookup happens and mCurCorpAccountingPayee is left
        ' unchanged.
        If cboCorpAccountingPayee.Items.Count > 0 Then
            mVendor = cboCorpAccountingPayee.Items.Item(0)
        Else
            mVendor = Nothing
        End If

        If mVendor IsNot Nothing Then
            mCurCorpAccountingPayeeId = mVendor.GetCorporateAccountingPayeeId
            ' A positive ID with no matching active vendor leaves both the field and the selection
            ' unchanged.
            If mCurCorpAccountingPayeeId > 0 Then
                For Each mVendor In cboCorpAccountingPayee.Items
                    If mVendor.VendorID = mCurCorpAccountingPayeeId Then
                        Me.mCurCorpAccountingPayee = mVendor
                        cboCorpAccountingPayee.SelectedItem = mVendor
                        Exit For
                    End If
                Next
            Else
                ' A zero or negative payee ID stores a new Vendor object made with the same
                ' connection settings.
                mCurCorpAccountingPayee = New APClasses.Vendor(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
            End If
        End If

    End Sub

    ''' <summary>
    ''' A count of 0 leaves both signer combos completely untouched, without clearing them.
    ''' </summary>
    Private Sub LoadSignerCombos(ByVal count As Integer)
        '*******************************************************
        'Purpose:       fills the signer combos based on the count of AutoPay or Paper Checks turned on.
        'Parameters:    Count of checks turned on
        '*******************************************************
        Dim errMsg As String = ""
        If (count > 0) Then
            Dim LS As System.Data.DataSet
            Dim sql As String

            LS = New System.Data.DataSet
            sql = ""

            'Get list of signers
            cboFirstSigner.Items.Clear()
            cboSecondSigner.Items.Clear()

            ' Each combo gets its own [NONE] entry, with Value 0 and Tag -1. The query rows follow
            ' it, so [NONE] is always first.
            Dim listItem As New ListItem("[NONE]", 0)
            listItem.Tag = -1
            cboFirstSigner.Items.Add(listItem)

            listItem = New ListItem("[NONE]", 0)
            listItem.Tag = -1
            cboSecondSigner.Items.Add(listItem)

            Dim strSigner As String
            ' If the query fails or returns no "LS" table, only the [NONE] entries remain and no
            ' message is shown.
            sql = "EXEC LoadSigners " & xNullFunctions.iNull(gCore.CurrentClientFull.ClientID, 1, True)
            If (DT.SelectFill(sql, "LS", LS, errMsg)) Then
                If (Not LS.Tables("LS") Is Nothing) Then

                    For Each dr As DataRow In LS.Tables("LS").Rows
                        ' Rows with SignerType 1 get " (Client Contact)" appended to the signer
                        ' name. Other types show the plain name.
                        strSigner = xNullFunctions.sNull(dr("Signer"), 0, True) & IIf(xNullFunctions.iNull(dr("SignerType"), 0, True) = 1, " (Client Contact)", "")
                        listItem = New ListItem(strSigner, xNullFunctions.iNull(dr("SignerID"), 0, True))
                        listItem.Tag = xNullFunctions.iNull(dr("SignerType"), 0, True)
                        ' The same ListItem object is added to both combos. Tag carries the signer
                        ' type that LoadForm compares together with Value.
                        cboFirstSigner.Items.Add(listItem)
                        cboSecondSigner.Items.Add(listItem)
                    Next

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Rows become ListItems whose Value is AccountID, which LoadForm matches against
    ''' APGLAccountID.
    ''' </summary>
    Private Sub LoadAPAccounts()
        '*******************************************************
        'Purpose:       Fills the Accounts Payable GL account combo
        '*******************************************************
        Dim tmpDS As New System.Data.DataSet
        Dim errMsg As String = ""
        Dim sql As String = ""
        'general default Acounting tab - Accounting Integration portion
        cboAPAccounts.Items.Clear()

        sql = "EXEC LoadAPAccounts " & xNullFunctions.iNull(gCore.CurrentClientFull.ClientID, 1, True)
        ' On failure the message is shown and the combo stays empty, which LoadForm then turns
        ' into the disabled placeholder state.
        If Not DT.SelectFill(sql, "A", tmpDS, errMsg) OrElse tmpDS.Tables("A") Is Nothing Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        For Each r As DataRow In tmpDS.Tables("A").Rows
            Dim li As New ListItem(xNullFunctions.sNull(r("DisplayName"), 0, True), xNullFunctions.iNull(r("AccountID"), 0, True))
            cboAPAccounts.Items.Add(li)
        Next
    End Sub

    ''' <summary>
    ''' Unlike the AP combo, both REGL combos always get a [NONE] entry with Value 0. A stored ID of
    ''' 0 therefore selects [NONE] in LoadForm.
    ''' </summary>
    Private Sub LoadAllAccounts()
        '*******************************************************
        'Purpose:       1. Fills the REGL account for Operating
        '               2. Fills the REGL account for Reserve
        'Modification history:
        '
        '   Date        Reason
        '   03/22/10    Needed to add [NONE] option to combos
        '*******************************************************
        Dim tmpDS As New System.Data.DataSet
        Dim errMsg As String = ""
        Dim sql As String = ""
        'general default Acounting tab - Accounting Integration portion
        cboOperatingREGLAccount.Items.Clear()
        cboReserveREGLAccount.Items.Clear()

        sql = "EXEC LoadAllAccounts " & xNullFunctions.iNull(gCore.CurrentClientFull.ClientID, 1, True)
        ' The query result is checked only after the [NONE] entries are added, so a failed load
        ' still leaves them in place.
        Dim loaded As Boolean = DT.SelectFill(sql, "A", tmpDS, errMsg) AndAlso tmpDS.Tables("A") IsNot Nothing

        'Add [NONE] listItem to each combobox
        cboOperatingREGLAccount.Items.Add(New ListItem("[NONE]", 0))
        cboReserveREGLAccount.Items.Add(New ListItem("[NONE]", 0))

        If Not loaded Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Each account ListItem object is shared by both combos, in the same order.
        For Each r As DataRow In tmpDS.Tables("A").Rows
            Dim li As New ListItem(xNullFunctions.sNull(r("DisplayName"), 0, True), xNullFunctions.iNull(r("AccountID"), 0, True))
            cboOperatingREGLAccount.Items.Add(li)
            cboReserveREGLAccount.Items.Add(li)
        Next
    End Sub

    ''' <summary>
    ''' Fills the combo with CheckSetting objects and selects a default, which LoadForm's match can
    ''' replace later.
    ''' </summary>
    Private Sub LoadCheckSettings()
        '*******************************************************
        'Purpose:       Fills the check settings combo and selects the default
        '*******************************************************
        Dim CS As System.Data.DataSet, note As CheckSetting = Nothing
        Dim errMsg As String = "", castRow As CheckSetting
        Dim sql As String = ""

        CS = New System.Data.DataSet

        cboCheckSettings.Items.Clear()

        sql = "EXEC LoadCheckSettings"
        If Not DT.SelectFill(sql, "CS", CS, errMsg) OrElse CS.Tables("CS") Is Nothing Then
            MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        For Each r As DataRow In CS.Tables("CS").Rows
            castRow = New CheckSetting(r, DT)

            cboCheckSettings.Items.Add(castRow)
            ' If several rows are flagged default, the last one wins, because note is overwritten
            ' each time.
            If (castRow.IsDefault = True) Then
                note = castRow
            End If
        Next

        ' With no default row, the first item is selected. With no rows at all, nothing is
        ' selected.
        If (note Is Nothing) Then
            If (cboCheckSettings.Items.Count > 0) Then
                'set it to the default notification
                cboCheckSettings.SelectedIndex = 0
            End If
        Else
            cboCheckSettings.SelectedItem = note
        End If
    End Sub

    ''' <summary>
    ''' In Caliber Express mode no check is made and True is returned at once.
    ''' </summary>
    Private Function ValidateForm(ByRef erMsg As String) As Boolean
        '*******************************************************
        'Purpose:       Verify all required data is present, as well as compare select current entries
        '               against those which are stored, to verify updates.
        'Parameters:    erMsg
        'Returns:       True if the form can be saved
        'Modification history:
        '
        ' Date      Reason
        ' 4/27/06   determine if accounting basis is changing
        '*******************************************************
        Dim workflowCheck As Boolean = False

        If Not gCaliberExpress Then
            ' Under accrual an AP account must be chosen. A SelectedItem that is Nothing or a
            ' String is rejected the same way.
            If (rAPAccrual.Checked) Then
                'if cboAPAccounts does not have an item selected 
                If (cboAPAccounts.SelectedItem Is Nothing) Then
                    erMsg = "You cannot set this client to AP Accrual without selecting an Account Payable GL Account."
                    Return False
                ElseIf TypeOf cboAPAccounts.SelectedItem Is String Then
                    erMsg = "You cannot set this client to AP Accrual without selecting an Account Payable GL Account."
                    Return False
                End If
            End If

            ' determine if user is changing Client's accounting basis. ~~ 4/25/06
            If (rAPAccrual.Checked AndAlso gCore.CurrentClientFull.APBasis <> AlmeVo.Enums.AccountingBasis.Accrual) OrElse
                (rAPCash.Checked AndAlso gCore.CurrentClientFull.APBasis <> AlmeVo.Enums.AccountingBasis.Cash) OrElse
                    (rARAccrual.Checked AndAlso gCore.CurrentClientFull.ARBasis <> AlmeVo.Enums.AccountingBasis.Accrual) OrElse
                        (rARCash.Checked AndAlso gCore.CurrentClientFull.ARBasis <> AlmeVo.Enums.AccountingBasis.Cash) Then

                ' Inform User of the impact that changing the accounting basis WILL have on 
                ' past transactions because some JEs may be necessary. ~~ 4/25/06
                If MsgBox("Please note that changing the accounting basis will affect all transactions going forward." & vbCrLf &
                          "Those past transactions may need additional GL entries to accomodate this change." & vbCrLf &
                          "Do you wish to continue with this change?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName) = MsgBoxResult.No Then
                    ' The basis-change prompt appears only when a checked radio differs from the
                    ' stored basis. Answering No returns False without setting erMsg.
                    Return False
                End If
            End If

            ' Each "Comp" option needs at least one earlier workflow step checked.
            ' Validated-complete needs Received.
            If (chkValidatedComp.Checked AndAlso chkReceived.Checked = False) Then
                workflowCheck = True
            End If

            ' Posted-to-GL-complete needs Validated or Received.
            If (chkPostToGLComp.Checked AndAlso chkValidated.Checked = False AndAlso chkReceived.Checked = False) Then
                workflowCheck = True
            End If

            ' Ready-to-pay-complete needs any one of PostedToGL, Validated or Received. For
            ' example, with only Validated checked it passes, and with none of the three checked
            ' it fails.
            If (chkReadyToPayComp.Checked AndAlso chkPostedToGL.Checked = False AndAlso chkValidated.Checked = False AndAlso chkReceived.Checked = False) Then
                workflowCheck = True
            End If

            ' Moves the user to the workflow tab so that the offending checkboxes are in view when
            ' the message is shown.
            If (workflowCheck) Then
                erMsg = "The specified A/P workflow settings require that a workflow action not be taken until a previous action is completed, but no prior action has been selected."
                Me.tabMain.SelectedTabPage = tpWorkflow
                Me.tpWorkflow.Focus()
                Return False
            End If
        End If

        ' Reached only when every check has passed or the form is in Caliber Express mode.
        Return True
    End Function

End Class
