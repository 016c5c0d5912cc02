Partial Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Me.tpSettings.Controls.Add(Me.btnUseGlobalEmailSettings)
        Me.tpSettings.Controls.Add(Me.pnlEmail)
        Me.tpSettings.Controls.Add(Me.chkSendEmail)
        Me.tpSettings.Controls.Add(Me.lstContactGroups)
        Me.tpSettings.Controls.Add(Me.pnlC)
        Me.tpSettings.Controls.Add(Me.chkC)
        Me.tpSettings.Controls.Add(Me.pnlCC)
        Me.tpSettings.Controls.Add(Me.chkCC)
        Me.tpSettings.Name = "tpSettings"
        Me.tpSettings.Size = New System.Drawing.Size(956, 535)
        Me.tpSettings.Text = "Settings"
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Location = New System.Drawing.Point(17, 294)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(366, 64)
        Me.GroupControl1.TabIndex = 19
        Me.GroupControl1.Text = "Service Request Notifications"
        '
        'LabelControl2
        '
        Me.LabelControl2.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl2.Location = New System.Drawing.Point(5, 29)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(310, 26)
        Me.LabelControl2.TabIndex = 0
        Me.LabelControl2.Text = "These settings can also be found in Client Info/Management Setup/Maintenance Tab " & "for those not using the Caliber Portal"
        '
        'btnOpenWizard
        '
        Me.btnOpenWizard.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenWizard.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOpenWizard.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenWizard.ImageKey = ""
        Me.btnOpenWizard.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnOpenWizard.Location = New System.Drawing.Point(734, 323)
        Me.btnOpenWizard.Name = "btnOpenWizard"
        Me.btnOpenWizard.Size = New System.Drawing.Size(114, 23)
        Me.btnOpenWizard.TabIndex = 18
        Me.btnOpenWizard.Text = "Open Wizard"
        Me.btnOpenWizard.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenWizard.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOpenWizard.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOpenWizard.UseVisualStyleBackColor = False
        Me.btnOpenWizard.Visible = False
        '
        'btnUseGlobalEmailSettings
        '
        Me.btnUseGlobalEmailSettings.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnUseGlobalEmailSettings.Appearance.Options.UseFont = True
        Me.btnUseGlobalEmailSettings.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseGlobalEmailSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUseGlobalEmailSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseGlobalEmailSettings.ImageKey = ""
        Me.btnUseGlobalEmailSettings.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnUseGlobalEmailSettings.Location = New System.Drawing.Point(291, 368)
        Me.btnUseGlobalEmailSettings.Name = "btnUseGlobalEmailSettings"
        Me.btnUseGlobalEmailSettings.Size = New System.Drawing.Size(66, 17)
        Me.btnUseGlobalEmailSettings.TabIndex = 17
        Me.btnUseGlobalEmailSettings.Text = "USE GLOBAL"
        Me.btnUseGlobalEmailSettings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseGlobalEmailSettings.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUseGlobalEmailSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUseGlobalEmailSettings.UseVisualStyleBackColor = False
        '
        'pnlEmail
        '
        Me.pnlEmail.BackColor = System.Drawing.Color.Transparent
        Me.pnlEmail.Controls.Add(Me.txtEmail)
        Me.pnlEmail.Controls.Add(Me.chkEmailOther)
        Me.pnlEmail.Controls.Add(Me.chkEmailManager)
        Me.pnlEmail.Enabled = False
        Me.pnlEmail.Location = New System.Drawing.Point(17, 392)
        Me.pnlEmail.Name = "pnlEmail"
        Me.pnlEmail.Size = New System.Drawing.Size(366, 108)
        Me.pnlEmail.TabIndex = 16
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = True
        Me.txtEmail.AcceptsTab = False
        Me.txtEmail.Enabled = False
        Me.txtEmail.Location = New System.Drawing.Point(30, 56)
        Me.txtEmail.MultiLine = True
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEmail.Size = New System.Drawing.Size(319, 40)
        Me.txtEmail.TabIndex = 2
        Me.txtEmail.WordWrap = False
        '
        'chkEmailOther
        '
        Me.chkEmailOther.AutoCheck = False
        Me.chkEmailOther.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailOther.Location = New System.Drawing.Point(10, 19)
        Me.chkEmailOther.Name = "chkEmailOther"
        Me.chkEmailOther.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEmailOther.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.chkEmailOther.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEmailOther.Properties.AutoHeight = False
        Me.chkEmailOther.Properties.Caption = "to the following email address(es) - separate multiple with semicolon (;)"
        Me.chkEmailOther.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailOther.Size = New System.Drawing.Size(352, 31)
        Me.chkEmailOther.TabIndex = 1
        Me.chkEmailOther.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.chkEmailOther.UseVisualStyleBackColor = False
        '
        'chkEmailManager
        '
        Me.chkEmailManager.AutoCheck = False
        Me.chkEmailManager.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailManager.Location = New System.Drawing.Point(10, 3)
        Me.chkEmailManager.Name = "chkEmailManager"
        Me.chkEmailManager.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEmailManager.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailManager.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkEmailManager.Properties.AutoHeight = False
        Me.chkEmailManager.Properties.Caption = "to Manager"
        Me.chkEmailManager.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEmailManager.Size = New System.Drawing.Size(81, 19)
        Me.chkEmailManager.TabIndex = 0
        Me.chkEmailManager.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEmailManager.UseVisualStyleBackColor = False
        '
        'chkSendEmail
        '
        Me.chkSendEmail.AutoCheck = False
        Me.chkSendEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmail.Location = New System.Drawing.Point(17, 368)
        Me.chkSendEmail.Name = "chkSendEmail"
        Me.chkSendEmail.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendEmail.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendEmail.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendEmail.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmail.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSendEmail.Properties.AutoHeight = False
        Me.chkSendEmail.Properties.Caption = "Send email upon receipt of a new Service Request"
        Me.chkSendEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmail.Size = New System.Drawing.Size(266, 19)
        Me.chkSendEmail.TabIndex = 15
        Me.chkSendEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmail.UseVisualStyleBackColor = False
        '
        'lstContactGroups
        '
        Me.lstContactGroups.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstContactGroups.Enabled = False
        Me.lstContactGroups.FormattingEnabled = False
        Me.lstContactGroups.Location = New System.Drawing.Point(17, 31)
        Me.lstContactGroups.Name = "lstContactGroups"
        Me.lstContactGroups.Size = New System.Drawing.Size(149, 246)
        Me.lstContactGroups.Sorted = False
        Me.lstContactGroups.TabIndex = 4
        '
        'pnlC
        '
        Me.pnlC.BackColor = System.Drawing.Color.Transparent
        Me.pnlC.Controls.Add(Me.chkArcNotifyMgmtCo)
        Me.pnlC.Controls.Add(Me.chkACHAllowManual)
        Me.pnlC.Controls.Add(Me.chkACHAllowDistribution)
        Me.pnlC.Controls.Add(Me.chkCNotifications)
        Me.pnlC.Controls.Add(Me.chkCArchitectural)
        Me.pnlC.Controls.Add(Me.chkHideMailMatrix)
        Me.pnlC.Controls.Add(Me.chkCProfileDisplayName)
        Me.pnlC.Controls.Add(Me.chkCServiceRequest)
        Me.pnlC.Controls.Add(Me.txtACHNotice)
        Me.pnlC.Controls.Add(Me.Label7)
        Me.pnlC.Controls.Add(Me.chkCProfileMailingAddress)
        Me.pnlC.Controls.Add(Me.chkCWebLinks)
        Me.pnlC.Controls.Add(Me.chkCProfile)
        Me.pnlC.Controls.Add(Me.chkCMaintenance)
        Me.pnlC.Controls.Add(Me.chkCDocuments)
        Me.pnlC.Controls.Add(Me.chkCCompliance)
        Me.pnlC.Controls.Add(Me.chkCAccounting)
        Me.pnlC.Controls.Add(Me.chkCACHSetup)
        Me.pnlC.Location = New System.Drawing.Point(389, 31)
        Me.pnlC.Name = "pnlC"
        Me.pnlC.Size = New System.Drawing.Size(324, 469)
        Me.pnlC.TabIndex = 3
        '
        'chkArcNotifyMgmtCo
        '
        Me.chkArcNotifyMgmtCo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkArcNotifyMgmtCo.AutoCheck = False
        Me.chkArcNotifyMgmtCo.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkArcNotifyMgmtCo.Location = New System.Drawing.Point(32, 133)
        Me.chkArcNotifyMgmtCo.Name = "chkArcNotifyMgmtCo"
        Me.chkArcNotifyMgmtCo.Properties.Appearance.Options.UseTextOptions = True
        Me.chkArcNotifyMgmtCo.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkArcNotifyMgmtCo.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkArcNotifyMgmtCo.Properties.AutoHeight = False
        Me.chkArcNotifyMgmtCo.Properties.Caption = "Notify Mgmt Co of new Requests"
        Me.chkArcNotifyMgmtCo.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkArcNotifyMgmtCo.Size = New System.Drawing.Size(283, 19)
        Me.chkArcNotifyMgmtCo.TabIndex = 32
        Me.chkArcNotifyMgmtCo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkArcNotifyMgmtCo.UseVisualStyleBackColor = False
        '
        'chkACHAllowManual
        '
        Me.chkACHAllowManual.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkACHAllowManual.AutoCheck = False
        Me.chkACHAllowManual.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHAllowManual.Enabled = False
        Me.chkACHAllowManual.Location = New System.Drawing.Point(159, 27)
        Me.chkACHAllowManual.Name = "chkACHAllowManual"
        Me.chkACHAllowManual.Properties.Appearance.Options.UseTextOptions = True
        Me.chkACHAllowManual.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACHAllowManual.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkACHAllowManual.Properties.AutoHeight = False
        Me.chkACHAllowManual.Properties.Caption = "Allow Manual"
        Me.chkACHAllowManual.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACHAllowManual.Size = New System.Drawing.Size(106, 19)
        Me.chkACHAllowManual.TabIndex = 31
        Me.chkACHAllowManual.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHAllowManual.UseVisualStyleBackColor = False
        '
        'chkACHAllowDistribution
        '
        Me.chkACHAllowDistribution.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkACHAllowDistribution.AutoCheck = False
        Me.chkACHAllowDistribution.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHAllowDistribution.Enabled = False
        Me.chkACHAllowDistribution.Location = New System.Drawing.Point(47, 27)
        Me.chkACHAllowDistribution.Name = "chkACHAllowDistribution"
        Me.chkACHAllowDistribution.Properties.Appearance.Options.UseTextOptions = True
        Me.chkACHAllowDistribution.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACHAllowDistribution.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkACHAllowDistribution.Properties.AutoHeight = False
        Me.chkACHAllowDistribution.Properties.Caption = "Allow Distribution"
        Me.chkACHAllowDistribution.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACHAllowDistribution.Size = New System.Drawing.Size(106, 19)
        Me.chkACHAllowDistribution.TabIndex = 30
        Me.chkACHAllowDistribution.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHAllowDistribution.UseVisualStyleBackColor = False
        '
        'chkCNotifications
        '
        Me.chkCNotifications.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCNotifications.AutoCheck = False
        Me.chkCNotifications.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCNotifications.Location = New System.Drawing.Point(14, 242)
        Me.chkCNotifications.Name = "chkCNotifications"
        Me.chkCNotifications.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCNotifications.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCNotifications.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCNotifications.Properties.AutoHeight = False
        Me.chkCNotifications.Properties.Caption = "Notifications"
        Me.chkCNotifications.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCNotifications.Size = New System.Drawing.Size(201, 19)
        Me.chkCNotifications.TabIndex = 29
        Me.chkCNotifications.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCNotifications.UseVisualStyleBackColor = False
        '
        'chkCArchitectural
        '
        Me.chkCArchitectural.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCArchitectural.AutoCheck = False
        Me.chkCArchitectural.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCArchitectural.Location = New System.Drawing.Point(14, 115)
        Me.chkCArchitectural.Name = "chkCArchitectural"
        Me.chkCArchitectural.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCArchitectural.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCArchitectural.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCArchitectural.Properties.AutoHeight = False
        Me.chkCArchitectural.Properties.Caption = "Architectural"
        Me.chkCArchitectural.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCArchitectural.Size = New System.Drawing.Size(93, 19)
        Me.chkCArchitectural.TabIndex = 28
        Me.chkCArchitectural.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCArchitectural.UseVisualStyleBackColor = False
        '
        'chkHideMailMatrix
        '
        Me.chkHideMailMatrix.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkHideMailMatrix.AutoCheck = False
        Me.chkHideMailMatrix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideMailMatrix.Enabled = False
        Me.chkHideMailMatrix.Location = New System.Drawing.Point(33, 336)
        Me.chkHideMailMatrix.Name = "chkHideMailMatrix"
        Me.chkHideMailMatrix.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkHideMailMatrix.Properties.Appearance.Options.UseBackColor = True
        Me.chkHideMailMatrix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHideMailMatrix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHideMailMatrix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHideMailMatrix.Properties.AutoHeight = False
        Me.chkHideMailMatrix.Properties.Caption = "Hide Mail Matrix"
        Me.chkHideMailMatrix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHideMailMatrix.Size = New System.Drawing.Size(194, 19)
        Me.chkHideMailMatrix.TabIndex = 27
        Me.chkHideMailMatrix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHideMailMatrix.UseVisualStyleBackColor = False
        '
        'chkCProfileDisplayName
        '
        Me.chkCProfileDisplayName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCProfileDisplayName.AutoCheck = False
        Me.chkCProfileDisplayName.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCProfileDisplayName.Enabled = False
        Me.chkCProfileDisplayName.Location = New System.Drawing.Point(33, 313)
        Me.chkCProfileDisplayName.Name = "chkCProfileDisplayName"
        Me.chkCProfileDisplayName.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCProfileDisplayName.Properties.Appearance.Options.UseBackColor = True
        Me.chkCProfileDisplayName.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCProfileDisplayName.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCProfileDisplayName.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCProfileDisplayName.Properties.AutoHeight = False
        Me.chkCProfileDisplayName.Properties.Caption = "Allow updates to display name field"
        Me.chkCProfileDisplayName.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCProfileDisplayName.Size = New System.Drawing.Size(194, 19)
        Me.chkCProfileDisplayName.TabIndex = 26
        Me.chkCProfileDisplayName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCProfileDisplayName.UseVisualStyleBackColor = False
        '
        'chkCServiceRequest
        '
        Me.chkCServiceRequest.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCServiceRequest.AutoCheck = False
        Me.chkCServiceRequest.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCServiceRequest.Enabled = False
        Me.chkCServiceRequest.Location = New System.Drawing.Point(33, 223)
        Me.chkCServiceRequest.Name = "chkCServiceRequest"
        Me.chkCServiceRequest.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCServiceRequest.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCServiceRequest.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCServiceRequest.Properties.AutoHeight = False
        Me.chkCServiceRequest.Properties.Caption = "Allow Service Requests"
        Me.chkCServiceRequest.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCServiceRequest.Size = New System.Drawing.Size(137, 19)
        Me.chkCServiceRequest.TabIndex = 25
        Me.chkCServiceRequest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCServiceRequest.UseVisualStyleBackColor = False
        '
        'txtACHNotice
        '
        Me.txtACHNotice.AcceptsReturn = True
        Me.txtACHNotice.AcceptsTab = False
        Me.txtACHNotice.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtACHNotice.Location = New System.Drawing.Point(76, 59)
        Me.txtACHNotice.MultiLine = True
        Me.txtACHNotice.Name = "txtACHNotice"
        Me.txtACHNotice.Properties.ContextMenuStrip = Me.cmnuACHNotice
        Me.txtACHNotice.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtACHNotice.Size = New System.Drawing.Size(239, 32)
        Me.txtACHNotice.TabIndex = 24
        Me.txtACHNotice.WordWrap = False
        '
        'cmnuACHNotice
        '
        Me.cmnuACHNotice.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UseMasterACHNoticeToolStripMenuItem, Me.ClearToolStripMenuItem})
        Me.cmnuACHNotice.Name = "cmnuACHNotice"
        Me.cmnuACHNotice.Size = New System.Drawing.Size(199, 48)
        '
        'UseMasterACHNoticeToolStripMenuItem
        '
        Me.UseMasterACHNoticeToolStripMenuItem.Name = "UseMasterACHNoticeToolStripMenuItem"
        Me.UseMasterACHNoticeToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.UseMasterACHNoticeToolStripMenuItem.Text = "Use Master ACH Notice"
        '
        'ClearToolStripMenuItem
        '
        Me.ClearToolStripMenuItem.Name = "ClearToolStripMenuItem"
        Me.ClearToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ClearToolStripMenuItem.Text = "Clear"
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(29, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 23
        Me.Label7.Text = "Notice:"
        '
        'chkCProfileMailingAddress
        '
        Me.chkCProfileMailingAddress.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCProfileMailingAddress.AutoCheck = False
        Me.chkCProfileMailingAddress.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCProfileMailingAddress.Location = New System.Drawing.Point(33, 290)
        Me.chkCProfileMailingAddress.Name = "chkCProfileMailingAddress"
        Me.chkCProfileMailingAddress.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCProfileMailingAddress.Properties.Appearance.Options.UseBackColor = True
        Me.chkCProfileMailingAddress.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCProfileMailingAddress.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCProfileMailingAddress.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCProfileMailingAddress.Properties.AutoHeight = False
        Me.chkCProfileMailingAddress.Properties.Caption = "Allow updates to mailing address"
        Me.chkCProfileMailingAddress.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCProfileMailingAddress.Size = New System.Drawing.Size(182, 19)
        Me.chkCProfileMailingAddress.TabIndex = 20
        Me.chkCProfileMailingAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCProfileMailingAddress.UseVisualStyleBackColor = False
        '
        'chkCWebLinks
        '
        Me.chkCWebLinks.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCWebLinks.AutoCheck = False
        Me.chkCWebLinks.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCWebLinks.Location = New System.Drawing.Point(14, 355)
        Me.chkCWebLinks.Name = "chkCWebLinks"
        Me.chkCWebLinks.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCWebLinks.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCWebLinks.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCWebLinks.Properties.AutoHeight = False
        Me.chkCWebLinks.Properties.Caption = "Web Links"
        Me.chkCWebLinks.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCWebLinks.Size = New System.Drawing.Size(74, 19)
        Me.chkCWebLinks.TabIndex = 17
        Me.chkCWebLinks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCWebLinks.UseVisualStyleBackColor = False
        '
        'chkCProfile
        '
        Me.chkCProfile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCProfile.AutoCheck = False
        Me.chkCProfile.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCProfile.Location = New System.Drawing.Point(14, 267)
        Me.chkCProfile.Name = "chkCProfile"
        Me.chkCProfile.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCProfile.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCProfile.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCProfile.Properties.AutoHeight = False
        Me.chkCProfile.Properties.Caption = "Update Profile"
        Me.chkCProfile.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCProfile.Size = New System.Drawing.Size(94, 19)
        Me.chkCProfile.TabIndex = 16
        Me.chkCProfile.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCProfile.UseVisualStyleBackColor = False
        '
        'chkCMaintenance
        '
        Me.chkCMaintenance.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCMaintenance.AutoCheck = False
        Me.chkCMaintenance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCMaintenance.Location = New System.Drawing.Point(14, 200)
        Me.chkCMaintenance.Name = "chkCMaintenance"
        Me.chkCMaintenance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCMaintenance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCMaintenance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCMaintenance.Properties.AutoHeight = False
        Me.chkCMaintenance.Properties.Caption = "Maintenance"
        Me.chkCMaintenance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCMaintenance.Size = New System.Drawing.Size(87, 19)
        Me.chkCMaintenance.TabIndex = 15
        Me.chkCMaintenance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCMaintenance.UseVisualStyleBackColor = False
        '
        'chkCDocuments
        '
        Me.chkCDocuments.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCDocuments.AutoCheck = False
        Me.chkCDocuments.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCDocuments.Location = New System.Drawing.Point(14, 177)
        Me.chkCDocuments.Name = "chkCDocuments"
        Me.chkCDocuments.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCDocuments.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCDocuments.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCDocuments.Properties.AutoHeight = False
        Me.chkCDocuments.Properties.Caption = "Documents"
        Me.chkCDocuments.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCDocuments.Size = New System.Drawing.Size(79, 19)
        Me.chkCDocuments.TabIndex = 14
        Me.chkCDocuments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCDocuments.UseVisualStyleBackColor = False
        '
        'chkCCompliance
        '
        Me.chkCCompliance.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCCompliance.AutoCheck = False
        Me.chkCCompliance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCompliance.Location = New System.Drawing.Point(14, 155)
        Me.chkCCompliance.Name = "chkCCompliance"
        Me.chkCCompliance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCompliance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCompliance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCompliance.Properties.AutoHeight = False
        Me.chkCCompliance.Properties.Caption = "Compliance"
        Me.chkCCompliance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCompliance.Size = New System.Drawing.Size(80, 19)
        Me.chkCCompliance.TabIndex = 13
        Me.chkCCompliance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCompliance.UseVisualStyleBackColor = False
        '
        'chkCAccounting
        '
        Me.chkCAccounting.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCAccounting.AutoCheck = False
        Me.chkCAccounting.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCAccounting.Location = New System.Drawing.Point(14, 95)
        Me.chkCAccounting.Name = "chkCAccounting"
        Me.chkCAccounting.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCAccounting.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCAccounting.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCAccounting.Properties.AutoHeight = False
        Me.chkCAccounting.Properties.Caption = "Accounting"
        Me.chkCAccounting.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCAccounting.Size = New System.Drawing.Size(79, 19)
        Me.chkCAccounting.TabIndex = 12
        Me.chkCAccounting.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCAccounting.UseVisualStyleBackColor = False
        '
        'chkCACHSetup
        '
        Me.chkCACHSetup.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCACHSetup.AutoCheck = False
        Me.chkCACHSetup.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCACHSetup.Location = New System.Drawing.Point(13, 7)
        Me.chkCACHSetup.Name = "chkCACHSetup"
        Me.chkCACHSetup.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCACHSetup.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCACHSetup.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCACHSetup.Properties.AutoHeight = False
        Me.chkCACHSetup.Properties.Caption = "ACH Setup"
        Me.chkCACHSetup.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCACHSetup.Size = New System.Drawing.Size(78, 19)
        Me.chkCACHSetup.TabIndex = 11
        Me.chkCACHSetup.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCACHSetup.UseVisualStyleBackColor = False
        '
        'chkC
        '
        Me.chkC.AutoCheck = False
        Me.chkC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkC.Location = New System.Drawing.Point(389, 12)
        Me.chkC.Name = "chkC"
        Me.chkC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkC.Properties.Appearance.Options.UseBackColor = True
        Me.chkC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkC.Properties.AutoHeight = False
        Me.chkC.Properties.Caption = "Allow Contacts (owners)"
        Me.chkC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkC.Size = New System.Drawing.Size(143, 19)
        Me.chkC.TabIndex = 2
        Me.chkC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkC.UseVisualStyleBackColor = False
        '
        'pnlCC
        '
        Me.pnlCC.BackColor = System.Drawing.Color.Transparent
        Me.pnlCC.Controls.Add(Me.chkCCNotifications)
        Me.pnlCC.Controls.Add(Me.chkCCArchitectural)
        Me.pnlCC.Controls.Add(Me.btnInvoiceSettings)
        Me.pnlCC.Controls.Add(Me.chkCCServiceRequest)
        Me.pnlCC.Controls.Add(Me.chkCCWebLinks)
        Me.pnlCC.Controls.Add(Me.chkCCProfile)
        Me.pnlCC.Controls.Add(Me.chkCCMaintenance)
        Me.pnlCC.Controls.Add(Me.chkCCInvoices)
        Me.pnlCC.Controls.Add(Me.chkCCDocuments)
        Me.pnlCC.Controls.Add(Me.chkCCDelinquency)
        Me.pnlCC.Controls.Add(Me.chkCCCompliance)
        Me.pnlCC.Enabled = False
        Me.pnlCC.Location = New System.Drawing.Point(172, 31)
        Me.pnlCC.Name = "pnlCC"
        Me.pnlCC.Size = New System.Drawing.Size(211, 246)
        Me.pnlCC.TabIndex = 1
        '
        'chkCCNotifications
        '
        Me.chkCCNotifications.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.chkCCNotifications.AutoCheck = False
        Me.chkCCNotifications.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCNotifications.Location = New System.Drawing.Point(16, 168)
        Me.chkCCNotifications.Name = "chkCCNotifications"
        Me.chkCCNotifications.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCNotifications.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCNotifications.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCNotifications.Properties.AutoHeight = False
        Me.chkCCNotifications.Properties.Caption = "Notifications"
        Me.chkCCNotifications.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCNotifications.Size = New System.Drawing.Size(191, 19)
        Me.chkCCNotifications.TabIndex = 30
        Me.chkCCNotifications.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCNotifications.UseVisualStyleBackColor = False
        '
        'chkCCArchitectural
        '
        Me.chkCCArchitectural.AutoCheck = False
        Me.chkCCArchitectural.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCArchitectural.Location = New System.Drawing.Point(16, 8)
        Me.chkCCArchitectural.Name = "chkCCArchitectural"
        Me.chkCCArchitectural.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCArchitectural.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCArchitectural.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCArchitectural.Properties.AutoHeight = False
        Me.chkCCArchitectural.Properties.Caption = "Architectural"
        Me.chkCCArchitectural.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCArchitectural.Size = New System.Drawing.Size(84, 19)
        Me.chkCCArchitectural.TabIndex = 15
        Me.chkCCArchitectural.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCArchitectural.UseVisualStyleBackColor = False
        '
        'btnInvoiceSettings
        '
        Me.btnInvoiceSettings.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInvoiceSettings.Appearance.Options.UseFont = True
        Me.btnInvoiceSettings.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInvoiceSettings.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInvoiceSettings.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInvoiceSettings.ImageKey = ""
        Me.btnInvoiceSettings.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnInvoiceSettings.Location = New System.Drawing.Point(88, 98)
        Me.btnInvoiceSettings.Name = "btnInvoiceSettings"
        Me.btnInvoiceSettings.Size = New System.Drawing.Size(97, 17)
        Me.btnInvoiceSettings.TabIndex = 14
        Me.btnInvoiceSettings.Text = "INVOICE  SETTINGS"
        Me.btnInvoiceSettings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInvoiceSettings.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnInvoiceSettings.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnInvoiceSettings.UseVisualStyleBackColor = False
        Me.btnInvoiceSettings.Visible = False
        '
        'chkCCServiceRequest
        '
        Me.chkCCServiceRequest.AutoCheck = False
        Me.chkCCServiceRequest.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCServiceRequest.Enabled = False
        Me.chkCCServiceRequest.Location = New System.Drawing.Point(33, 143)
        Me.chkCCServiceRequest.Name = "chkCCServiceRequest"
        Me.chkCCServiceRequest.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCServiceRequest.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCServiceRequest.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCServiceRequest.Properties.AutoHeight = False
        Me.chkCCServiceRequest.Properties.Caption = "Allow Service Requests"
        Me.chkCCServiceRequest.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCServiceRequest.Size = New System.Drawing.Size(137, 19)
        Me.chkCCServiceRequest.TabIndex = 11
        Me.chkCCServiceRequest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCServiceRequest.UseVisualStyleBackColor = False
        '
        'chkCCWebLinks
        '
        Me.chkCCWebLinks.AutoCheck = False
        Me.chkCCWebLinks.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCWebLinks.Location = New System.Drawing.Point(16, 219)
        Me.chkCCWebLinks.Name = "chkCCWebLinks"
        Me.chkCCWebLinks.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCWebLinks.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCWebLinks.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCCWebLinks.Properties.AutoHeight = False
        Me.chkCCWebLinks.Properties.Caption = "Web Links"
        Me.chkCCWebLinks.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCCWebLinks.Size = New System.Drawing.Size(74, 19)
        Me.chkCCWebLinks.TabIndex = 10
        Me.chkCCWebLinks.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCWebLinks.UseVisualStyleBackColor = False
        '
        'chkCCProfile
        '
        Me.chkCCProfile.AutoCheck = False
        Me.chkCCProfile.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCCProfile.Location = New System.Drawing.Point(16, 194)
        Me.chkCCProfile.Name = "chkCCProfile"
        Me.chkCCProfile.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCCProfile.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
    End Sub

End Class
