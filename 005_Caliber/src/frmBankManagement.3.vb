' Maintains a bank record on this form: it fills the lookup combos, copies the bank picked in the
' grid into the edit controls, and tracks whether the user has unsaved edits. A grid selection
' runs CheckForChanges, then ClearForm, then LoadThisBank with bIsLoading raised, so filling
' controls is not counted as an edit. A single shared change handler moves mState from Undefined
' to AlteredObject and enables Save. The fields mCurBank, mSelRow, mState, bIsLoading and bCancel
' are shared across these methods, and btnSave either ends the dialog in select mode or calls
' Save.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports AlmeVo
Imports SharedObjects

Partial Public Class frmBankManagement
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills cmbCoupon from the LoadCouponSettings result. Each item's Tag carries the IsDefault
    ''' flag, and if several rows are flagged, the last one read is the one selected.
    ''' </summary>
    Private Sub LoadCoupons()
        Dim ds As DataSet = New DataSet
        Dim msg As String = ""

        Dim ss As String = ""
        ss = "EXEC LoadCouponSettings"

        ' On failure the message is shown and the method exits before Clear, so any items already
        ' in the combo are kept.
        If Globals.DT.SelectFill(ss, "CS", ds, msg) = False Then
            MsgBox(msg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        cmbCoupon.Items.Clear()
        Dim defaultCouponSetting As ComboObj = Nothing
        For Each dr As DataRow In ds.Tables("CS").Rows
            Dim co As ComboObj = New ComboObj(xNullFunctions.iNull(dr("CouponSettingID")), xNullFunctions.sNull(dr("Name")), xNullFunctions.bNull(dr("IsDefault")))
            cmbCoupon.Items.Add(co)

            If CBool(co.Tag) = True Then
                defaultCouponSetting = co
            End If
        Next

        If defaultCouponSetting IsNot Nothing Then cmbCoupon.SelectedItem = defaultCouponSetting
    End Sub
    ''' <summary>
    ''' Builds the partner list, always starting with an ID 0 "None" entry. Rows whose Visibility is
    ''' null or exactly "PUBLIC" are added and any other value is skipped. If the procedure fails,
    ''' msg is ignored and only "None" is returned.
    ''' </summary>
    Private Function LoadIntegrationPartners() As List(Of ComboObj)
        Dim msg As String = ""
        Dim ds As DataSet = New DataSet
        Dim res As New List(Of ComboObj)

        res.Add(New ComboObj(0, "None"))
        If Globals.DT.ExecuteSPFill("[LoadIntegrationPartners]", "IP", ds, msg) = True Then
            For Each dr As DataRow In ds.Tables("IP").Rows
                If IsDBNull(dr.Item("Visibility")) = True Then
                    res.Add(New ComboObj(dr("IntegrationPartnerID"), xNullFunctions.sNull(dr("CompanyName"))))

                ElseIf dr.Item("Visibility").ToString = "PUBLIC" Then
                    res.Add(New ComboObj(dr("IntegrationPartnerID"), xNullFunctions.sNull(dr("CompanyName"))))
                End If

            Next
        End If

        Return res
    End Function
    ''' <summary>
    ''' Banking formats are a fixed list keyed by ID. Because Sorted reorders the items, other code
    ''' finds an entry by its ID rather than by its index.
    ''' </summary>
    Private Sub LoadBankingFormats()
        cmbBankingFormats.Items.Add(New ComboObj(0, "United States"))
        cmbBankingFormats.Items.Add(New ComboObj(1, "Canada"))
        cmbBankingFormats.Items.Add(New ComboObj(2, "Austrailia"))
        cmbBankingFormats.Items.Add(New ComboObj(999, "Other International"))

        cmbBankingFormats.Sorted = True
    End Sub

    ''' <summary>
    ''' Pending edits are offered for saving first, and Cancel aborts. ClearForm nulls mCurBank and
    ''' disables the panel, so the new Bank object and re-enabling must come after it. NewObject is
    ''' not overwritten by the change handler, which only acts in the Undefined state.
    ''' </summary>
    Private Sub tsbNew_ItemClick(sender As Object, e As ItemClickEventArgs) Handles tsbNew.ItemClick
        If CheckForChanges() = False Then Exit Sub
        ClearForm()
        pnlMain.Enabled = True
        txtName.Focus()
        btnSave.Text = " Save"
        btnSave.ImageIndex = 0
        btnSave.Enabled = True
        mState = Enums.ObjectStates.NewObject
        mCurBank = New Common_Objects.Bank
    End Sub
    ''' <summary>
    ''' Resets every control with bIsLoading raised, so the change handler ignores the resets. The
    ''' previous flag value is restored at the end, which keeps a caller that is already loading
    ''' (dgMain_SelectionChanged) in loading mode.
    ''' </summary>
    Private Sub ClearForm()
        Dim bOldLoad As Boolean = bIsLoading

        bIsLoading = True
        txtName.Text = ""
        txtBranch.Text = ""
        txtAddress1.Text = ""
        txtAddress2.Text = ""
        txtCity.Text = ""
        txtState.Text = ""
        txtZip.Text = ""
        txtCountry.Text = ""

        txtCheckingRoutingNumber.Text = ""
        txtDepositRoutingNumber.Text = ""
        txtBranchID.Text = ""
        txtFractional.Text = ""

        txtContact.Text = ""
        txtOfficePhone.Text = ""
        txtMobilePhone.Text = ""
        txtFax.Text = ""

        txtRemitAddr1.Text = ""
        txtRemitAddr2.Text = ""
        txtRemitCity.Text = ""
        txtRemitCountry.Text = ""
        txtRemitState.Text = ""
        txtRemitZip.Text = ""

        txtMgmtCoID.Text = ""

        ' The current bank is dropped here, so callers assign mCurBank only after calling
        ' ClearForm.
        mCurBank = Nothing
        pnlMain.Enabled = False

        chkRemoveTAcctExtension.Checked = False
        chkNoPositivePay.Checked = False
        chkUnbalanced.Checked = False
        chkAlternate.Checked = False
        txtAlternateRtNumber.Text = ""
        chkUseNachaWebHeader.Checked = False
        chkCheckAltIntegration.Checked = False

        cmbCoupon.SelectedIndex = -1
        cmbACHICDCodes.SelectedIndex = -1
        cmbLockbox.SelectedIndex = -1
        cmbPositivePayOutput.SelectedIndex = -1
        ' Scan line is reset to its first item, unlike the other combos, which are left with
        ' nothing selected.
        cmbScanLine.SelectedIndex = 0
        cboAdvancedIntegration.SelectedIndex = -1

        For Each cbo As ComboObj In Me.cmbBankingFormats.Items
            If cbo.ID = 0 Then
                cmbBankingFormats.SelectedItem = cbo
                Exit For
            End If
        Next
        bIsLoading = bOldLoad
    End Sub
    ''' <summary>
    ''' Copies mCurBank into the controls and does nothing when no bank is set. The combos must
    ''' already be filled, because selections are found by matching item IDs.
    ''' </summary>
    Private Sub LoadThisBank()
        If mCurBank Is Nothing Then Exit Sub
        Dim bk As Common_Objects.Bank = mCurBank

        txtName.Text = bk.Name
        txtBranch.Text = bk.Branch
        txtAddress1.Text = bk.Address1
        txtAddress2.Text = bk.Address2
        txtCity.Text = bk.City
        txtState.Text = bk.State
        txtZip.Text = bk.Zip
        txtCountry.Text = bk.Country

        txtCheckingRoutingNumber.Text = bk.CheckRoutingNumber
        txtDepositRoutingNumber.Text = bk.DepositRoutingNumber
        txtBranchID.Text = bk.CheckBranchIdentifier
        txtFractional.Text = bk.CheckFractional

        txtContact.Text = bk.Contact
        txtOfficePhone.Text = bk.Office
        txtMobilePhone.Text = bk.Mobile
        txtFax.Text = bk.Fax

        txtRemitAddr1.Text = bk.RemitAddress1
        txtRemitAddr2.Text = bk.RemitAddress2
        txtRemitCity.Text = bk.RemitCity
        txtRemitState.Text = bk.RemitState
        txtRemitZip.Text = bk.RemitZip
        txtRemitCountry.Text = bk.RemitCountry

        txtMgmtCoID.Text = bk.MgmtCoID

        ' A positive CouponSettingID selects the matching item and leaves the combo blank if none
        ' matches. Zero or a negative ID falls back to the item tagged as default.
        cmbCoupon.SelectedIndex = -1

        If bk.CouponSettingID > 0 Then
            For Each cs As ComboObj In cmbCoupon.Items
                If cs.ID = bk.CouponSettingID Then
                    cmbCoupon.SelectedItem = cs
                    Exit For
                End If
            Next
        Else
            For Each cs As ComboObj In cmbCoupon.Items
                If cs.Tag = True Then
                    cmbCoupon.SelectedItem = cs
                    Exit For
                End If
            Next
        End If

        ' Custom_File entries share one ID and are told apart by Tag. So when the bank has a
        ' nonzero CustomFileID, the Tag must also equal it. If nothing matches, the first item is
        ' used.
        For Each lb As ComboObj In cmbLockbox.Items
            If lb.ID = bk.LockboxType Then
                If bk.LockboxType = Enums.LockboxOutputTypes.Custom_File And bk.CustomFileID <> 0 Then
                    If lb.Tag = bk.CustomFileID Then
                        cmbLockbox.SelectedItem = lb
                        Exit For
                    End If
                Else
                    cmbLockbox.SelectedItem = lb
                    Exit For
                End If
            End If
        Next
        If cmbLockbox.SelectedItem Is Nothing Then cmbLockbox.SelectedIndex = 0

        ' This and the following two combos are matched on ID alone and fall back to index 0 when
        ' no item matches.
        For Each lb As ComboObj In cmbPositivePayOutput.Items
            If lb.ID = bk.PositivePayOutputType1 Then
                cmbPositivePayOutput.SelectedItem = lb
                Exit For
            End If
        Next
        If cmbPositivePayOutput.SelectedItem Is Nothing Then cmbPositivePayOutput.SelectedIndex = 0

        For Each lb As ComboObj In cmbScanLine.Items
            If lb.ID = bk.ScanLineType Then
                cmbScanLine.SelectedItem = lb
                Exit For
            End If
        Next
        If cmbScanLine.SelectedItem Is Nothing Then cmbScanLine.SelectedIndex = 0

        For Each lb As ComboObj In cmbACHICDCodes.Items
            If lb.ID = bk.ACHCompanyIDType Then
                cmbACHICDCodes.SelectedItem = lb
                Exit For
            End If
        Next
        If cmbACHICDCodes.SelectedItem Is Nothing Then cmbACHICDCodes.SelectedIndex = 0

        ' The stored value is used directly as a list index after Math.Abs, so for example -1 and
        ' 1 both select index 1. NoPositivePay shows as checked only when AdvancedIntegration is
        ' exactly 1.
        cboAdvancedIntegration.SelectedIndex = Math.Abs(bk.AdvancedIntegration)
        chkNoPositivePay.Checked = bk.AdvancedIntegration = 1 And bk.NoPositivePay

        chkRemoveTAcctExtension.Checked = bk.RemoveTAcctExtensionFromCoupons
        chkUnbalanced.Checked = bk.UnbalancedACH

        ' The alternate checkbox is derived from whether an alternate routing number is present.
        If bk.AlternateDestinationRoutingNumber <> "" Then
            chkAlternate.Checked = True
            txtAlternateRtNumber.Text = bk.AlternateDestinationRoutingNumber
        Else
            chkAlternate.Checked = False
            txtAlternateRtNumber.Text = ""
        End If

        ' If BankFormatID matches no item, the ID 0 selection made by ClearForm stays.
        For Each bf As ComboObj In cmbBankingFormats.Items
            If bf.ID = mCurBank.BankFormatID Then
                cmbBankingFormats.SelectedItem = bf
                Exit For
            End If
        Next

        ' For V2 banks the index chosen above is replaced by the item whose ID is -1, found by
        ' searching because its position is not fixed. If no such item exists, the earlier index
        ' stays.
        If bk.IsBankIntegrationV2 Then
            Dim cboItem As Object = cboAdvancedIntegration.Items.FirstOrDefault(Function(x) TryCast(x, ComboObj).ID = -1)

            If cboItem IsNot Nothing Then
                Dim index As Integer = cboAdvancedIntegration.Items.IndexOf(cboItem)
                cboAdvancedIntegration.SelectedIndex = index
            End If
        End If

        chkUseNachaWebHeader.Checked = bk.UseNachaWebHeader
        chkCheckAltIntegration.Checked = bk.UseCheckaltIntegration

    End Sub

    ''' <summary>
    ''' Shared handler for every editable control. It ignores changes while loading, and it only
    ''' acts in the Undefined state, so a NewObject stays NewObject while the user types.
    ''' </summary>
    Private Sub txtName_TextChanged(sender As Object, e As System.EventArgs) Handles txtName.TextChanged, chkNoPositivePay.CheckedChanged, txtState.TextChanged, txtFractional.TextChanged, txtFax.TextChanged, txtZip.TextChanged, chkUseNachaWebHeader.CheckedChanged, chkUnbalanced.CheckedChanged, chkCheckAltIntegration.CheckedChanged, chkRemoveTAcctExtension.CheckedChanged, txtRemitZip.TextChanged, txtRemitState.TextChanged, txtRemitCountry.TextChanged, txtRemitCity.TextChanged, txtRemitAddr2.TextChanged, txtRemitAddr1.TextChanged, txtOfficePhone.TextChanged, txtMobilePhone.TextChanged, txtMgmtCoID.TextChanged, txtContact.TextChanged, txtCountry.TextChanged, txtCity.TextChanged, txtCheckingRoutingNumber.TextChanged, txtBranchID.TextChanged, txtBranch.TextChanged, txtAlternateRtNumber.TextChanged, txtAddress2.TextChanged, txtAddress1.TextChanged, txtDepositRoutingNumber.TextChanged, cmbCoupon.SelectedIndexChanged, cmbLockbox.SelectedIndexChanged, cmbPositivePayOutput.SelectedIndexChanged, cmbScanLine.SelectedIndexChanged, cmbACHICDCodes.SelectedIndexChanged, cboAdvancedIntegration.SelectedIndexChanged, cmbBankingFormats.SelectedIndexChanged
        If bIsLoading = False And mState = Enums.ObjectStates.Undefined Then
            mState = Enums.ObjectStates.AlteredObject
            btnSave.Enabled = True
            btnSave.Text = " Save"
            btnSave.ImageIndex = 0
            btnCancel.Text = " Cancel"
        End If
    End Sub
    ''' <summary>
    ''' The Cancel branch of CheckForChanges reselects the old row, which raises this event again.
    ''' The bCancel flag makes that nested call return at once.
    ''' </summary>
    Private Sub dgMain_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgMain.SelectionChanged
        If bCancel = True Then Exit Sub

        tsbDelete.Enabled = dgMain.SelectedRows.Count > 0
        btnSave.Enabled = dgMain.SelectedRows.Count > 0

        If CheckForChanges() = False Then Exit Sub

        If dgMain.SelectedRows.Count > 0 Then
            ' Kept true through ClearForm, which restores it to true, and through LoadThisBank; it
            ' is lowered only once the controls are filled.
            bIsLoading = True

            ClearForm()
            mSelRow = dgMain.SelectedRows(0)
            ' Each grid row's Tag must hold a Bank, otherwise the CType conversion throws.
            mCurBank = CType(mSelRow.Tag, Common_Objects.Bank)

            LoadThisBank()

            ' In select mode the button becomes Select, which btnSave_Click turns into
            ' DialogResult.OK instead of a save.
            If mSelectMode = True Then
                btnSave.Text = " Select"
                btnSave.ImageIndex = 4
                btnSave.Enabled = True
            Else
                btnSave.Text = " Save"
                btnSave.ImageIndex = 0
                btnSave.Enabled = False
            End If

            bIsLoading = False
            pnlMain.Enabled = True
        Else
            mSelRow = Nothing
            mCurBank = Nothing
        End If

        ' Any selection change that gets past CheckForChanges, including one that leaves no row
        ' selected, returns the form to the unedited state.
        mState = Enums.ObjectStates.Undefined
    End Sub
    ''' <summary>
    ''' Returns False only when the user picks Cancel. Yes runs the save button's click and then
    ''' continues whatever its outcome, and No discards the edits. Without pending edits it returns
    ''' True without asking.
    ''' </summary>
    Private Function CheckForChanges() As Boolean
        If mState = Enums.ObjectStates.NewObject Or mState = Enums.ObjectStates.AlteredObject Then
            Select Case MsgBox("Do you want to save your changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save Changes")
                Case MsgBoxResult.No

                Case MsgBoxResult.Yes
                    btnSave.PerformClick()

                Case MsgBoxResult.Cancel
                    bCancel = True
                    ' Moves the grid back to the row being edited by selecting its first cell.
                    If mSelRow IsNot Nothing Then mSelRow.Cells(0).Selected = True
                    bCancel = False

                    Return False
            End Select
        End If

        Return True
    End Function
    ''' <summary>
    ''' Chooses the action from the caption text, so the strings, including their leading space,
    ''' must match the captions set elsewhere on this form.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As System.EventArgs) Handles btnSave.Click
        If btnSave.Text = " Select" Then
            Me.DialogResult = DialogResult.OK
        Else
            Save()
        End If
    End Sub

End Class
