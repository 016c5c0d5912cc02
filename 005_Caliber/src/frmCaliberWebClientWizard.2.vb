' Hosts a settings wizard in one of two modes. The parameterless constructor opens the master
' view, which edits the global settings row. The client constructor opens the client view, which
' edits one client's row. initialLoad loads settings into the controls, removes the pages and
' accordion elements that do not apply to the mode, and starts on the welcome page. After that,
' the accordion drives navigation: selecting an element picks its wizard page. While
' mEnableAccordion is off, elements stay locked until setAccordionSelection has recorded them in
' mPagesVisited.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.ListViewItem
Imports APClasses.Delegates
Imports CaliberData
Imports Common_Objects
Imports DevExpress.XtraBars.Navigation
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraWizard
Imports gridControl = DevExpress.XtraGrid.GridControl
Imports gridView = DevExpress.XtraGrid.Views.Grid.GridView
Imports layoutControl = DevExpress.XtraLayout.LayoutControl
Imports listBoxControl = DevExpress.XtraEditors.ListBoxControl
Imports spinEdit = DevExpress.XtraEditors.SpinEdit
Imports treeList = DevExpress.XtraTreeList.TreeList
Partial Public Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

    Private WithEvents fStatus As frmStatus
    ''' <summary>
    ''' Both constructors overwrite this before calling initialLoad, which branches on it to decide
    ''' which loaders run and which pages stay.
    ''' </summary>
    Private mViewType As CaliberWebSettingsWizardHelper.ViewType = CaliberWebSettingsWizardHelper.ViewType.Client

    ''' <summary>
    ''' Opens the master view; mCurClient is left unset, so none of the client-only loaders run.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        mViewType = CaliberWebSettingsWizardHelper.ViewType.Master
        initialLoad()
    End Sub

    Sub New(ByRef cClient As Client)

        ' This call is required by the designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        mViewType = CaliberWebSettingsWizardHelper.ViewType.Client
        ' Must be assigned before initialLoad, because LoadSettings and the node sync read
        ' mCurClient.ClientID.
        mCurClient = cClient
        initialLoad()
    End Sub

    Private Sub initialLoad()
        ' Global settings must load first. In client view, LoadSettings falls back to
        ' the global values when the client has no saved row.
        LoadGlobalSettings()
        LoadSettings()
        ' The links page and completion page are dropped in both modes.
        wizMain.Pages.Remove(wpLinks)
        accordionMain.Elements.Remove(aceLinksParent)
        wizMain.Pages.Remove(wpCompletionPage)
        If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
            Me.Text = "Caliber Portal Client Settings Wizard"
            ' The root document node is created before the sync and LoadDocNodes. A failed sync
            ' only reports sError in a message box, and loading carries on with the remaining
            ' steps.
            mRootDocNode = CreateDocRootNode()
            Dim sError As String = ""
            If Not mHelper.SyncClientToGlobalNodes(mCurClient.ClientID, sError) Then
                XtraMessageBox.Show(sError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            LoadDocNodes()
            loadContactGroups()
            LoadPaymentProvidersForClient()
            wizMain.Pages.Remove(wpClientList)
            accordionMain.Elements.Remove(aceClientsParent)
            accordionMain.Elements.Remove(aceClientsUsingPortal)
            wizMain.Pages.Remove(wpSettingsGlobalMiscSettings)
            accordionMain.Elements.Remove(ace_Settings_GlobalMisc)
            aceSettingsParent.Elements.Remove(ace_Settings_GlobalMisc)
            wizMain.Pages.Remove(wpGlobalPaymentOptions)
            acePaymentOptionsParent.Elements.Remove(aceOnlinePaymentOptionsGlobal)
        Else
            Me.Text = "Caliber Portal Master Settings Wizard"
            LoadClients()
            ' The master view edits the global row itself, so the contact group picker and the
            ' reset-to-global button are hidden there.
            lci_Settings_ClientContacts_cmbContactGroup.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            setClientContactGroupControls()
            lci_Settings_ServiceRequest_BtnResetToGlobal.Visibility = DevExpress.XtraLayout.Utils.LayoutVisibility.Never
            LoadPaymentProvidersForGlobal()
            wizMain.Pages.Remove(wpEnableDisable)
            accordionMain.Elements.Remove(aceEnableDisableParent)
            accordionMain.Elements.Remove(aceEnableDisable)
            wizMain.Pages.Remove(wpClientPaymentProvider)
            acePaymentOptionsParent.Elements.Remove(aceOnlinePaymentOptions)
        End If
        ' Invoice stages and settings load in both modes, after the mode-specific steps.
        LoadInvoiceStages()
        loadInvoiceSettings()
        setInvoiceSettingsUse()
        setUpInitialContactBoxes()
        ' Starts on the welcome page with no accordion element selected and every top-level group
        ' collapsed.
        wizMain.SelectedPage = wpWelcomePage
        accordionMain.SelectedElement = Nothing
        expandAccordion(False)
    End Sub

    Private Sub SetReadOnly()
        For Each pg As WizardPage In wizMain.Pages


        Next

    End Sub

    ''' <summary>
    ''' ClientID 0 addresses the global row; LoadSettings uses the same call as the fallback for
    ''' clients without saved settings.
    ''' </summary>
    Private Sub LoadGlobalSettings()
        mGlobalSettings = New CaliberWebSettings
        mGlobalSettings.LoadSettings(0)
    End Sub

    Private Sub LoadSettings()
        Dim sError As String = ""
        Try
            ' stG defaults to the global settings, so the master view binds them directly. The
            ' client view swaps in the client's settings, or the global copy stamped with its
            ' ClientID.
            Dim stG As CaliberWebSettings = mGlobalSettings
            If mViewType = CaliberWebSettingsWizardHelper.ViewType.Client Then
                mCurrClientSettings = New CaliberWebSettings
                mCurrClientSettings.LoadSettings(mCurClient.ClientID)
                ' A SettingID of 0 means the client has no saved settings. The client then starts
                ' from the global values, stamped with its own ClientID and no SettingID, so its first
                ' save adds its own row.
                If mCurrClientSettings.SettingID = 0 Then
                    mCurrClientSettings = New CaliberWebSettings
                    mCurrClientSettings.LoadSettings(0)
                    mCurrClientSettings.SettingID = 0
                    mCurrClientSettings.ClientID = mCurClient.ClientID
                End If
                stG = mCurrClientSettings
            End If
            With stG
                ' clients screen 
                '' contacts group tab
                ' Contacts tab.
                cb_Settings_ClientContacts_AllowClientContacts.Checked = .ClientContacts
                cb_Settings_ClientContacts_Architectural.Checked = .CCArchitectural

                '' contact group tab
                cb_Settings_Contacts_AllowContacts.Checked = .Contacts
                cb_Settings_Contacts_ACHSetup.Checked = .CACHSetup
                ' The distribution and manual-amount boxes show saved values only when ACH setup
                ' is on. Otherwise they are forced unchecked, whatever is stored.
                If .CACHSetup Then
                    cb_Settings_Contacts_AllowDistribution.Checked = .ACHAllowDistribution
                    cb_Setings_Contacts_AllowManual.Checked = .ACHAllowManualAmount
                Else
                    cb_Settings_Contacts_AllowDistribution.Checked = False
                    cb_Setings_Contacts_AllowManual.Checked = False
                End If
                txt_Settings_Contacts_ACHNotice.Text = .CACHNotice1
                cb_Settings_Contacts_Accounting.Checked = .CAccounting
                cb_Settings_Contacts_Architectural.Checked = .CArchitectural1
                cb_Settings_Contacts_Compliance.Checked = .CCompliance
                cb_Settings_Contacts_Documents.Checked = .CDocuments
                cb_Settings_Contacts_Maintenance.Checked = .CMaintenance
                cb_Settings_Contacts_AllowServiceRequests.Checked = .CServiceRequest
                cb_Settings_Contacts_Notifications.Checked = .CNotifications
                cb_Settings_Contacts_UpdateProfile.Checked = .CProfile
                cb_Settings_Contacts_AllowUpdatesToMailingAddress.Checked = .CProfileMailingAddress
                cb_Settings_Contacts_AllowUpdatesToDisplayName.Checked = .CProfileDisplayName
                cb_Settings_Contacts_HideMailMatrix.Checked = .HideMailMatrix
                cb_Settings_Contacts_WebLinks.Checked = .CWebLinks
                ' online payments tab
                If .SelectedPaymentProviders.Count > 0 Then
                    rg_PaymentOptions_Options.SelectedIndex = 1
                    For Each lci As DevExpress.XtraLayout.LayoutControlItem In lcg_PaymentOptions_Boxes.Items
                        Dim c As Control = lci.Control
                        If TypeOf c Is CheckEdit Then

                            Dim iPaymentProviderId As Integer =
                                CInt(AlmeVo.xNullFunctions.iNull(c.Tag, 0, True))
                            ' Because bReadOnly is part of the And, every provider box is left
                            ' unchecked in read-only mode, even for selected providers.
                            DirectCast(c, CheckEdit).Checked = .SelectedPaymentProviders.Contains(iPaymentProviderId) And
                                                               Not bReadOnly
                            ' For the box whose caption contains "CalPay", each button in the same
                            ' group captioned "sync now" (compared lower-case) is enabled exactly
                            ' when that box is checked.
                            If DirectCast(c, CheckEdit).Text.Contains("CalPay") Then
                                For Each lciButton As DevExpress.XtraLayout.LayoutControlItem In lcg_PaymentOptions_Boxes.Items
                                    Dim cCtrl As Control = lciButton.Control
                                    If TypeOf cCtrl Is SimpleButton Then
                                        If DirectCast(cCtrl, SimpleButton).Text.ToLower = "sync now" Then
                                            cCtrl.Enabled = DirectCast(c, CheckEdit).Checked
                                        End If
                                    End If
                                Next
                            End If
                        End If
                    Next
                Else
                    ' With no selected providers, option 0 is chosen and the provider boxes are
                    ' not touched.
                    rg_PaymentOptions_Options.SelectedIndex = 0
                End If

                ' key items
                cb_Settings_ServiceRequestSendEmail.Checked = .SendEmail
                ' Recipient options are read only when SendEmail is on; otherwise both recipient
                ' boxes are cleared and the list emptied. The extra addresses come from splitting
                ' .Email through the helper. If the helper fails, its error is shown and the list
                ' box is left as it was.
                If .SendEmail Then
                    cb_Settings_ServiceRequest_ToManager.Checked = .EmailManager
                    cb_Settings_ServiceRequest_ToFollowingEmails.Checked = .EmailOther
                    If .EmailOther Then
                        Dim lstEmails As New List(Of String)
                        If Not mHelper.OtherEmailsAsList(.Email, lstEmails, sError) Then
                            XtraMessageBox.Show(sError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            lb_Settings_ServiceRequest_Emails.Items.AddRange(lstEmails.ToArray)
                        End If
                    Else
                        lb_Settings_ServiceRequest_Emails.Items.Clear()
                    End If
                Else
                    cb_Settings_ServiceRequest_ToManager.Checked = False
                    cb_Settings_ServiceRequest_ToFollowingEmails.Checked = False
                    lb_Settings_ServiceRequest_Emails.Items.Clear()
                End If
                ' global misc
                If mViewType = CaliberWebSettingsWizardHelper.ViewType.Master Then
                    cb_Settings_GlobalMisc_ShowFullLoginScreen.Checked = .ShowFullScreen
                    cb_Settings_GlobalMisc_AllowUnitAddress.Checked = .AllowUnitAddressForAccount
                    ' The failure message is fetched from the stored setting value only while the
                    ' cached field is still empty. Later loads reuse the cached text.
                    If mPortalFailedRegistrationMessage = "" Then
                        Globals.DT.GetSettingValue("PortalFailedRegistrationMessage", _
                                              mPortalFailedRegistrationMessage, "")
                    End If
                    txt_Settings_GlobalMisc_FailMessage.Text = mPortalFailedRegistrationMessage
                End If

            End With
        Catch ex As Exception
            ' Any exception is shown in full. Controls set before the failure keep the values they
            ' already received.
            sError = ex.ToString
            XtraMessageBox.Show(sError, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Touches only top-level elements; nested groups keep their own expanded state.
    ''' </summary>
    Private Sub expandAccordion(expand As Boolean)
        For Each ace As DevExpress.XtraBars.Navigation.AccordionControlElement In accordionMain.Elements
            ace.Expanded = expand
        Next
    End Sub

    ''' <summary>
    ''' Selecting an element also enables it and records it as visited. tuneAccordion and the click
    ''' handler use that record to unlock elements. Passing Nothing does nothing.
    ''' </summary>
    Private Sub setAccordionSelection(curAce As AccordionControlElement)
        If Not curAce Is Nothing Then
            curAce.Enabled = True
            accordionMain.SelectedElement = curAce
            If mPagesVisited.Contains(curAce) = False Then
                mPagesVisited.Add(curAce)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Only second-level elements are adjusted, each enabled exactly when it has been visited.
    ''' Top-level groups are left alone, and nothing changes while mEnableAccordion is on.
    ''' </summary>
    Private Sub tuneAccordion()
        If Not mEnableAccordion Then
            For Each ac As AccordionControlElement In Me.accordionMain.Elements
                For Each a As AccordionControlElement In ac.Elements
                    If Not mPagesVisited.Contains(a) Then
                        a.Enabled = False
                    Else
                        a.Enabled = True
                    End If
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' All four built-in command buttons are hidden every time the wizard customizes them. Page
    ''' changes come only through the accordion and EnableDisableBackForwardButtons.
    ''' </summary>
    Private Sub wizMain_CustomizeCommandButtons(sender As Object, e As CustomizeCommandButtonsEventArgs) Handles wizMain.CustomizeCommandButtons
        e.NextButton.Visible = False
        e.PrevButton.Visible = False
        e.CancelButton.Visible = False
        e.FinishButton.Visible = False

        wizMain.ShowBackButton = False
    End Sub

    ''' <summary>
    ''' While locking is active, marking the event handled swallows clicks on elements not yet
    ''' visited, so they cannot be selected by mouse.
    ''' </summary>
    Private Sub accordionMain_ElementClick(sender As Object, e As ElementClickEventArgs) Handles accordionMain.ElementClick
        If Not mEnableAccordion Then
            If Not mPagesVisited.Contains(e.Element) Then
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Expands the owning group so the selected child is visible, then maps the element's Name to
    ''' its page. Because the match is on the Name string, renaming an element breaks its mapping.
    ''' Names not listed, such as parent groups, leave the page unchanged but still refresh the
    ''' buttons and accordion locking.
    ''' </summary>
    Private Sub accordionMain_SelectedElementChanged(ByVal sender As Object, ByVal e As DevExpress.XtraBars.Navigation.SelectedElementChangedEventArgs) Handles accordionMain.SelectedElementChanged

        If Not e.Element Is Nothing Then
            If Not e.Element.OwnerElement Is Nothing Then
                If Not e.Element.OwnerElement.Expanded Then
                    e.Element.OwnerElement.Expanded = True
                End If

            End If
            Select Case e.Element.Name
                Case "aceSettingsClientContactsParent"
                    wizMain.SelectedPage = wpSettingsClientContacts
                Case "aceSettingsContacts"
                    wizMain.SelectedPage = wpSettingsContacts
                Case "aceServiceRequestSettings"
                    wizMain.SelectedPage = wpSettingsServiceRequest
                Case "aceDocuments"
                    wizMain.SelectedPage = wpDocuments
                Case "aceLinks"
                    wizMain.SelectedPage = wpLinks
                Case "aceOnlinePaymentOptions"
                    wizMain.SelectedPage = wpClientPaymentProvider
                Case "aceEnableDisable"
                    wizMain.SelectedPage = wpEnableDisable
                Case "aceClientsUsingPortal"
                    wizMain.SelectedPage = wpClientList
                Case "ace_Settings_GlobalMisc"
                    wizMain.SelectedPage = wpSettingsGlobalMiscSettings
                Case "aceOnlinePaymentOptionsGlobal"
                    wizMain.SelectedPage = wpGlobalPaymentOptions
            End Select
            EnableDisableBackForwardButtons()
            tuneAccordion()
        End If
    End Sub


End Class
