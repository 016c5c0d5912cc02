Partial Class frmCaliberWebClientWizard
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberWebClientWizard))
        '
        'LayoutControlGroup5
        '
        Me.LayoutControlGroup5.Name = "LayoutControlGroup5"
        Me.LayoutControlGroup5.Size = New System.Drawing.Size(837, 531)
        Me.LayoutControlGroup5.TextVisible = False
        '
        'SimpleLabelItem1
        '
        Me.SimpleLabelItem1.AllowHotTrack = False
        Me.SimpleLabelItem1.AppearanceItemCaption.Options.UseTextOptions = True
        Me.SimpleLabelItem1.AppearanceItemCaption.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.SimpleLabelItem1.Location = New System.Drawing.Point(0, 0)
        Me.SimpleLabelItem1.Name = "SimpleLabelItem1"
        Me.SimpleLabelItem1.Size = New System.Drawing.Size(817, 511)
        Me.SimpleLabelItem1.Text = resources.GetString("SimpleLabelItem1.Text")
        Me.SimpleLabelItem1.TextAlignMode = DevExpress.XtraLayout.TextAlignModeItem.CustomSize
        Me.SimpleLabelItem1.TextSize = New System.Drawing.Size(50, 40)
        '
        'wpSettingsClientContacts
        '
        Me.wpSettingsClientContacts.Controls.Add(Me.layoutControl_Settings_ClientContacts)
        Me.wpSettingsClientContacts.Name = "wpSettingsClientContacts"
        Me.wpSettingsClientContacts.Size = New System.Drawing.Size(837, 531)
        Me.wpSettingsClientContacts.Text = "Settings: Client Contacts (Board Members)"
        '
        'layoutControl_Settings_ClientContacts
        '
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_Invoices_ShowStubImages)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_Invoice_ShowCheckStubs)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_WebLinks)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_UpdateProfile)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_Notifications)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_AllowServiceRequest)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_Maintenance)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_Documents)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_Delinquency)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_Compliance)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_Architectural)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cmbSettings_ClientContacts_ContactGroup)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_AllowClientContacts)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.nud_Settings_Invoice_AllCurrent)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.nud_Settings_Invoice_PastDays)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.nud_Settings_Invoice_Rejected)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.rgInvoiceViewOptions)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cmb_Settings_Invoice_InvoiceStage)
        Me.layoutControl_Settings_ClientContacts.Controls.Add(Me.cb_Settings_ClientContacts_Invoices)
        Me.layoutControl_Settings_ClientContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControl_Settings_ClientContacts.Location = New System.Drawing.Point(0, 0)
        Me.layoutControl_Settings_ClientContacts.Name = "layoutControl_Settings_ClientContacts"
        Me.layoutControl_Settings_ClientContacts.OptionsCustomizationForm.DesignTimeCustomizationFormPositionAndSize = New System.Drawing.Rectangle(2898, 237, 650, 400)
        Me.layoutControl_Settings_ClientContacts.Root = Me.lcgSettings_ClientContact
        Me.layoutControl_Settings_ClientContacts.Size = New System.Drawing.Size(837, 531)
        Me.layoutControl_Settings_ClientContacts.TabIndex = 1
        Me.layoutControl_Settings_ClientContacts.Text = "LayoutControl1"
        '
        'cb_Settings_Invoices_ShowStubImages
        '
        Me.cb_Settings_Invoices_ShowStubImages.Location = New System.Drawing.Point(626, 336)
        Me.cb_Settings_Invoices_ShowStubImages.MenuManager = Me.barManMain
        Me.cb_Settings_Invoices_ShowStubImages.Name = "cb_Settings_Invoices_ShowStubImages"
        Me.cb_Settings_Invoices_ShowStubImages.Properties.Caption = "Show Stub Images"
        Me.cb_Settings_Invoices_ShowStubImages.Size = New System.Drawing.Size(146, 19)
        Me.cb_Settings_Invoices_ShowStubImages.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_Invoices_ShowStubImages.TabIndex = 25
        '
        'barManMain
        '
        Me.barManMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2, Me.Bar3})
        Me.barManMain.DockControls.Add(Me.barDockControlTop)
        Me.barManMain.DockControls.Add(Me.barDockControlBottom)
        Me.barManMain.DockControls.Add(Me.barDockControlLeft)
        Me.barManMain.DockControls.Add(Me.barDockControlRight)
        Me.barManMain.DockControls.Add(Me.tsFilesContainer)
        Me.barManMain.DockControls.Add(Me.tsDocsContainer)
        Me.barManMain.Form = Me
        Me.barManMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.barBtnDocsAddFolder, Me.barBtnDocsAddDoc, Me.barBtnDocsDelete, Me.barBtnDocsHide, Me.barBtnDocsUp, Me.barBtnDocsDown, Me.barBtnFilesView, Me.barBtnFilesAdd, Me.barBtnFilesRename, Me.barBtnFilesDelete, Me.barBtnFilesUp, Me.barBtnFilesDown, Me.BarButtonItem1, Me.brBtn_DeleteEmail})
        Me.barManMain.MaxItemId = 15
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar2.FloatLocation = New System.Drawing.Point(1088, 284)
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnDocsAddFolder), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnDocsAddDoc), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnDocsDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnDocsHide, True), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnDocsUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnDocsDown)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.StandaloneBarDockControl = Me.tsDocsContainer
        Me.Bar2.Text = "Custom 3"
        '
        'barBtnDocsAddFolder
        '
        Me.barBtnDocsAddFolder.Caption = "Add Folder"
        Me.barBtnDocsAddFolder.Id = 0
        Me.barBtnDocsAddFolder.ImageOptions.Image = CType(resources.GetObject("barBtnDocsAddFolder.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnDocsAddFolder.ImageOptions.LargeImage = CType(resources.GetObject("barBtnDocsAddFolder.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnDocsAddFolder.Name = "barBtnDocsAddFolder"
        '
        'barBtnDocsAddDoc
        '
        Me.barBtnDocsAddDoc.Caption = "Add Document"
        Me.barBtnDocsAddDoc.Id = 1
        Me.barBtnDocsAddDoc.ImageOptions.Image = CType(resources.GetObject("barBtnDocsAddDoc.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnDocsAddDoc.ImageOptions.LargeImage = CType(resources.GetObject("barBtnDocsAddDoc.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnDocsAddDoc.Name = "barBtnDocsAddDoc"
        '
        'barBtnDocsDelete
        '
        Me.barBtnDocsDelete.Caption = "Delete"
        Me.barBtnDocsDelete.Id = 2
        Me.barBtnDocsDelete.ImageOptions.Image = CType(resources.GetObject("barBtnDocsDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnDocsDelete.ImageOptions.LargeImage = CType(resources.GetObject("barBtnDocsDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnDocsDelete.Name = "barBtnDocsDelete"
        '
        'barBtnDocsHide
        '
        Me.barBtnDocsHide.Caption = "Hide"
        Me.barBtnDocsHide.Id = 3
        Me.barBtnDocsHide.ImageOptions.Image = CType(resources.GetObject("barBtnDocsHide.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnDocsHide.ImageOptions.LargeImage = CType(resources.GetObject("barBtnDocsHide.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnDocsHide.Name = "barBtnDocsHide"
        '
        'barBtnDocsUp
        '
        Me.barBtnDocsUp.Caption = "Up"
        Me.barBtnDocsUp.Id = 4
        Me.barBtnDocsUp.ImageOptions.Image = CType(resources.GetObject("barBtnDocsUp.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnDocsUp.ImageOptions.LargeImage = CType(resources.GetObject("barBtnDocsUp.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnDocsUp.Name = "barBtnDocsUp"
        '
        'barBtnDocsDown
        '
        Me.barBtnDocsDown.Caption = "Down"
        Me.barBtnDocsDown.Id = 6
        Me.barBtnDocsDown.ImageOptions.Image = CType(resources.GetObject("barBtnDocsDown.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnDocsDown.ImageOptions.LargeImage = CType(resources.GetObject("barBtnDocsDown.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnDocsDown.Name = "barBtnDocsDown"
        '
        'tsDocsContainer
        '
        Me.tsDocsContainer.CausesValidation = False
        Me.tsDocsContainer.Location = New System.Drawing.Point(12, 12)
        Me.tsDocsContainer.Manager = Me.barManMain
        Me.tsDocsContainer.Name = "tsDocsContainer"
        Me.tsDocsContainer.Size = New System.Drawing.Size(301, 31)
        Me.tsDocsContainer.Text = "StandaloneBarDockControl2"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Custom 4"
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar3.FloatLocation = New System.Drawing.Point(1156, 285)
        Me.Bar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnFilesView), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnFilesAdd, True), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnFilesRename), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnFilesDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnFilesUp, True), New DevExpress.XtraBars.LinkPersistInfo(Me.barBtnFilesDown)})
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DisableCustomization = True
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.StandaloneBarDockControl = Me.tsFilesContainer
        Me.Bar3.Text = "Custom 4"
        '
        'barBtnFilesView
        '
        Me.barBtnFilesView.Caption = "View"
        Me.barBtnFilesView.Id = 7
        Me.barBtnFilesView.ImageOptions.Image = CType(resources.GetObject("barBtnFilesView.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnFilesView.ImageOptions.LargeImage = CType(resources.GetObject("barBtnFilesView.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnFilesView.Name = "barBtnFilesView"
        '
        'barBtnFilesAdd
        '
        Me.barBtnFilesAdd.Caption = "Add"
        Me.barBtnFilesAdd.Id = 8
        Me.barBtnFilesAdd.ImageOptions.Image = CType(resources.GetObject("barBtnFilesAdd.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnFilesAdd.ImageOptions.LargeImage = CType(resources.GetObject("barBtnFilesAdd.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnFilesAdd.Name = "barBtnFilesAdd"
        '
        'barBtnFilesRename
        '
        Me.barBtnFilesRename.Caption = "Rename"
        Me.barBtnFilesRename.Id = 9
        Me.barBtnFilesRename.ImageOptions.Image = CType(resources.GetObject("barBtnFilesRename.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnFilesRename.ImageOptions.LargeImage = CType(resources.GetObject("barBtnFilesRename.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnFilesRename.Name = "barBtnFilesRename"
        '
        'barBtnFilesDelete
        '
        Me.barBtnFilesDelete.Caption = "Delete"
        Me.barBtnFilesDelete.Id = 10
        Me.barBtnFilesDelete.ImageOptions.Image = CType(resources.GetObject("barBtnFilesDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnFilesDelete.ImageOptions.LargeImage = CType(resources.GetObject("barBtnFilesDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnFilesDelete.Name = "barBtnFilesDelete"
        '
        'barBtnFilesUp
        '
        Me.barBtnFilesUp.Caption = "Up"
        Me.barBtnFilesUp.Id = 11
        Me.barBtnFilesUp.ImageOptions.Image = CType(resources.GetObject("barBtnFilesUp.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnFilesUp.ImageOptions.LargeImage = CType(resources.GetObject("barBtnFilesUp.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnFilesUp.Name = "barBtnFilesUp"
        '
        'barBtnFilesDown
        '
        Me.barBtnFilesDown.Caption = "Down"
        Me.barBtnFilesDown.Id = 12
        Me.barBtnFilesDown.ImageOptions.Image = CType(resources.GetObject("barBtnFilesDown.ImageOptions.Image"), System.Drawing.Image)
        Me.barBtnFilesDown.ImageOptions.LargeImage = CType(resources.GetObject("barBtnFilesDown.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.barBtnFilesDown.Name = "barBtnFilesDown"
        '
        'tsFilesContainer
        '
        Me.tsFilesContainer.CausesValidation = False
        Me.tsFilesContainer.Location = New System.Drawing.Point(317, 12)
        Me.tsFilesContainer.Manager = Me.barManMain
        Me.tsFilesContainer.Name = "tsFilesContainer"
        Me.tsFilesContainer.Size = New System.Drawing.Size(508, 31)
        Me.tsFilesContainer.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barManMain
        Me.barDockControlTop.Size = New System.Drawing.Size(1103, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 723)
        Me.barDockControlBottom.Manager = Me.barManMain
        Me.barDockControlBottom.Size = New System.Drawing.Size(1103, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.barManMain
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 723)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1103, 0)
        Me.barDockControlRight.Manager = Me.barManMain
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 723)
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "Settings Type"
        Me.BarButtonItem1.Id = 13
        Me.BarButtonItem1.ImageOptions.Image = CType(resources.GetObject("BarButtonItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarButtonItem1.ImageOptions.LargeImage = CType(resources.GetObject("BarButtonItem1.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'brBtn_DeleteEmail
        '
        Me.brBtn_DeleteEmail.Caption = "Delete"
        Me.brBtn_DeleteEmail.Id = 14
        Me.brBtn_DeleteEmail.Name = "brBtn_DeleteEmail"
        '
        'lb_Settings_ServiceRequest_Emails
        '
        Me.lb_Settings_ServiceRequest_Emails.Cursor = System.Windows.Forms.Cursors.Default
        Me.lb_Settings_ServiceRequest_Emails.Location = New System.Drawing.Point(36, 186)
        Me.lb_Settings_ServiceRequest_Emails.Name = "lb_Settings_ServiceRequest_Emails"
        Me.barManMain.SetPopupContextMenu(Me.lb_Settings_ServiceRequest_Emails, Me.popMenuEmails)
        Me.lb_Settings_ServiceRequest_Emails.Size = New System.Drawing.Size(765, 309)
        Me.lb_Settings_ServiceRequest_Emails.StyleController = Me.layoutControlSettings_ServiceRequestEmail
        Me.lb_Settings_ServiceRequest_Emails.TabIndex = 9
        '
        'layoutControlSettings_ServiceRequestEmail
        '
        Me.layoutControlSettings_ServiceRequestEmail.Controls.Add(Me.btn_Settings_ServiceRequest_AddNewEmail)
        Me.layoutControlSettings_ServiceRequestEmail.Controls.Add(Me.txt_Settings_ServiceRequest_Email)
        Me.layoutControlSettings_ServiceRequestEmail.Controls.Add(Me.lb_Settings_ServiceRequest_Emails)
        Me.layoutControlSettings_ServiceRequestEmail.Controls.Add(Me.btn_Settings_ServiceRequest_UseGlobal)
        Me.layoutControlSettings_ServiceRequestEmail.Controls.Add(Me.cb_Settings_ServiceRequest_ToFollowingEmails)
        Me.layoutControlSettings_ServiceRequestEmail.Controls.Add(Me.cb_Settings_ServiceRequest_ToManager)
        Me.layoutControlSettings_ServiceRequestEmail.Controls.Add(Me.cb_Settings_ServiceRequestSendEmail)
        Me.layoutControlSettings_ServiceRequestEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.layoutControlSettings_ServiceRequestEmail.Location = New System.Drawing.Point(0, 0)
        Me.layoutControlSettings_ServiceRequestEmail.Name = "layoutControlSettings_ServiceRequestEmail"
        Me.layoutControlSettings_ServiceRequestEmail.Root = Me.LayoutControlGroup2
        Me.layoutControlSettings_ServiceRequestEmail.Size = New System.Drawing.Size(837, 531)
        Me.layoutControlSettings_ServiceRequestEmail.TabIndex = 0
        Me.layoutControlSettings_ServiceRequestEmail.Text = "LayoutControl1"
        '
        'btn_Settings_ServiceRequest_AddNewEmail
        '
        Me.btn_Settings_ServiceRequest_AddNewEmail.Enabled = False
        Me.btn_Settings_ServiceRequest_AddNewEmail.ImageOptions.Image = CType(resources.GetObject("btn_Settings_ServiceRequest_AddNewEmail.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_Settings_ServiceRequest_AddNewEmail.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btn_Settings_ServiceRequest_AddNewEmail.Location = New System.Drawing.Point(420, 144)
        Me.btn_Settings_ServiceRequest_AddNewEmail.Name = "btn_Settings_ServiceRequest_AddNewEmail"
        Me.btn_Settings_ServiceRequest_AddNewEmail.Size = New System.Drawing.Size(136, 22)
        Me.btn_Settings_ServiceRequest_AddNewEmail.StyleController = Me.layoutControlSettings_ServiceRequestEmail
        Me.btn_Settings_ServiceRequest_AddNewEmail.TabIndex = 11
        Me.btn_Settings_ServiceRequest_AddNewEmail.Text = "Add Email"
        '
        'txt_Settings_ServiceRequest_Email
        '
        Me.txt_Settings_ServiceRequest_Email.Location = New System.Drawing.Point(91, 144)
        Me.txt_Settings_ServiceRequest_Email.MenuManager = Me.barManMain
        Me.txt_Settings_ServiceRequest_Email.Name = "txt_Settings_ServiceRequest_Email"
        Me.txt_Settings_ServiceRequest_Email.Properties.ValidateOnEnterKey = True
        Me.txt_Settings_ServiceRequest_Email.Size = New System.Drawing.Size(325, 20)
        Me.txt_Settings_ServiceRequest_Email.StyleController = Me.layoutControlSettings_ServiceRequestEmail
        Me.txt_Settings_ServiceRequest_Email.TabIndex = 10
        '
        'btn_Settings_ServiceRequest_UseGlobal
        '
        Me.btn_Settings_ServiceRequest_UseGlobal.ImageOptions.Image = CType(resources.GetObject("btn_Settings_ServiceRequest_UseGlobal.ImageOptions.Image"), System.Drawing.Image)
        Me.btn_Settings_ServiceRequest_UseGlobal.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btn_Settings_ServiceRequest_UseGlobal.Location = New System.Drawing.Point(625, 12)
        Me.btn_Settings_ServiceRequest_UseGlobal.Name = "btn_Settings_ServiceRequest_UseGlobal"
        Me.btn_Settings_ServiceRequest_UseGlobal.Size = New System.Drawing.Size(200, 22)
        Me.btn_Settings_ServiceRequest_UseGlobal.StyleController = Me.layoutControlSettings_ServiceRequestEmail
        Me.btn_Settings_ServiceRequest_UseGlobal.TabIndex = 8
        Me.btn_Settings_ServiceRequest_UseGlobal.Text = "Reset To Global Settings"
        '
        'cb_Settings_ServiceRequest_ToFollowingEmails
        '
        Me.cb_Settings_ServiceRequest_ToFollowingEmails.Location = New System.Drawing.Point(24, 91)
        Me.cb_Settings_ServiceRequest_ToFollowingEmails.Name = "cb_Settings_ServiceRequest_ToFollowingEmails"
        Me.cb_Settings_ServiceRequest_ToFollowingEmails.Properties.Caption = "Send To The Following Email Address(es) "
        Me.cb_Settings_ServiceRequest_ToFollowingEmails.Size = New System.Drawing.Size(789, 19)
        Me.cb_Settings_ServiceRequest_ToFollowingEmails.StyleController = Me.layoutControlSettings_ServiceRequestEmail
        Me.cb_Settings_ServiceRequest_ToFollowingEmails.TabIndex = 6
        '
        'cb_Settings_ServiceRequest_ToManager
        '
        Me.cb_Settings_ServiceRequest_ToManager.Location = New System.Drawing.Point(24, 68)
        Me.cb_Settings_ServiceRequest_ToManager.Name = "cb_Settings_ServiceRequest_ToManager"
        Me.cb_Settings_ServiceRequest_ToManager.Properties.Caption = "Send To Manager"
        Me.cb_Settings_ServiceRequest_ToManager.Size = New System.Drawing.Size(789, 19)
        Me.cb_Settings_ServiceRequest_ToManager.StyleController = Me.layoutControlSettings_ServiceRequestEmail
        Me.cb_Settings_ServiceRequest_ToManager.TabIndex = 5
        '
        'cb_Settings_ServiceRequestSendEmail
        '
        Me.cb_Settings_ServiceRequestSendEmail.Location = New System.Drawing.Point(12, 12)
        Me.cb_Settings_ServiceRequestSendEmail.Name = "cb_Settings_ServiceRequestSendEmail"
        Me.cb_Settings_ServiceRequestSendEmail.Properties.Caption = "Send email upon receipt of a new Service Request"
        Me.cb_Settings_ServiceRequestSendEmail.Size = New System.Drawing.Size(609, 19)
        Me.cb_Settings_ServiceRequestSendEmail.StyleController = Me.layoutControlSettings_ServiceRequestEmail
        Me.cb_Settings_ServiceRequestSendEmail.TabIndex = 4
        '
        'LayoutControlGroup2
        '
        Me.LayoutControlGroup2.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.LayoutControlGroup2.GroupBordersVisible = False
        Me.LayoutControlGroup2.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem12, Me.lci_Settings_ServiceRequest_BtnResetToGlobal, Me.lcg_Settings_ServiceRequest_Settings})
        Me.LayoutControlGroup2.Name = "LayoutControlGroup2"
        Me.LayoutControlGroup2.Size = New System.Drawing.Size(837, 531)
        Me.LayoutControlGroup2.TextVisible = False
        '
        'LayoutControlItem12
        '
        Me.LayoutControlItem12.Control = Me.cb_Settings_ServiceRequestSendEmail
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(613, 26)
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem12.TextVisible = False
        '
        'lci_Settings_ServiceRequest_BtnResetToGlobal
        '
        Me.lci_Settings_ServiceRequest_BtnResetToGlobal.Control = Me.btn_Settings_ServiceRequest_UseGlobal
        Me.lci_Settings_ServiceRequest_BtnResetToGlobal.Location = New System.Drawing.Point(613, 0)
        Me.lci_Settings_ServiceRequest_BtnResetToGlobal.Name = "lci_Settings_ServiceRequest_BtnResetToGlobal"
        Me.lci_Settings_ServiceRequest_BtnResetToGlobal.Size = New System.Drawing.Size(204, 26)
        Me.lci_Settings_ServiceRequest_BtnResetToGlobal.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_Settings_ServiceRequest_BtnResetToGlobal.TextVisible = False
        '
        'lcg_Settings_ServiceRequest_Settings
        '
        Me.lcg_Settings_ServiceRequest_Settings.Enabled = False
        Me.lcg_Settings_ServiceRequest_Settings.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.LayoutControlItem13, Me.LayoutControlItem14, Me.lcg_ServiceRequest_OtherEmails})
        Me.lcg_Settings_ServiceRequest_Settings.Location = New System.Drawing.Point(0, 26)
        Me.lcg_Settings_ServiceRequest_Settings.Name = "lcg_Settings_ServiceRequest_Settings"
        Me.lcg_Settings_ServiceRequest_Settings.Size = New System.Drawing.Size(817, 485)
        Me.lcg_Settings_ServiceRequest_Settings.Text = "Service Request Email Settings"
        '
        'LayoutControlItem13
        '
        Me.LayoutControlItem13.Control = Me.cb_Settings_ServiceRequest_ToManager
        Me.LayoutControlItem13.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(793, 23)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        '
        'LayoutControlItem14
        '
        Me.LayoutControlItem14.Control = Me.cb_Settings_ServiceRequest_ToFollowingEmails
        Me.LayoutControlItem14.Location = New System.Drawing.Point(0, 23)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(793, 23)
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        '
        'lcg_ServiceRequest_OtherEmails
        '
        Me.lcg_ServiceRequest_OtherEmails.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lci_Settings_ServiceRequest_lbEmails, Me.lci_Settings_ServiceRequest_txtEmail, Me.lci_Settings_ServiceRequest_btnAddEmail, Me.EmptySpaceItem7})
        Me.lcg_ServiceRequest_OtherEmails.Location = New System.Drawing.Point(0, 46)
        Me.lcg_ServiceRequest_OtherEmails.Name = "lcg_ServiceRequest_OtherEmails"
        Me.lcg_ServiceRequest_OtherEmails.Size = New System.Drawing.Size(793, 397)
        Me.lcg_ServiceRequest_OtherEmails.Text = "Additional Emails:"
        '
        'lci_Settings_ServiceRequest_lbEmails
        '
        Me.lci_Settings_ServiceRequest_lbEmails.Control = Me.lb_Settings_ServiceRequest_Emails
        Me.lci_Settings_ServiceRequest_lbEmails.Location = New System.Drawing.Point(0, 26)
        Me.lci_Settings_ServiceRequest_lbEmails.Name = "lci_Settings_ServiceRequest_lbEmails"
        Me.lci_Settings_ServiceRequest_lbEmails.Size = New System.Drawing.Size(769, 329)
        Me.lci_Settings_ServiceRequest_lbEmails.Text = "Emails:"
        Me.lci_Settings_ServiceRequest_lbEmails.TextLocation = DevExpress.Utils.Locations.Top
        Me.lci_Settings_ServiceRequest_lbEmails.TextSize = New System.Drawing.Size(52, 13)
        '
        'lci_Settings_ServiceRequest_txtEmail
        '
        Me.lci_Settings_ServiceRequest_txtEmail.Control = Me.txt_Settings_ServiceRequest_Email
        Me.lci_Settings_ServiceRequest_txtEmail.Location = New System.Drawing.Point(0, 0)
        Me.lci_Settings_ServiceRequest_txtEmail.Name = "lci_Settings_ServiceRequest_txtEmail"
        Me.lci_Settings_ServiceRequest_txtEmail.Size = New System.Drawing.Size(384, 26)
        Me.lci_Settings_ServiceRequest_txtEmail.Text = "New Email:"
        Me.lci_Settings_ServiceRequest_txtEmail.TextSize = New System.Drawing.Size(52, 13)
        '
        'lci_Settings_ServiceRequest_btnAddEmail
        '
        Me.lci_Settings_ServiceRequest_btnAddEmail.Control = Me.btn_Settings_ServiceRequest_AddNewEmail
        Me.lci_Settings_ServiceRequest_btnAddEmail.Location = New System.Drawing.Point(384, 0)
        Me.lci_Settings_ServiceRequest_btnAddEmail.Name = "lci_Settings_ServiceRequest_btnAddEmail"
        Me.lci_Settings_ServiceRequest_btnAddEmail.Size = New System.Drawing.Size(140, 26)
        Me.lci_Settings_ServiceRequest_btnAddEmail.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_Settings_ServiceRequest_btnAddEmail.TextVisible = False
        '
        'EmptySpaceItem7
        '
        Me.EmptySpaceItem7.AllowHotTrack = False
        Me.EmptySpaceItem7.Location = New System.Drawing.Point(524, 0)
        Me.EmptySpaceItem7.Name = "EmptySpaceItem7"
        Me.EmptySpaceItem7.Size = New System.Drawing.Size(245, 26)
        Me.EmptySpaceItem7.TextSize = New System.Drawing.Size(0, 0)
        '
        'popMenuEmails
        '
        Me.popMenuEmails.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.brBtn_DeleteEmail)})
        Me.popMenuEmails.Manager = Me.barManMain
        Me.popMenuEmails.Name = "popMenuEmails"
        '
        'cb_Settings_Invoice_ShowCheckStubs
        '
        Me.cb_Settings_Invoice_ShowCheckStubs.Location = New System.Drawing.Point(626, 313)
        Me.cb_Settings_Invoice_ShowCheckStubs.MenuManager = Me.barManMain
        Me.cb_Settings_Invoice_ShowCheckStubs.Name = "cb_Settings_Invoice_ShowCheckStubs"
        Me.cb_Settings_Invoice_ShowCheckStubs.Properties.Caption = "Show Check Images"
        Me.cb_Settings_Invoice_ShowCheckStubs.Size = New System.Drawing.Size(146, 19)
        Me.cb_Settings_Invoice_ShowCheckStubs.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_Invoice_ShowCheckStubs.TabIndex = 24
        '
        'cb_Settings_ClientContacts_WebLinks
        '
        Me.cb_Settings_ClientContacts_WebLinks.Location = New System.Drawing.Point(24, 207)
        Me.cb_Settings_ClientContacts_WebLinks.Name = "cb_Settings_ClientContacts_WebLinks"
        Me.cb_Settings_ClientContacts_WebLinks.Properties.Caption = "Web Links"
        Me.cb_Settings_ClientContacts_WebLinks.Size = New System.Drawing.Size(772, 19)
        Me.cb_Settings_ClientContacts_WebLinks.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_WebLinks.TabIndex = 15
        '
        'cb_Settings_ClientContacts_UpdateProfile
        '
        Me.cb_Settings_ClientContacts_UpdateProfile.Location = New System.Drawing.Point(412, 184)
        Me.cb_Settings_ClientContacts_UpdateProfile.Name = "cb_Settings_ClientContacts_UpdateProfile"
        Me.cb_Settings_ClientContacts_UpdateProfile.Properties.Caption = "Update Profile"
        Me.cb_Settings_ClientContacts_UpdateProfile.Size = New System.Drawing.Size(384, 19)
        Me.cb_Settings_ClientContacts_UpdateProfile.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_UpdateProfile.TabIndex = 14
        '
        'cb_Settings_ClientContacts_Notifications
        '
        Me.cb_Settings_ClientContacts_Notifications.Location = New System.Drawing.Point(24, 184)
        Me.cb_Settings_ClientContacts_Notifications.Name = "cb_Settings_ClientContacts_Notifications"
        Me.cb_Settings_ClientContacts_Notifications.Properties.Caption = "Notifications"
        Me.cb_Settings_ClientContacts_Notifications.Size = New System.Drawing.Size(384, 19)
        Me.cb_Settings_ClientContacts_Notifications.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_Notifications.TabIndex = 13
        '
        'cb_Settings_ClientContacts_AllowServiceRequest
        '
        Me.cb_Settings_ClientContacts_AllowServiceRequest.Location = New System.Drawing.Point(412, 161)
        Me.cb_Settings_ClientContacts_AllowServiceRequest.Name = "cb_Settings_ClientContacts_AllowServiceRequest"
        Me.cb_Settings_ClientContacts_AllowServiceRequest.Properties.Caption = "Allow Service Requests"
        Me.cb_Settings_ClientContacts_AllowServiceRequest.Size = New System.Drawing.Size(384, 19)
        Me.cb_Settings_ClientContacts_AllowServiceRequest.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_AllowServiceRequest.TabIndex = 12
        '
        'cb_Settings_ClientContacts_Maintenance
        '
        Me.cb_Settings_ClientContacts_Maintenance.Location = New System.Drawing.Point(24, 161)
        Me.cb_Settings_ClientContacts_Maintenance.Name = "cb_Settings_ClientContacts_Maintenance"
        Me.cb_Settings_ClientContacts_Maintenance.Properties.Caption = "Maintenance"
        Me.cb_Settings_ClientContacts_Maintenance.Size = New System.Drawing.Size(384, 19)
        Me.cb_Settings_ClientContacts_Maintenance.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_Maintenance.TabIndex = 11
        '
        'cb_Settings_ClientContacts_Documents
        '
        Me.cb_Settings_ClientContacts_Documents.Location = New System.Drawing.Point(412, 138)
        Me.cb_Settings_ClientContacts_Documents.Name = "cb_Settings_ClientContacts_Documents"
        Me.cb_Settings_ClientContacts_Documents.Properties.Caption = "Documents"
        Me.cb_Settings_ClientContacts_Documents.Size = New System.Drawing.Size(384, 19)
        Me.cb_Settings_ClientContacts_Documents.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_Documents.TabIndex = 9
        '
        'cb_Settings_ClientContacts_Delinquency
        '
        Me.cb_Settings_ClientContacts_Delinquency.Location = New System.Drawing.Point(24, 138)
        Me.cb_Settings_ClientContacts_Delinquency.Name = "cb_Settings_ClientContacts_Delinquency"
        Me.cb_Settings_ClientContacts_Delinquency.Properties.Caption = "Delinquency"
        Me.cb_Settings_ClientContacts_Delinquency.Size = New System.Drawing.Size(384, 19)
        Me.cb_Settings_ClientContacts_Delinquency.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_Delinquency.TabIndex = 8
        '
        'cb_Settings_ClientContacts_Compliance
        '
        Me.cb_Settings_ClientContacts_Compliance.Location = New System.Drawing.Point(412, 115)
        Me.cb_Settings_ClientContacts_Compliance.Name = "cb_Settings_ClientContacts_Compliance"
        Me.cb_Settings_ClientContacts_Compliance.Properties.Caption = "Compliance"
        Me.cb_Settings_ClientContacts_Compliance.Size = New System.Drawing.Size(384, 19)
        Me.cb_Settings_ClientContacts_Compliance.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_Compliance.TabIndex = 7
        '
        'cb_Settings_ClientContacts_Architectural
        '
        Me.cb_Settings_ClientContacts_Architectural.Location = New System.Drawing.Point(24, 115)
        Me.cb_Settings_ClientContacts_Architectural.Name = "cb_Settings_ClientContacts_Architectural"
        Me.cb_Settings_ClientContacts_Architectural.Properties.Caption = "Architectural"
        Me.cb_Settings_ClientContacts_Architectural.Size = New System.Drawing.Size(384, 19)
        Me.cb_Settings_ClientContacts_Architectural.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_Architectural.TabIndex = 6
        '
        'cmbSettings_ClientContacts_ContactGroup
        '
        Me.cmbSettings_ClientContacts_ContactGroup.Location = New System.Drawing.Point(12, 61)
        Me.cmbSettings_ClientContacts_ContactGroup.Name = "cmbSettings_ClientContacts_ContactGroup"
        Me.cmbSettings_ClientContacts_ContactGroup.Properties.AllowMouseWheel = False
        Me.cmbSettings_ClientContacts_ContactGroup.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbSettings_ClientContacts_ContactGroup.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmbSettings_ClientContacts_ContactGroup.Size = New System.Drawing.Size(436, 20)
        Me.cmbSettings_ClientContacts_ContactGroup.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cmbSettings_ClientContacts_ContactGroup.TabIndex = 5
        '
        'cb_Settings_ClientContacts_AllowClientContacts
        '
        Me.cb_Settings_ClientContacts_AllowClientContacts.Location = New System.Drawing.Point(12, 12)
        Me.cb_Settings_ClientContacts_AllowClientContacts.Name = "cb_Settings_ClientContacts_AllowClientContacts"
        Me.cb_Settings_ClientContacts_AllowClientContacts.Properties.Caption = "Allow Client Contacts"
        Me.cb_Settings_ClientContacts_AllowClientContacts.Size = New System.Drawing.Size(796, 19)
        Me.cb_Settings_ClientContacts_AllowClientContacts.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_AllowClientContacts.TabIndex = 4
        '
        'nud_Settings_Invoice_AllCurrent
        '
        Me.nud_Settings_Invoice_AllCurrent.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nud_Settings_Invoice_AllCurrent.Location = New System.Drawing.Point(368, 439)
        Me.nud_Settings_Invoice_AllCurrent.Name = "nud_Settings_Invoice_AllCurrent"
        Me.nud_Settings_Invoice_AllCurrent.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nud_Settings_Invoice_AllCurrent.Properties.IsFloatValue = False
        Me.nud_Settings_Invoice_AllCurrent.Properties.Mask.EditMask = "N00"
        Me.nud_Settings_Invoice_AllCurrent.Properties.MaxValue = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nud_Settings_Invoice_AllCurrent.Size = New System.Drawing.Size(312, 20)
        Me.nud_Settings_Invoice_AllCurrent.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.nud_Settings_Invoice_AllCurrent.TabIndex = 20
        '
        'nud_Settings_Invoice_PastDays
        '
        Me.nud_Settings_Invoice_PastDays.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nud_Settings_Invoice_PastDays.Location = New System.Drawing.Point(368, 463)
        Me.nud_Settings_Invoice_PastDays.Name = "nud_Settings_Invoice_PastDays"
        Me.nud_Settings_Invoice_PastDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nud_Settings_Invoice_PastDays.Properties.IsFloatValue = False
        Me.nud_Settings_Invoice_PastDays.Properties.Mask.EditMask = "N00"
        Me.nud_Settings_Invoice_PastDays.Properties.MaxValue = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nud_Settings_Invoice_PastDays.Size = New System.Drawing.Size(312, 20)
        Me.nud_Settings_Invoice_PastDays.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.nud_Settings_Invoice_PastDays.TabIndex = 19
        '
        'nud_Settings_Invoice_Rejected
        '
        Me.nud_Settings_Invoice_Rejected.EditValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nud_Settings_Invoice_Rejected.Location = New System.Drawing.Point(368, 487)
        Me.nud_Settings_Invoice_Rejected.Name = "nud_Settings_Invoice_Rejected"
        Me.nud_Settings_Invoice_Rejected.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nud_Settings_Invoice_Rejected.Properties.IsFloatValue = False
        Me.nud_Settings_Invoice_Rejected.Properties.Mask.EditMask = "N00"
        Me.nud_Settings_Invoice_Rejected.Properties.MaxValue = New Decimal(New Integer() {2147483647, 0, 0, 0})
        Me.nud_Settings_Invoice_Rejected.Size = New System.Drawing.Size(312, 20)
        Me.nud_Settings_Invoice_Rejected.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.nud_Settings_Invoice_Rejected.TabIndex = 21
        '
        'rgInvoiceViewOptions
        '
        Me.rgInvoiceViewOptions.Location = New System.Drawing.Point(48, 313)
        Me.rgInvoiceViewOptions.Name = "rgInvoiceViewOptions"
        Me.rgInvoiceViewOptions.Properties.AllowMouseWheel = False
        Me.rgInvoiceViewOptions.Properties.Columns = 1
        Me.rgInvoiceViewOptions.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "All Invoices (regardless of stage)"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Invoices at or after this stage:")})
        Me.rgInvoiceViewOptions.Size = New System.Drawing.Size(381, 40)
        Me.rgInvoiceViewOptions.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.rgInvoiceViewOptions.TabIndex = 23
        '
        'cmb_Settings_Invoice_InvoiceStage
        '
        Me.cmb_Settings_Invoice_InvoiceStage.Location = New System.Drawing.Point(48, 373)
        Me.cmb_Settings_Invoice_InvoiceStage.Name = "cmb_Settings_Invoice_InvoiceStage"
        Me.cmb_Settings_Invoice_InvoiceStage.Properties.AllowMouseWheel = False
        Me.cmb_Settings_Invoice_InvoiceStage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmb_Settings_Invoice_InvoiceStage.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.cmb_Settings_Invoice_InvoiceStage.Size = New System.Drawing.Size(381, 20)
        Me.cmb_Settings_Invoice_InvoiceStage.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cmb_Settings_Invoice_InvoiceStage.TabIndex = 22
        '
        'cb_Settings_ClientContacts_Invoices
        '
        Me.cb_Settings_ClientContacts_Invoices.Location = New System.Drawing.Point(24, 230)
        Me.cb_Settings_ClientContacts_Invoices.Name = "cb_Settings_ClientContacts_Invoices"
        Me.cb_Settings_ClientContacts_Invoices.Properties.Caption = "Show Invoices"
        Me.cb_Settings_ClientContacts_Invoices.Size = New System.Drawing.Size(772, 19)
        Me.cb_Settings_ClientContacts_Invoices.StyleController = Me.layoutControl_Settings_ClientContacts
        Me.cb_Settings_ClientContacts_Invoices.TabIndex = 17
        '
        'lcgSettings_ClientContact
        '
        Me.lcgSettings_ClientContact.EnableIndentsWithoutBorders = DevExpress.Utils.DefaultBoolean.[True]
        Me.lcgSettings_ClientContact.GroupBordersVisible = False
        Me.lcgSettings_ClientContact.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lci_Settings_ClientContacts_AllowClientContacts, Me.lcg_Settings_ClientContacts_Group, Me.lci_Settings_ClientContacts_cmbContactGroup, Me.EmptySpaceItem3, Me.EmptySpaceItem4})
        Me.lcgSettings_ClientContact.Name = "Root"
        Me.lcgSettings_ClientContact.Size = New System.Drawing.Size(820, 555)
        Me.lcgSettings_ClientContact.TextVisible = False
        '
        'lci_Settings_ClientContacts_AllowClientContacts
        '
        Me.lci_Settings_ClientContacts_AllowClientContacts.Control = Me.cb_Settings_ClientContacts_AllowClientContacts
        Me.lci_Settings_ClientContacts_AllowClientContacts.Location = New System.Drawing.Point(0, 0)
        Me.lci_Settings_ClientContacts_AllowClientContacts.Name = "lci_Settings_ClientContacts_AllowClientContacts"
        Me.lci_Settings_ClientContacts_AllowClientContacts.Size = New System.Drawing.Size(800, 23)
        Me.lci_Settings_ClientContacts_AllowClientContacts.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_Settings_ClientContacts_AllowClientContacts.TextVisible = False
        '
        'lcg_Settings_ClientContacts_Group
        '
        Me.lcg_Settings_ClientContacts_Group.Items.AddRange(New DevExpress.XtraLayout.BaseLayoutItem() {Me.lci_Settings_ClientContacts_Architectural, Me.lci_Settings_ClientContacts_Delinquency, Me.lci_Settings_ClientContacts_Compliance, Me.lci_Settings_ClientContacts_Documents, Me.lci_Settings_ClientContacts_Maintenance, Me.lci_Settings_ClientContacts_AllowServiceRequests, Me.lci_Settings_ClientContacts_Notifications, Me.lci_Settings_ClientContacts_UpdateProfile, Me.lci_Settings_ClientContacts_WebLinks, Me.LayoutControlItem20, Me.lcg_Settings_ClientContacts_InvoiceSettings})
        Me.lcg_Settings_ClientContacts_Group.Location = New System.Drawing.Point(0, 73)
        Me.lcg_Settings_ClientContacts_Group.Name = "lcg_Settings_ClientContacts_Group"
        Me.lcg_Settings_ClientContacts_Group.Size = New System.Drawing.Size(800, 462)
        Me.lcg_Settings_ClientContacts_Group.Text = "Contact Group Settings:"
        '
        'lci_Settings_ClientContacts_Architectural
        '
        Me.lci_Settings_ClientContacts_Architectural.Control = Me.cb_Settings_ClientContacts_Architectural
        Me.lci_Settings_ClientContacts_Architectural.Location = New System.Drawing.Point(0, 0)
        Me.lci_Settings_ClientContacts_Architectural.Name = "lci_Settings_ClientContacts_Architectural"
        Me.lci_Settings_ClientContacts_Architectural.Size = New System.Drawing.Size(388, 23)
        Me.lci_Settings_ClientContacts_Architectural.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_Settings_ClientContacts_Architectural.TextVisible = False
        '
        'lci_Settings_ClientContacts_Delinquency
        '
        Me.lci_Settings_ClientContacts_Delinquency.Control = Me.cb_Settings_ClientContacts_Delinquency
        Me.lci_Settings_ClientContacts_Delinquency.Location = New System.Drawing.Point(0, 23)
        Me.lci_Settings_ClientContacts_Delinquency.Name = "lci_Settings_ClientContacts_Delinquency"
        Me.lci_Settings_ClientContacts_Delinquency.Size = New System.Drawing.Size(388, 23)
        Me.lci_Settings_ClientContacts_Delinquency.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_Settings_ClientContacts_Delinquency.TextVisible = False
        '
        'lci_Settings_ClientContacts_Compliance
        '
        Me.lci_Settings_ClientContacts_Compliance.Control = Me.cb_Settings_ClientContacts_Compliance
        Me.lci_Settings_ClientContacts_Compliance.Location = New System.Drawing.Point(388, 0)
        Me.lci_Settings_ClientContacts_Compliance.Name = "lci_Settings_ClientContacts_Compliance"
        Me.lci_Settings_ClientContacts_Compliance.Size = New System.Drawing.Size(388, 23)
        Me.lci_Settings_ClientContacts_Compliance.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_Settings_ClientContacts_Compliance.TextVisible = False
        '
        'lci_Settings_ClientContacts_Documents
        '
        Me.lci_Settings_ClientContacts_Documents.Control = Me.cb_Settings_ClientContacts_Documents
        Me.lci_Settings_ClientContacts_Documents.Location = New System.Drawing.Point(388, 23)
        Me.lci_Settings_ClientContacts_Documents.Name = "lci_Settings_ClientContacts_Documents"
        Me.lci_Settings_ClientContacts_Documents.Size = New System.Drawing.Size(388, 23)
        Me.lci_Settings_ClientContacts_Documents.TextSize = New System.Drawing.Size(0, 0)
        Me.lci_Settings_ClientContacts_Documents.TextVisible = False
        '
        'lci_Settings_ClientContacts_Maintenance
        '
        Me.lci_Settings_ClientContacts_Maintenance.Control = Me.cb_Settings_ClientContacts_Maintenance
        Me.lci_Settings_ClientContacts_Maintenance.Location = New System.Drawing.Point(0, 46)
        Me.lci_Settings_ClientContacts_Maintenance.Name = "lci_Settings_ClientContacts_Maintenance"
        Me.lci_Settings_ClientContacts_Maintenance.Size = New System.Drawing.Size(388, 23)
    End Sub

End Class
