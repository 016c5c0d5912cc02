' Hosts a vendor editor. LoadForm sets up the screen once, loading the lookups and applying
' role-based visibility and enablement, and LoadThisVendor copies an APClasses.Vendor into the
' controls. LoadThisVendor calls LoadForm the first time it runs, so callers need only call
' LoadThisVendor. While a vendor loads, bIsLoading stays True. On both exit paths it ends False
' with State back at VIEW_STATE, either directly or through the recursive call with Nothing. Open
' invoices on the vendor set bPreventInfoUpdate, and administrators can lift it through a stored
' setting.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports APClasses.Vendor
Imports APInvoiceEntry
Imports APVendorManagement.frmVendorMgmt
Imports Caliber.BankingIntegration.BillPay
Imports CaliberDocuments
Imports CommonObjects
Imports CommonObjects.Paths
Imports ControlsLib
Imports DataCore
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTreeList.Nodes
Imports Integrations.Caliber.BillPay
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Partial Public Class ucVendorInfo
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Declared WithEvents so handler methods can bind to these objects' events through Handles
    ''' clauses.
    ''' </summary>
    Private WithEvents bwViewCheck As BackgroundWorker
    Private WithEvents fStatus As Common_Objects.frmStatus
    Private WithEvents talbero As QUAVENO.Integration

    Public Has1099Invested As Boolean

    Dim mGroupID As Integer = 0
    Public Property GroupID As Integer
        Get
            Return Me.mGroupID
        End Get
        Set(ByVal value As Integer)
            Me.mGroupID = value
        End Set
    End Property

    ''' <summary>
    ''' Backed by bTrackInsurance, which LoadForm reads to show or hide the insurance-exempt bar
    ''' items. It must be set before LoadForm runs, because later changes are not applied until
    ''' LoadForm runs again.
    ''' </summary>
    Public Property TrackInsurance As Boolean
        Get
            Return Me.bTrackInsurance
        End Get
        Set(ByVal value As Boolean)
            Me.bTrackInsurance = value
        End Set
    End Property

#Region "Variables"

    ''' <summary>
    ''' Starts in VIEW_STATE, and LoadThisVendor sets it back to VIEW_STATE every time it reaches
    ''' its end.
    ''' </summary>
    Friend State As AlmeVo.Enums.FormStates = Enums.FormStates.VIEW_STATE
    ''' <summary>
    ''' Starts True and is cleared only at the end of LoadThisVendor, so it reads as loading until
    ''' the first vendor load finishes.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private bNeedsReload As Boolean = False
    Private bShowGroups As Boolean = False
    Private bIsPainting As Boolean = False
    ''' <summary>
    ''' Set only as the last step of LoadForm. If LoadForm throws before then, the flag stays False
    ''' and the next LoadThisVendor call runs LoadForm again.
    ''' </summary>
    Private bFormLoaded As Boolean = False
    Private mMngmtCOAllowedAPAccounts As Integer = 0

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Removes the two EventFactory.Factory handlers, so the shared factory no longer holds
    ''' delegates that point at this disposed control.
    ''' </summary>
    Private Sub ucVendorInfo_Disposed(sender As Object, e As EventArgs)
        RemoveHandler EventFactory.Factory.InvoiceSaved, AddressOf fInv_InvoiceSaved
        RemoveHandler EventFactory.Factory.ViewVendorClicked, AddressOf fInv_ViewVendor
    End Sub

    Public Sub LoadForm()

        ' Resets the invoice date range to its default each time LoadForm runs, including on a
        ' repeated call.
        Me.cboInvoiceDateRange.EditValue = "Past 3 months"

        'Load Assignments TreeList
        Me.LoadAssignmentTreeView(Nothing)

        'Load Activity Types
        Me.LoadActivityTypes()

        'Load Combo Boxes
        Me.LoadCombos()

        'Load Star Rating Config
        Me.LoadStarConfig()

        ' Both insurance-exempt items follow bTrackInsurance as it stands now, shown with Always
        ' or hidden with Never.
        tsbInsuranceExempt.Visibility = If(Me.bTrackInsurance, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)
        tsbInsuranceExemptText.Visibility = If(Me.bTrackInsurance, DevExpress.XtraBars.BarItemVisibility.Always, DevExpress.XtraBars.BarItemVisibility.Never)

        'Set as ReadOnly - if Read-Only Permission
        If gUsr.CheckRoleProperty("Manage Vendors") = False Then
            SetAsReadOnly()
            Me.bReadOnly = True
        End If

        ' Both 1099 item buttons start disabled on every LoadForm.
        Me.tsbEdit1099Item.Enabled = False
        Me.tsbDelete1099Item.Enabled = False

        'Disable some settings if Caliber Express
        If Globals.gCaliberExpress Then
            ' In the reduced mode chosen by the global flag, the 1099 and invoice tabs are removed
            ' along with the payment-terms, credit-limit, payment-type and check-name controls and
            ' their labels.
            Me.tabMain.TabPages.Remove(Me.tp1099Info)
            Me.tabMain.TabPages.Remove(Me.tpInvoices)

            Me.Label24.Visible = False
            Me.cboPaymentTerms.Visible = False
            Me.Label25.Visible = False
            Me.txtCreditLimit.Visible = False
            Me.Label33.Visible = False
            Me.clstPaymentTypes.Visible = False
            Me.Label26.Visible = False
            Me.txtCheckDisplayName.Visible = False

        Else

            ' The Contains checks keep a repeated LoadForm from adding the pages twice. If both
            ' pages are missing, the 1099 page goes in at index 11 first, and inserting invoices
            ' at index 7 then pushes it to index 12.
            If Not Me.tabMain.TabPages.Contains(Me.tp1099Info) Then
                Me.tabMain.TabPages.Insert(11, Me.tp1099Info)
            End If

            If Not Me.tabMain.TabPages.Contains(Me.tpInvoices) Then
                Me.tabMain.TabPages.Insert(7, Me.tpInvoices)
            End If

            Me.Label24.Visible = True
            Me.cboPaymentTerms.Visible = True
            Me.Label25.Visible = True
            Me.txtCreditLimit.Visible = True
            Me.Label33.Visible = True
            Me.clstPaymentTypes.Visible = True
            Me.Label26.Visible = True
            Me.txtCheckDisplayName.Visible = True

        End If

        ' Administrators get every tax-ID button and ACH field enabled, with account and routing
        ' numbers unmasked. The Else branch rebuilds these rights from the finer-grained roles.
        If gUsr.CheckRoleProperty("Administrator", True) = True Then
            Me.btnEditEIN.Enabled = True
            Me.btnStateTaxID.Enabled = True
            Me.btnEditSSN.Enabled = True
            Me.txtACHAccountingNumber.Enabled = True
            Me.txtACHBankName.Enabled = True
            Me.txtACHRoutingNumber.Enabled = True
            Me.txtACHAccountingNumber.Properties.UseSystemPasswordChar = False
            Me.txtACHRoutingNumber.Properties.UseSystemPasswordChar = False
            Me.chkACHActive.Enabled = True
        Else
            Me.btnEditEIN.Enabled = False
            Me.btnStateTaxID.Enabled = False
            Me.btnEditSSN.Enabled = False
            ' "Manage Vendor Tax IDs" enables the three buttons as they are. "View Vendor Tax IDs"
            ' also enables them but relabels them "View". With neither role, the buttons stay
            ' disabled.
            If gUsr.CheckRoleProperty("Manage Vendor Tax IDs", True) = True Then
                Me.btnEditEIN.Enabled = True
                Me.btnStateTaxID.Enabled = True
                Me.btnEditSSN.Enabled = True
            ElseIf gUsr.CheckRoleProperty("View Vendor Tax IDs", True) = True Then
                Me.btnEditEIN.Enabled = True
                Me.btnStateTaxID.Enabled = True
                Me.btnEditSSN.Enabled = True
                Me.btnEditEIN.Text = "View"
                Me.btnStateTaxID.Text = "View"
                Me.btnEditSSN.Text = "View"
            End If

            Me.txtACHAccountingNumber.Enabled = False
            Me.txtACHBankName.Enabled = False
            Me.txtACHRoutingNumber.Enabled = False
            Me.chkACHActive.Enabled = False

            ' "Manage" enables and unmasks the ACH fields. "View" only unmasks them, so the fields
            ' stay disabled. Without either role, both numbers are shown as password characters.
            If gUsr.CheckRoleProperty("Manage Vendor ACH Info", True) = True Then
                Me.txtACHAccountingNumber.Enabled = True
                Me.txtACHBankName.Enabled = True
                Me.txtACHRoutingNumber.Enabled = True
                Me.txtACHAccountingNumber.Properties.UseSystemPasswordChar = False
                Me.txtACHRoutingNumber.Properties.UseSystemPasswordChar = False
                Me.chkACHActive.Enabled = True
            ElseIf gUsr.CheckRoleProperty("View Vendor ACH Info", True) = True Then
                Me.txtACHAccountingNumber.Properties.UseSystemPasswordChar = False
                Me.txtACHRoutingNumber.Properties.UseSystemPasswordChar = False
            Else
                Me.txtACHAccountingNumber.Properties.UseSystemPasswordChar = True
                Me.txtACHRoutingNumber.Properties.UseSystemPasswordChar = True
            End If

        End If

        ' Read once per LoadForm from the management-company setting, not once per vendor.
        Me.NoInsuranceIsExpired = Me.GetMgmtCoNoInsuranceIsExpired()

        Me.bFormLoaded = True

    End Sub

    ''' <summary>
    ''' Accepts Nothing. In that case the form is cleared and the vendor fields and tabs are
    ''' disabled, which is also how a failed open-invoice query recovers.
    ''' </summary>
    Public Sub LoadThisVendor(ByVal v As APClasses.Vendor)

        Me.bIsLoading = True

        ' ClearForm runs before the first-time LoadForm, so on the first call it acts on controls
        ' whose lookups are not filled yet.
        Me.ClearForm()

        'Load Form if necessary
        If Not Me.bFormLoaded Then
            Me.LoadForm()
        End If

        Me.curVendor = v

        Dim iVendorID As Integer = 0
        If Me.curVendor IsNot Nothing Then
            iVendorID = Me.curVendor.VendorID
        End If

        'Check for open invoices
        If iVendorID > 0 Then
            Dim iCount As Long = 0
            Dim errMsg As String = ""
            ' The vendor ID passes through xNullFunctions.iNull into the EXEC text, and iCount
            ' receives the scalar result.
            Dim query As String = "EXEC [GetVendorOpenInvoiceCount] " & xNullFunctions.iNull(iVendorID, 1, True)
            ' If the count query fails, the form is loaded with no vendor instead, which also
            ' resets bIsLoading and State.
            If Not DT.SelectScalarInteger(query, iCount, errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, gBrandName)
                Me.LoadThisVendor(Nothing)
                Exit Sub
            Else
                ' For example, a count of 3 sets the flag True and a count of 0 sets it False. The
                ' flag keeps whatever value it had before when the vendor ID is 0.
                bPreventInfoUpdate = (iCount > 0)

                'If this user is an admin let him see setting to override
                If bPreventInfoUpdate And (gUsr.AllowedRoleProperties.Contains("Administrator") Or gUsr.AllowedRoleProperties.Contains("Accounting Administrator")) Then
                    Dim SettingValue = ""
                    If DT.GetSettingValue("AllowVendorSave", SettingValue, errMsg) Then
                        ' The stored "AllowVendorSave" value is passed through DECRYPT64 and then
                        ' converted to a Boolean. Only a True result clears bPreventInfoUpdate.
                        If xNullFunctions.bNull(SharedObjects.Functions.DECRYPT64(SettingValue), 0, True) = True Then
                            bPreventInfoUpdate = False 'Override is active - so unset this variable
                        End If
                    End If
                End If

            End If
        End If

        'Load Mailing Matrix
        Me.LoadMailingMatrixItems()

        'Load Properties
        If Me.curVendor IsNot Nothing Then

            'Load Contacts
            If Me.curVendor.Contacts.Count = 0 Then
                ' Contacts load only when the collection is empty, so a vendor with no contacts
                ' queries again on every load.
                Me.curVendor.LoadVendorContacts("")
            End If

            Me.lblVendorID.Text = "Vendor ID: " & Me.curVendor.VendorID
            Me.lblVendorID.Visible = True

            Me.txtVendorName.Enabled = True
            Me.txtVendorCode.Enabled = True
            Me.txtLocation.Enabled = True
            Me.tabMain.Enabled = True

            Me.txtVendorName.Text = v.CompanyName
            Me.txtVendorDBA.Text = v.DBA
            Me.txtVendorCode.Text = v.VendorCode
            Me.txtLocation.Text = v.Location
            Me.txtPhone.Text = v.Phone
            Me.txtFax.Text = v.Fax
            Me.txtAddress1.Text = v.Address.Address1
            Me.txtAddress2.Text = v.Address.Address2
            Me.txtCity.Text = v.Address.City
            Me.txtCounty.Text = v.County
            Me.txtState.Text = v.Address.State
            Me.txtZip.Text = v.Address.Zip
            Me.txtCountry.Text = v.Address.Country
            Me.chkSameAsLocation.Checked = v.SameAsLocation
            ' When SameAsLocation is set, the remit fields show the main address and the vendor's
            ' RemitAddress is ignored.
            If v.SameAsLocation = True Then
                Me.txtRemitAddress1.Text = v.Address.Address1
                Me.txtRemitAddress2.Text = v.Address.Address2
                Me.txtRemitCity.Text = v.Address.City
                Me.txtRemitState.Text = v.Address.State
                Me.txtRemitZip.Text = v.Address.Zip
                Me.txtRemitCountry.Text = v.Address.Country
            Else
                Me.txtRemitAddress1.Text = v.RemitAddress.Address1
                Me.txtRemitAddress2.Text = v.RemitAddress.Address2
                Me.txtRemitCity.Text = v.RemitAddress.City
                Me.txtRemitState.Text = v.RemitAddress.State
                Me.txtRemitZip.Text = v.RemitAddress.Zip
                Me.txtRemitCountry.Text = v.RemitAddress.Country
            End If
            Me.txtEmail.Text = v.Email
            Me.txtWebsite.Text = v.Website
            Me.txtFacebook.Text = v.Facebook
            Me.txtTwitter.Text = v.Twitter
            Me.txtLinkedIn.Text = v.LinkedIn
            Me.txtAccountNumber.Text = v.VAcctNumber
            Me.txtEIN.Text = v.EIN
            Me.txtStateTaxIDNumber.Text = v.StateTaxID
            Me.chkSoleProprietor.Checked = v.IsSoleProprietor
            Me.txtSoleProprietorName.Text = v.SoleProprietorName
            Me.txtSoleProprietorSSN.Text = v.SSN
            Me.chk1099Required.Checked = v.Requires1099
            ' The 1099 type is matched by ComboObj.ID. If no item matches, the combo keeps
            ' whatever selection ClearForm left.
            For Each cb1099 As ComboObj In Me.cboForm1099Types.Items
                If cb1099.ID = v.Type1099 Then
                    Me.cboForm1099Types.SelectedItem = cb1099
                    Exit For
                End If
            Next
            Me.txtBusinessLicense.Text = v.BusinessLicense
            Me.txtContractorLicense.Text = v.ContractorLicense
            Me.chkEDDRequired.Checked = v.EDDRequired
            Me.chkEDDReported.Checked = v.EDDReported

            For i = 0 To Me.cboAccountTypes.Items.Count - 1
                If CType(Me.cboAccountTypes.Items(i), Common_Objects.ListItem).Value = v.VAcctTypeID Then
                    Me.cboAccountTypes.SelectedIndex = i
                    Exit For
                End If
            Next
            ' This loop does not stop at the first match, so if several items share a value, the
            ' last one is selected.
            For i = 0 To Me.cboPaymentTerms.Items.Count - 1
                If CType(Me.cboPaymentTerms.Items(i), Common_Objects.ListItem).Value = v.AcctTermsID Then
                    Me.cboPaymentTerms.SelectedIndex = i
                End If
            Next
            ' FormatCurrency with 0 decimal places rounds to whole units in the current culture,
            ' for example 2500 becomes "$2,500" under en-US. Non-numeric values leave the box
            ' empty.
            If IsNumeric(v.CreditLimit) Then
                Me.txtCreditLimit.Text = FormatCurrency(v.CreditLimit, 0)
            Else
                Me.txtCreditLimit.Text = ""
            End If
            Me.txtCheckDisplayName.Text = v.CheckDisplayName
            Me.chkActive.Checked = v.IsActive
            Me.chkCombinePayments.Checked = v.CombinePayments
            Me.chkCorporateAccPayee.Checked = v.CorporateAccountingPayee

            Me.tsbInsuranceExempt.EditValue = v.InsuranceExempt

            Me.chkACHActive.Checked = v.ACHActive
            Me.txtACHAccountingNumber.Text = v.ACHAccountNumber
            Me.txtACHBankName.Text = v.ACHBankName
            Me.txtACHRoutingNumber.Text = v.ACHRoutingNumber

            Dim PayTypes As Integer = v.PaymentTypesAccepted
            For i = 0 To Me.clstPaymentTypes.Items.Count - 1
                ' Each item's ID is used as an index into the enum's name array. The name is
                ' passed through GetNameFromEnum, and five named types are mapped back to their
                ' enum members. AllowThisAPPaymentType then tests the result against the vendor's
                ' PaymentTypesAccepted value to set the check state.
                Dim iPaymentType As PaymentTypes = CType(Me.clstPaymentTypes.Items(i), ComboObj).ID
                Dim MPaymentType As String = AlmeVo.Enums.GetNameFromEnum(System.Enum.GetNames(GetType(PaymentTypes))(iPaymentType).Replace("PaymentTypes.", ""))
                If MPaymentType.Trim().ToLower = "mutualpay" Then
                    iPaymentType = PaymentTypes.MutualPay
                ElseIf (MPaymentType.Trim().ToLower = "thirdpartyvendor") Then
                    iPaymentType = PaymentTypes.ThirdPartyVendor
                ElseIf (MPaymentType.Trim().ToLower = "api") Then
                    iPaymentType = PaymentTypes.API
                ElseIf (MPaymentType.Trim().ToLower() = "Veltalix".ToLower()) Then
                    iPaymentType = PaymentTypes.Veltalix
                ElseIf (MPaymentType.Trim().ToLower = "Avid".ToLower()) Then
                    iPaymentType = PaymentTypes.Avid
                End If

                If AllowThisAPPaymentType(iPaymentType, v.PaymentTypesAccepted) Then
                    Me.clstPaymentTypes.SetItemChecked(i, True)
                Else
                    Me.clstPaymentTypes.SetItemChecked(i, False)
                End If
            Next

            ' Cleared so document data from the previous vendor is not counted as loaded for this
            ' one.
            Me.bDocsLoaded = False

            'Load Tab Items
            Me.tabMainSelectionChanged()
            ' LoadInvoices runs only when the documents page is the selected tab.
            If Me.tabMain.SelectedTabPage Is Me.tpDocuments Then
                Me.LoadInvoices()
            End If

            'Load Ratings
            Me.LoadRatings()

            ' DoEvents lets the UI process pending messages, such as repainting the status, before
            ' the contact reload continues.
            RaiseEvent UpdateStatus("", 20, 1)
            Application.DoEvents()

            'Load Contacts
            Me.ReloadContacts()

            ' The label is filled only when the first contact is marked primary, with one leading
            ' asterisk removed, for example "*Billing" becomes "Billing". Any exception here is
            ' swallowed and leaves the label and button as ClearForm set them.
            If v.Contacts.Count > 0 Then
                Dim c As APClasses.VendorContact = v.Contacts(0)
                If c.IsPrimary Then
                    Try
                        Me.lblPrimaryContact.Text = IIf(c.Name.StartsWith("*"), c.Name.Substring(1), c.Name)
                        Me.btnViewPrimaryContact.Enabled = True
                    Catch ex As Exception

                    End Try
                End If
            End If

            'Load Current Tab
            If Me.tabMain.SelectedTabPage Is Me.tpNotes Then
                ' Only the selected tab is filled here, and notes, activity types and assignments
                ' are each loaded only when the vendor's collection is empty.
                If Me.curVendor.Notes.Count = 0 Then
                    Me.curVendor.LoadVendorNotes("")
                End If
                Me.LoadNotes(0)
            ElseIf Me.tabMain.SelectedTabPage Is Me.tpActivityTypes Then
                If Me.curVendor.ActivityTypes.Count = 0 Then
                    Me.curVendor.LoadVendorToActivityTypes("")
                End If
                ' Each vendor activity type checks the first list entry with the same Value.
                ' Unmatched entries keep their current check state.
                For Each li As Common_Objects.ListItem In Me.curVendor.ActivityTypes
                    For Each lia As Common_Objects.ListItem In Me.clstActivityTypes.Items
                        If li.Value = lia.Value Then
                            Me.clstActivityTypes.SetItemChecked(Me.clstActivityTypes.Items.IndexOf(lia), True)
                            Exit For
                        End If
                    Next
                Next
            ElseIf Me.tabMain.SelectedTabPage Is Me.tpAssignments Then
                ' UncheckAll clears the previous vendor's checks before SetNodeChecked is applied
                ' to each root node.
                Me.tvAssignments.UncheckAll()
                If Me.curVendor.Assignments.Count = 0 Then
                    Me.curVendor.ReloadAssignments()
                End If
                For node = 0 To Me.tvAssignments.Nodes.Count - 1
                    Dim ano As TreeListNode = Me.tvAssignments.Nodes(node)
                    Me.SetNodeChecked(ano)
                Next
            ElseIf Me.tabMain.SelectedTabPage Is Me.tpInsurance Then
                Me.LoadInsurance()
            End If
        Else
            ' Without a vendor, the identity fields and every tab are disabled, so nothing can be
            ' edited until a vendor is loaded.
            Me.txtVendorName.Enabled = False
            Me.txtVendorCode.Enabled = False
            Me.txtLocation.Enabled = False
            Me.tabMain.Enabled = False
            Me.lblVendorID.Visible = False
        End If

        ' The load flag and view state are reset when loading reaches the end.
        Me.bIsLoading = False
        ' Reached after a full load and after the Nothing fallback, so the control always leaves
        ' here out of loading mode and in VIEW_STATE.
        Me.State = AlmeVo.Enums.FormStates.VIEW_STATE

        ' Raises the closing status update, which pairs with the one raised before the contact
        ' reload.
        RaiseEvent UpdateStatus("", 0, 2)

    End Sub


End Class
