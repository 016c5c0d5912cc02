' Handles the client-contact, invoice, contact, service-request and payment-provider parts of the
' web settings wizard. Each handler writes a control's value into one of two settings objects,
' chosen by mViewType: in Client view, mCurrClientSettings or mCurrClientContactGroupSettings;
' otherwise mGlobalSettings. Matching set* helpers then read the stored flag back to enable or
' disable a layout group. The load routines copy stored values into the controls, and doing so
' raises the same change handlers, which write those values back. Payment-provider checkboxes are
' built at run time and turned into a list of selected provider IDs when the radio option changes.
Imports Caliber.Common_Objects
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json
Imports System.Drawing
Imports Newtonsoft.Json.Linq
Imports AlmeVo.CommonFunctions
Imports AlmeVo.xNullFunctions

Partial Public Class frmCaliberWebClientWizard
    Inherits Form

#Region "Contact Group Tab"
    ''' <summary>
    ''' Not a handler itself: the checkbox state is saved first, and then both the group combo and
    ''' its layout group are enabled from the saved flag, not from the checkbox, so the two controls
    ''' always agree with the settings object.
    ''' </summary>
    Private Sub setContactGroupUse()
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientSettings.ClientContacts = cb_Settings_ClientContacts_AllowClientContacts.Checked
            cmbSettings_ClientContacts_ContactGroup.Enabled = mCurrClientSettings.ClientContacts
            lcg_Settings_ClientContacts_Group.Enabled = mCurrClientSettings.ClientContacts
        Else
            mGlobalSettings.ClientContacts = cb_Settings_ClientContacts_AllowClientContacts.Checked
            cmbSettings_ClientContacts_ContactGroup.Enabled = mGlobalSettings.ClientContacts
            lcg_Settings_ClientContacts_Group.Enabled = mGlobalSettings.ClientContacts
        End If
    End Sub
    ''' <summary>
    ''' A selection loads the settings for that contact group by its numeric ListItem value; the
    ''' Nothing check skips the event raised when the combo is cleared.
    ''' </summary>
    Private Sub cmbSettings_ClientContacts_ContactGroup_SelectedIndexChanged_1(sender As Object, e As EventArgs) Handles cmbSettings_ClientContacts_ContactGroup.SelectedIndexChanged
        If cmbSettings_ClientContacts_ContactGroup.SelectedItem IsNot Nothing Then
            Dim lSelectedListItem As ListItem = CType(cmbSettings_ClientContacts_ContactGroup.SelectedItem, ListItem)
            loadSettingsForContactGroup(CInt(lSelectedListItem.Value))
        End If
    End Sub
    Private Sub cmbSettings_ClientContacts_ContactGroup_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)

    End Sub
    Private Sub cmbSettings_ClientContacts_ContactGroup_Popup(sender As Object, e As EventArgs) Handles cmbSettings_ClientContacts_ContactGroup.Popup

    End Sub
    ''' <summary>
    ''' In Client view the flag is kept per contact group (mCurrClientContactGroupSettings), not per
    ''' client. It must be written before setInvoiceSettingsUse, which reads the stored flag rather
    ''' than the checkbox.
    ''' </summary>
    Private Sub cb_Settings_ClientContacts_Invoices_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Settings_ClientContacts_Invoices.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CCInvoices = cb_Settings_ClientContacts_Invoices.Checked
        Else
            mGlobalSettings.CCInvoices = cb_Settings_ClientContacts_Invoices.Checked
        End If
        setInvoiceSettingsUse()
    End Sub
    Private Sub setInvoiceSettingsUse()
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            lcg_Settings_ClientContacts_InvoiceSettings.Enabled = mCurrClientContactGroupSettings.CCInvoices
        Else
            lcg_Settings_ClientContacts_InvoiceSettings.Enabled = mGlobalSettings.CCInvoices
        End If
    End Sub
    ''' <summary>
    ''' Index 1 means "show only invoices at one stage", so the stage combo is enabled and
    ''' ViewAllInvoices is cleared; any other index, including 0, means view all, which disables the
    ''' stage combo.
    ''' </summary>
    Private Sub rgInvoiceViewOptions_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rgInvoiceViewOptions.SelectedIndexChanged
        If rgInvoiceViewOptions.SelectedIndex = 1 Then
            cmb_Settings_Invoice_InvoiceStage.Enabled = True
            If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
                mCurrClientContactGroupSettings.CaliberWebInvoiceSettings.ViewAllInvoices = False
            Else
                mGlobalSettings.CaliberWebInvoiceSettings.ViewAllInvoices = False
            End If
        Else
            cmb_Settings_Invoice_InvoiceStage.Enabled = False
            If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
                mCurrClientContactGroupSettings.CaliberWebInvoiceSettings.ViewAllInvoices = True
            Else
                mGlobalSettings.CaliberWebInvoiceSettings.ViewAllInvoices = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Stores the ListItem value, which LoadInvoiceStages sets to the stage's position in the enum
    ''' name array, so loadInvoiceSettings can find the same item again by value.
    ''' </summary>
    Private Sub cmb_Settings_Invoice_InvoiceStage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_Settings_Invoice_InvoiceStage.SelectedIndexChanged
        Dim lSelectedListItem As ListItem = CType(cmb_Settings_Invoice_InvoiceStage.SelectedItem, ListItem)
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CaliberWebInvoiceSettings.ViewInvoiceStatus = CInt(lSelectedListItem.Value)
        Else
            mGlobalSettings.CaliberWebInvoiceSettings.ViewInvoiceStatus = CInt(lSelectedListItem.Value)
        End If
    End Sub
    ''' <summary>
    ''' Builds the stage combo from the InvoiceStatuses enum names, leaving out the names in
    ''' showAllUnpaid. Each remaining name gets a readable caption (for example "ReadyToPay" becomes
    ''' "Ready to Pay"; unmatched names are shown as is) and a value equal to its index i in the
    ''' GetNames array.
    ''' </summary>
    Private Sub LoadInvoiceStages()
        Dim array = [Enum].GetNames(GetType(AlmeVo.Enums.InvoiceStatuses))
        cmb_Settings_Invoice_InvoiceStage.Properties.Items.Clear()
        Dim showAllUnpaid() As String = {"ShowAllUnpaid", "OnHold", "Rejected", "Voided", "ShowAll", "PartiallyPaid", "FullyPaid", "Overpaid"}
        For i = 0 To array.Length - 1
            ' Names in the exclusion list never reach the Select Case, so their caption cases do
            ' not produce combo items.
            If Not showAllUnpaid.Contains(array(i)) Then
                Dim v As String = ""
                Dim s As Integer = i
                Dim listItem As ListItem
                Select Case array(i)
                    Case "ShowAllUnpaid"
                        v = "Show All Unpaid"
                    Case "OnHold"
                        v = "On Hold"
                    Case "PostedToGL"
                        v = "Posted to GL"
                    Case "APApproved"
                        v = "AP Approved"
                    Case "MgrApproved"
                        v = "Mgr Approved"
                    Case "BoardApproved"
                        v = "Board Approved"
                    Case "ReadyToPay"
                        v = "Ready to Pay"
                    Case "PartiallyPaid"
                        v = "Partially Paid"
                    Case "FullyPaid"
                        v = "Fully Paid"
                    Case "AwaitingAPApproval"
                        v = "Awaiting AP Approval"
                    Case "AwaitingMgrApproval"
                        v = "Awaiting Mgr Approval"
                    Case "AwaitingBoardApproval"
                        v = "Awaiting Board Approval"
                    Case "ShowAll"
                        v = "Show All"
                    Case Else
                        v = array(i)
                End Select
                listItem = New ListItem(v, s)
                cmb_Settings_Invoice_InvoiceStage.Properties.Items.Add(listItem)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Must run after LoadInvoiceStages, because the stage is found by searching the combo's items.
    ''' Every control assignment here raises its change handler, which writes the value straight
    ''' back into the same settings object.
    ''' </summary>
    Private Sub loadInvoiceSettings()
        'the layout control that holds it all
        lcg_Settings_Invoice_InvoiceDetails.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Always
        'get the invoice settings
        Dim rmInvoiceSettings As CaliberWebInvoiceSettings
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            rmInvoiceSettings = mCurrClientContactGroupSettings.CaliberWebInvoiceSettings
        Else
            rmInvoiceSettings = mGlobalSettings.CaliberWebInvoiceSettings
        End If

        With rmInvoiceSettings
            ' Setting stage SelectedIndex to 0 raises the stage handler, so while ViewAllInvoices
            ' is true, ViewInvoiceStatus is overwritten with the first item's value.
            If .ViewAllInvoices Then
                rgInvoiceViewOptions.SelectedIndex = 0
                cmb_Settings_Invoice_InvoiceStage.SelectedIndex = 0
            Else
                rgInvoiceViewOptions.SelectedIndex = 1
                'if not all select the status
                For Each sb As ListItem In cmb_Settings_Invoice_InvoiceStage.Properties.Items
                    ' Matches on the stored index; if no item has that value, the combo keeps its
                    ' current selection.
                    If sb.Value = .ViewInvoiceStatus Then
                        cmb_Settings_Invoice_InvoiceStage.SelectedItem = sb
                        Exit For
                    End If
                Next
            End If
            ' These assignments raise the EditValueChanged handlers below, which convert back with
            ' CInt.
            nud_Settings_Invoice_AllCurrent.Value = .CurrentPastDays
            nud_Settings_Invoice_PastDays.Value = .PaidPastDays
            nud_Settings_Invoice_Rejected.Value = .RejectedPastDays
            cb_Settings_Invoice_ShowCheckStubs.Checked = .ProvideCheckImage1
            cb_Settings_Invoices_ShowStubImages.Checked = .ProvideStubImage1

        End With
    End Sub
    ''' <summary>
    ''' CInt rounds a fractional editor value to the nearest integer, with halves going to even: 2.5
    ''' is saved as 2 and 3.5 as 4. The same holds for the two handlers after this one.
    ''' </summary>
    Private Sub nud_Settings_Invoice_AllCurrent_EditValueChanged(sender As Object, e As EventArgs) Handles nud_Settings_Invoice_AllCurrent.EditValueChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CaliberWebInvoiceSettings.CurrentPastDays = CInt(nud_Settings_Invoice_AllCurrent.Value)
        Else
            mGlobalSettings.CaliberWebInvoiceSettings.CurrentPastDays = CInt(nud_Settings_Invoice_AllCurrent.Value)
        End If
    End Sub
    Private Sub nud_Settings_Invoice_PastDays_EditValueChanged(sender As Object, e As EventArgs) Handles nud_Settings_Invoice_PastDays.EditValueChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CaliberWebInvoiceSettings.PaidPastDays = CInt(nud_Settings_Invoice_PastDays.Value)
        Else
            mGlobalSettings.CaliberWebInvoiceSettings.PaidPastDays = CInt(nud_Settings_Invoice_PastDays.Value)
        End If
    End Sub
    Private Sub nud_Settings_Invoice_Rejected_EditValueChanged(sender As Object, e As EventArgs) Handles nud_Settings_Invoice_Rejected.EditValueChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientContactGroupSettings.CaliberWebInvoiceSettings.RejectedPastDays = CInt(nud_Settings_Invoice_Rejected.Value)
        Else
            mGlobalSettings.CaliberWebInvoiceSettings.RejectedPastDays = CInt(nud_Settings_Invoice_Rejected.Value)
        End If
    End Sub
#End Region

#Region "Contacts Tab"
    ''' <summary>
    ''' Applies the stored ACH, maintenance and profile flags to their layout groups without
    ''' touching the checkboxes; the outer contacts page is not handled here (see setContact).
    ''' </summary>
    Private Sub setUpInitialContactBoxes()
        setACHSetup()
        setMaintenance()
        setProfile()
    End Sub
    ''' <summary>
    ''' Each checkbox handler in this region follows the same order: save the flag to the client or
    ''' global object, then call its set* helper, which enables the group from that saved flag.
    ''' </summary>
    Private Sub cb_Settings_Contacts_AllowContacts_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Settings_Contacts_AllowContacts.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientSettings.Contacts = cb_Settings_Contacts_AllowContacts.Checked
        Else
            mGlobalSettings.Contacts = cb_Settings_Contacts_AllowContacts.Checked
        End If
        setContact()
    End Sub
    ''' <summary>
    ''' Enables or disables the whole contacts page, which holds the ACH, maintenance and profile
    ''' sub-groups, so those groups are unusable while this flag is off whatever their own flags
    ''' say.
    ''' </summary>
    Private Sub setContact()
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            lcg_Settings_Contacts_page.Enabled = mCurrClientSettings.Contacts
        Else
            lcg_Settings_Contacts_page.Enabled = mGlobalSettings.Contacts
        End If
    End Sub
    Private Sub cb_Settings_Contacts_ACHSetup_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Settings_Contacts_ACHSetup.CheckedChanged
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientSettings.CACHSetup = cb_Settings_Contacts_ACHSetup.Checked
        Else
            mGlobalSettings.CACHSetup = cb_Settings_Contacts_ACHSetup.Checked
        End If
        setACHSetup()
    End Sub
    Private Sub setACHSetup()
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            lcg_Settings_Contacts_AChSetup.Enabled = mCurrClientSettings.CACHSetup
        Else
            lcg_Settings_Contacts_AChSetup.Enabled = mGlobalSettings.CACHSetup
        End If
    End Sub
    Private Sub cb_Settings_Contacts_Maintenance_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Settings_Contacts_Maintenance.CheckedChanged
        'set up global or client settings... determined by mview type
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientSettings.CMaintenance = cb_Settings_Contacts_Maintenance.Checked
        Else
            mGlobalSettings.CMaintenance = cb_Settings_Contacts_Maintenance.Checked
        End If
        setMaintenance()
    End Sub
    Private Sub setMaintenance()
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            lcg_Settings_Contacts_MaintenanceSettings.Enabled = mCurrClientSettings.CMaintenance
        Else
            lcg_Settings_Contacts_MaintenanceSettings.Enabled = mGlobalSettings.CMaintenance
        End If
    End Sub
    Private Sub cb_Settings_Contacts_UpdateProfile_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Settings_Contacts_UpdateProfile.CheckedChanged
        'set up global or client settings... determined by mview type
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            mCurrClientSettings.CProfile = cb_Settings_Contacts_UpdateProfile.Checked
        Else
            mGlobalSettings.CProfile = cb_Settings_Contacts_UpdateProfile.Checked
        End If
        setProfile()
    End Sub
    Private Sub setProfile()
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            lcg_Settings_Contacts_UpdateProfileSettings.Enabled = mCurrClientSettings.CProfile
        Else
            lcg_Settings_Contacts_UpdateProfileSettings.Enabled = mGlobalSettings.CProfile
        End If
    End Sub
#End Region

#Region "Service Request Tab"
    ''' <summary>
    ''' Restores only the service-request controls from mGlobalSettings, after the user confirms. It
    ''' writes nothing to mCurrClientSettings here.
    ''' </summary>
    Private Sub btn_Settings_ServiceRequest_UseGlobal_Click(sender As Object, e As EventArgs) Handles btn_Settings_ServiceRequest_UseGlobal.Click
        setServiceRequestSettingsToDefault()
    End Sub
    Private Sub setServiceRequestSettingsToDefault()
        Dim lErrText As String = ""
        'confirm they want to do this
        Try
            If XtraMessageBox.Show("Are you sure you want to reset to global settings?", "Caliber", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                Dim lTargetSettings As CaliberWebSettings = mGlobalSettings
                ' Changing Checked raises the checkbox handlers, which enable or disable the
                ' settings and other-emails layout groups to match.
                cb_Settings_ServiceRequestSendEmail.Checked = lTargetSettings.SendEmail

                If lTargetSettings.SendEmail Then
                    cb_Settings_ServiceRequest_ToManager.Checked = lTargetSettings.EmailManager
                    cb_Settings_ServiceRequest_ToFollowingEmails.Checked = lTargetSettings.EmailOther

                    If lTargetSettings.EmailOther Then

                        Dim lEmails As List(Of String)
                        ' OtherEmailsAsList splits the stored email text into lEmails. On failure
                        ' its error is shown and the list box keeps its old entries.
                        If Not mHelper.OtherEmailsAsList(lTargetSettings.Email, lEmails, lErrText) Then
                            XtraMessageBox.Show(lErrText, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            lb_Settings_ServiceRequest_Emails.Items.Clear()
                            lb_Settings_ServiceRequest_Emails.Items.AddRange(lEmails.ToArray)
                        End If
                    Else
                        lb_Settings_ServiceRequest_Emails.Items.Clear()
                    End If
                Else
                    'clear the email boxes IF unchecked
                    cb_Settings_ServiceRequest_ToManager.Checked = False
                    ' Unchecking here also disables the other-emails group through its
                    ' CheckedChanged handler.
                    cb_Settings_ServiceRequest_ToFollowingEmails.Checked = False
                    lb_Settings_ServiceRequest_Emails.Items.Clear()
                End If
            End If
        Catch ex As Exception
            ' The exception detail is not shown; the user gets only this fixed message.
            lErrText = "Error setting service request settings to default"
            XtraMessageBox.Show(lErrText, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Enter adds the typed address through the button's click path. Any other key re-enables the
    ''' add button, which addNewEmailToEmailList disables after each add.
    ''' </summary>
    Private Sub txt_Settings_ServiceRequest_Email_KeyDown(sender As Object, e As KeyEventArgs) Handles txt_Settings_ServiceRequest_Email.KeyDown
        If e.KeyCode = Keys.Return Then
            btn_Settings_ServiceRequest_AddNewEmail.PerformClick()
        Else
            btn_Settings_ServiceRequest_AddNewEmail.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Empty text is ignored. No format or duplicate check is made, so the same text can be added
    ''' more than once.
    ''' </summary>
    Private Sub addNewEmailToEmailList()
        Try
            If txt_Settings_ServiceRequest_Email.Text <> "" Then
                lb_Settings_ServiceRequest_Emails.Items.Add(txt_Settings_ServiceRequest_Email.Text)
                txt_Settings_ServiceRequest_Email.ResetText()
                btn_Settings_ServiceRequest_AddNewEmail.Enabled = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show(ex.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub btn_Settings_ServiceRequest_AddNewEmail_Click(sender As Object, e As EventArgs) Handles btn_Settings_ServiceRequest_AddNewEmail.Click
        addNewEmailToEmailList()
    End Sub
    ''' <summary>
    ''' Removes only the selected address; if nothing is selected, or the list is empty, nothing
    ''' changes.
    ''' </summary>
    Private Sub brBtn_DeleteEmail_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles brBtn_DeleteEmail.ItemClick
        Dim lToDelete As Object
        If lb_Settings_ServiceRequest_Emails.Items.Count > 0 Then
            lToDelete = lb_Settings_ServiceRequest_Emails.SelectedItem
            If lToDelete IsNot Nothing Then
                lb_Settings_ServiceRequest_Emails.Items.Remove(lToDelete)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only the enabled state is changed here; the stored settings are not updated by this handler.
    ''' </summary>
    Private Sub cb_Settings_ServiceRequestSendEmail_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Settings_ServiceRequestSendEmail.CheckedChanged
        Me.lcg_Settings_ServiceRequest_Settings.Enabled = cb_Settings_ServiceRequestSendEmail.Checked
    End Sub
    Private Sub cb_Settings_ServiceRequest_ToFollowingEmails_CheckedChanged(sender As Object, e As EventArgs) Handles cb_Settings_ServiceRequest_ToFollowingEmails.CheckedChanged
        Me.lcg_ServiceRequest_OtherEmails.Enabled = cb_Settings_ServiceRequest_ToFollowingEmails.Checked
    End Sub
#End Region

#Region "Payment Providers for Clients"
    ''' <summary>
    ''' Creates one CheckEdit per provider returned by LoadAllPaymentProviders for the global
    ''' PaymentProviderOptions. Each ID is recorded in mAllPaymentProviderIDs and kept in the
    ''' control's Tag, which rg_PaymentOptions_Options reads later. mAllPaymentProviderIDs is
    ''' replaced before loading, so it is left empty if the load fails.
    ''' </summary>
    Private Sub LoadPaymentProvidersForClient()
        Dim lErrorText As String = ""
        Dim lPaymentProvidersAsString As String = mGlobalSettings.PaymentProviderOptions
        Dim lPaymentProviderIDs As String() = lPaymentProvidersAsString.Split(","c)
        Dim lAllPaymentProviders As New DataSet
        mAllPaymentProviderIDs = New List(Of Integer)
        Dim lBaseList As List(Of ListItem)
        If Not mHelper.LoadAllPaymentProviders(mGlobalSettings.PaymentProviderOptions, lBaseList, lErrorText) Then
            XtraMessageBox.Show(lErrorText, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        For Each lItem As ListItem In lBaseList
            Dim lID As Integer = CInt(lItem.Value)
            Dim lName As String = lItem.Text
            'add to all provider id list
            mAllPaymentProviderIDs.Add(lID)
            'build check edit
            Dim lCheckEdit As New CheckEdit
            With lCheckEdit
                ' The gateway entry gets the " (CalPay™)" suffix, and that added text is what the
                ' radio handler looks for to find the CalPay box.
                .Text = lName & IIf(lName = "Caliber Payment Gateway", " (CalPay™)", "")
                ' IIf evaluates both branches, so a bold copy of the font is created even when
                ' CalpayFont is the one used.
                .Font = IIf(lName.Contains("CalPay") Or lName = "Caliber Payment Gateway", mHelper.CalpayFont, New Font(lCheckEdit.Font, FontStyle.Bold))
                .Tag = lID
                .Visible = True
                .AutoSize = True
                ' Boxes start disabled; the radio handler enables their layout items when specific
                ' providers are chosen.
                .Enabled = False
            End With
            'add to layout
            Dim lLCI As DevExpress.XtraLayout.LayoutControlItem = Me.lcg_PaymentOptions_Boxes.AddItem()
            lLCI.TextVisible = False
            lLCI.Control = lCheckEdit
        Next
    End Sub
    Private Sub rg_PaymentOptions_Options_SelectedIndexChanged(sender As Object, e As EventArgs) Handles rg_PaymentOptions_Options.SelectedIndexChanged
        'if select by all payment methods at the client level, bar any use of
        'specific payment providers
        If rg_PaymentOptions_Options.SelectedIndex = 0 Then
            'disable everything... 
            lcg_PaymentOptions_Boxes.Enabled = False
        Else
            ' Besides enabling the boxes, this pass updates
            ' mCurrClientSettings.SelectedPaymentProviders: each checked box's Tag ID (treated as
            ' 0 if null) is added once when it is above 0, and each unchecked box's ID is removed.
            ' For example, tags 3 and 7 with only 7 checked leave 7 in the list and take 3 out.
            lcg_PaymentOptions_Boxes.Enabled = True
            ' Items without a CheckEdit control, such as the sync button, are skipped by the type
            ' test below.
            For Each lItem As DevExpress.XtraLayout.LayoutControlItem In lcg_PaymentOptions_Boxes.Items
                Dim lControl = lItem.Control
                If TypeOf lControl Is CheckEdit Then
                    lItem.Enabled = True
                    Dim lCheckEdit As CheckEdit = CType(lControl, CheckEdit)
                    'only modify the USE if it is checked, and add to list of checked options
                    If lCheckEdit.Checked Then
                        Dim lProvider As Integer = iNull(lControl.Tag, 0, True)
                        'check to save
                        If lProvider > 0 AndAlso Not mCurrClientSettings.SelectedPaymentProviders.Contains(lProvider) Then
                            ' An ID already in the list is not added again.
                            mCurrClientSettings.SelectedPaymentProviders.Add(lProvider)
                        End If
                    Else
                        ' Unchecked providers are taken out of the list.
                        mCurrClientSettings.SelectedPaymentProviders.Remove(iNull(lControl.Tag, 0, True))
                    End If
                    'if the aggregated options are checked, enable the sync buttons
                    If lCheckEdit.Text.Contains("CalPay") Then
                        ' Finds the first SimpleButton in the same group whose text reads "sync
                        ' now" in any case, and enables it only while the CalPay box is checked.
                        For Each lInnerItem As DevExpress.XtraLayout.LayoutControlItem In lcg_PaymentOptions_Boxes.Items
                            Dim lInnerControl = lInnerItem.Control
                            If TypeOf (lInnerControl) Is SimpleButton AndAlso CType(lInnerControl, SimpleButton).Text.ToLower = "sync now" Then
                                lInnerControl.Enabled = lCheckEdit.Checked
                                Exit For
                            End If
                        Next
                    End If
                End If
            Next
        End If
    End Sub
#End Region

End Class
