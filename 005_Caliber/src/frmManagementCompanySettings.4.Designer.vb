Partial Class frmManagementCompanySettings
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManagementCompanySettings))
        Me.chkACHStatements.Properties.Appearance.Options.UseBackColor = True
        Me.chkACHStatements.Properties.Appearance.Options.UseTextOptions = True
        Me.chkACHStatements.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkACHStatements.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkACHStatements.Properties.AutoHeight = False
        Me.chkACHStatements.Properties.Caption = "Print/send statements for owners on ACH and CynoVia Scheduled Payments"
        Me.chkACHStatements.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkACHStatements.Size = New System.Drawing.Size(500, 24)
        Me.chkACHStatements.TabIndex = 4
        Me.chkACHStatements.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHStatements.UseVisualStyleBackColor = False
        '
        'chkGroupSubTotal
        '
        Me.chkGroupSubTotal.AutoCheck = False
        Me.chkGroupSubTotal.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupSubTotal.Location = New System.Drawing.Point(354, 139)
        Me.chkGroupSubTotal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkGroupSubTotal.Name = "chkGroupSubTotal"
        Me.chkGroupSubTotal.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGroupSubTotal.Properties.Appearance.Options.UseBackColor = True
        Me.chkGroupSubTotal.Properties.Appearance.Options.UseTextOptions = True
        Me.chkGroupSubTotal.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkGroupSubTotal.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkGroupSubTotal.Properties.AutoHeight = False
        Me.chkGroupSubTotal.Properties.Caption = "Group and sub-total"
        Me.chkGroupSubTotal.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkGroupSubTotal.Size = New System.Drawing.Size(152, 24)
        Me.chkGroupSubTotal.TabIndex = 5
        Me.chkGroupSubTotal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupSubTotal.UseVisualStyleBackColor = False
        Me.chkGroupSubTotal.Visible = False
        '
        'tpClosingPeriods
        '
        Me.tpClosingPeriods.Controls.Add(Me.Panel1)
        Me.tpClosingPeriods.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpClosingPeriods.Name = "tpClosingPeriods"
        Me.tpClosingPeriods.Size = New System.Drawing.Size(996, 526)
        Me.tpClosingPeriods.Text = "Closing Periods"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.GroupControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(996, 526)
        Me.Panel1.TabIndex = 3
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.rgClosingProcess)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl1.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(996, 526)
        Me.GroupControl1.TabIndex = 3
        Me.GroupControl1.Text = "Account Closing Period Settings"
        '
        'rgClosingProcess
        '
        Me.rgClosingProcess.Location = New System.Drawing.Point(20, 29)
        Me.rgClosingProcess.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rgClosingProcess.Name = "rgClosingProcess"
        Me.rgClosingProcess.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rgClosingProcess.Properties.Appearance.Options.UseBackColor = True
        Me.rgClosingProcess.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgClosingProcess.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Use tiered 3-step closing process (AP, AR, GL)."), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Use single-step closing process.")})
        Me.rgClosingProcess.Size = New System.Drawing.Size(576, 74)
        Me.rgClosingProcess.TabIndex = 0
        '
        'tpBanking
        '
        Me.tpBanking.Controls.Add(Me.LabelControl1)
        Me.tpBanking.Controls.Add(Me.lblBeneficialOwner)
        Me.tpBanking.Controls.Add(Me.txtBeneficialOwnerName)
        Me.tpBanking.Controls.Add(Me.nudNumberofDays)
        Me.tpBanking.Controls.Add(Me.Label20)
        Me.tpBanking.Controls.Add(Me.Label19)
        Me.tpBanking.Controls.Add(Me.Label18)
        Me.tpBanking.Controls.Add(Me.Label25)
        Me.tpBanking.Controls.Add(Me.txtMgmtCoID)
        Me.tpBanking.Controls.Add(Me.chkCentralDisbursing)
        Me.tpBanking.Controls.Add(Me.chkPayleaseEnable)
        Me.tpBanking.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpBanking.Name = "tpBanking"
        Me.tpBanking.Size = New System.Drawing.Size(996, 526)
        Me.tpBanking.Text = "Banking"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Horizontal
        Me.LabelControl1.Location = New System.Drawing.Point(115, 296)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(406, 65)
        Me.LabelControl1.TabIndex = 36
        Me.LabelControl1.Text = "*A beneficial owner is a person who controls the management company. This is requi" &
    "red when opening a new bank account from within Caliber."
        '
        'lblBeneficialOwner
        '
        Me.lblBeneficialOwner.Location = New System.Drawing.Point(8, 268)
        Me.lblBeneficialOwner.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lblBeneficialOwner.Name = "lblBeneficialOwner"
        Me.lblBeneficialOwner.Size = New System.Drawing.Size(96, 16)
        Me.lblBeneficialOwner.TabIndex = 35
        Me.lblBeneficialOwner.Text = "Beneficial Owner"
        '
        'txtBeneficialOwnerName
        '
        Me.txtBeneficialOwnerName.Location = New System.Drawing.Point(115, 264)
        Me.txtBeneficialOwnerName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtBeneficialOwnerName.Name = "txtBeneficialOwnerName"
        Me.txtBeneficialOwnerName.Size = New System.Drawing.Size(406, 22)
        Me.txtBeneficialOwnerName.TabIndex = 34
        '
        'nudNumberofDays
        '
        Me.nudNumberofDays.DecimalPlaces = 0
        Me.nudNumberofDays.EditValue = New Decimal(New Integer() {180, 0, 0, 0})
        Me.nudNumberofDays.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumberofDays.Location = New System.Drawing.Point(114, 110)
        Me.nudNumberofDays.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.nudNumberofDays.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudNumberofDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumberofDays.Name = "nudNumberofDays"
        Me.nudNumberofDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudNumberofDays.Properties.DisplayFormat.FormatString = "N0"
        Me.nudNumberofDays.Properties.EditFormat.FormatString = "N0"
        Me.nudNumberofDays.Properties.IsFloatValue = False
        Me.nudNumberofDays.Properties.Mask.EditMask = "N0"
        Me.nudNumberofDays.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudNumberofDays.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumberofDays.Size = New System.Drawing.Size(72, 24)
        Me.nudNumberofDays.TabIndex = 31
        Me.nudNumberofDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudNumberofDays.ThousandsSeparator = ","
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Location = New System.Drawing.Point(189, 115)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(33, 16)
        Me.Label20.TabIndex = 33
        Me.Label20.Text = "days"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(6, 114)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(96, 16)
        Me.Label19.TabIndex = 32
        Me.Label19.Text = "Limit posting*: "
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Location = New System.Drawing.Point(21, 139)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(500, 121)
        Me.Label18.TabIndex = 30
        Me.Label18.Text = resources.GetString("Label18.Text")
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Location = New System.Drawing.Point(48, 41)
        Me.Label25.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(45, 16)
        Me.Label25.TabIndex = 28
        Me.Label25.Text = "PM ID:"
        '
        'txtMgmtCoID
        '
        Me.txtMgmtCoID.AcceptsReturn = False
        Me.txtMgmtCoID.AutoCompleteCustomSource = Nothing
        Me.txtMgmtCoID.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMgmtCoID.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMgmtCoID.Enabled = False
        Me.txtMgmtCoID.Location = New System.Drawing.Point(115, 38)
        Me.txtMgmtCoID.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMgmtCoID.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMgmtCoID.Name = "txtMgmtCoID"
        Me.txtMgmtCoID.PasswordChar = ""
        Me.txtMgmtCoID.ShortCutsEnabled = False
        Me.txtMgmtCoID.Size = New System.Drawing.Size(144, 22)
        Me.txtMgmtCoID.TabIndex = 2
        Me.txtMgmtCoID.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'chkCentralDisbursing
        '
        Me.chkCentralDisbursing.AutoCheck = False
        Me.chkCentralDisbursing.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCentralDisbursing.Location = New System.Drawing.Point(18, 72)
        Me.chkCentralDisbursing.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCentralDisbursing.Name = "chkCentralDisbursing"
        Me.chkCentralDisbursing.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCentralDisbursing.Properties.Appearance.Options.UseBackColor = True
        Me.chkCentralDisbursing.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCentralDisbursing.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkCentralDisbursing.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCentralDisbursing.Properties.AutoHeight = False
        Me.chkCentralDisbursing.Properties.Caption = "Enable 'AP Central Disbursing'"
        Me.chkCentralDisbursing.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkCentralDisbursing.Size = New System.Drawing.Size(215, 24)
        Me.chkCentralDisbursing.TabIndex = 1
        Me.chkCentralDisbursing.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCentralDisbursing.UseVisualStyleBackColor = False
        '
        'chkPayleaseEnable
        '
        Me.chkPayleaseEnable.AutoCheck = False
        Me.chkPayleaseEnable.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPayleaseEnable.Location = New System.Drawing.Point(18, 10)
        Me.chkPayleaseEnable.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkPayleaseEnable.Name = "chkPayleaseEnable"
        Me.chkPayleaseEnable.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPayleaseEnable.Properties.Appearance.Options.UseBackColor = True
        Me.chkPayleaseEnable.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPayleaseEnable.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkPayleaseEnable.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPayleaseEnable.Properties.AutoHeight = False
        Me.chkPayleaseEnable.Properties.Caption = "Enable 'PayLease' lockbox import"
        Me.chkPayleaseEnable.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkPayleaseEnable.Size = New System.Drawing.Size(234, 24)
        Me.chkPayleaseEnable.TabIndex = 0
        Me.chkPayleaseEnable.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPayleaseEnable.UseVisualStyleBackColor = False
        '
        'tpAccountNumbering
        '
        Me.tpAccountNumbering.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpAccountNumbering.Appearance.PageClient.Options.UseBackColor = True
        Me.tpAccountNumbering.Controls.Add(Me.chkUseSuffix)
        Me.tpAccountNumbering.Controls.Add(Me.Label14)
        Me.tpAccountNumbering.Controls.Add(Me.GroupBox2)
        Me.tpAccountNumbering.Controls.Add(Me.Label12)
        Me.tpAccountNumbering.Controls.Add(Me.lblSample)
        Me.tpAccountNumbering.Controls.Add(Me.rAGroupPrefix)
        Me.tpAccountNumbering.Controls.Add(Me.rManual)
        Me.tpAccountNumbering.Controls.Add(Me.rANone)
        Me.tpAccountNumbering.Controls.Add(Me.rAClientPrefix)
        Me.tpAccountNumbering.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpAccountNumbering.Name = "tpAccountNumbering"
        Me.tpAccountNumbering.Size = New System.Drawing.Size(996, 526)
        Me.tpAccountNumbering.Text = "Account Numbering"
        '
        'chkUseSuffix
        '
        Me.chkUseSuffix.AutoCheck = False
        Me.chkUseSuffix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseSuffix.Location = New System.Drawing.Point(29, 290)
        Me.chkUseSuffix.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUseSuffix.Name = "chkUseSuffix"
        Me.chkUseSuffix.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseSuffix.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUseSuffix.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUseSuffix.Properties.AutoHeight = False
        Me.chkUseSuffix.Properties.Caption = "Use an auto-incrementing, 2 digit suffix"
        Me.chkUseSuffix.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUseSuffix.Size = New System.Drawing.Size(269, 24)
        Me.chkUseSuffix.TabIndex = 22
        Me.chkUseSuffix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseSuffix.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(1, 261)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(326, 16)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "B.  For subsequent Owner Accounts (change of owner):"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkUseDelimiter)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.lblMinLength)
        Me.GroupBox2.Controls.Add(Me.nudMinLength)
        Me.GroupBox2.Location = New System.Drawing.Point(52, 119)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.GroupBox2.Size = New System.Drawing.Size(406, 99)
        Me.GroupBox2.TabIndex = 20
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Auto-Generate Settings"
        '
        'chkUseDelimiter
        '
        Me.chkUseDelimiter.AutoCheck = False
        Me.chkUseDelimiter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseDelimiter.EditValue = True
        Me.chkUseDelimiter.Location = New System.Drawing.Point(26, 65)
        Me.chkUseDelimiter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUseDelimiter.Name = "chkUseDelimiter"
        Me.chkUseDelimiter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseDelimiter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUseDelimiter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUseDelimiter.Properties.AutoHeight = False
        Me.chkUseDelimiter.Properties.Caption = "Use hyphen (dash) as delimiter"
        Me.chkUseDelimiter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUseDelimiter.Size = New System.Drawing.Size(218, 24)
        Me.chkUseDelimiter.TabIndex = 17
        Me.chkUseDelimiter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseDelimiter.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(235, 31)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(132, 16)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Maximum length = 13"
        '
        'lblMinLength
        '
        Me.lblMinLength.AutoSize = True
        Me.lblMinLength.Location = New System.Drawing.Point(22, 31)
        Me.lblMinLength.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMinLength.Name = "lblMinLength"
        Me.lblMinLength.Size = New System.Drawing.Size(111, 16)
        Me.lblMinLength.TabIndex = 14
        Me.lblMinLength.Text = "Minimum length ="
        '
        'nudMinLength
        '
        Me.nudMinLength.DecimalPlaces = 0
        Me.nudMinLength.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudMinLength.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMinLength.Location = New System.Drawing.Point(159, 29)
        Me.nudMinLength.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.nudMinLength.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudMinLength.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudMinLength.Name = "nudMinLength"
        Me.nudMinLength.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudMinLength.Properties.DisplayFormat.FormatString = "N0"
        Me.nudMinLength.Properties.EditFormat.FormatString = "N0"
        Me.nudMinLength.Properties.IsFloatValue = False
        Me.nudMinLength.Properties.Mask.EditMask = "N0"
        Me.nudMinLength.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudMinLength.Properties.MinValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.nudMinLength.Size = New System.Drawing.Size(51, 24)
        Me.nudMinLength.TabIndex = 15
        Me.nudMinLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudMinLength.ThousandsSeparator = ","
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(4, 5)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(321, 16)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "A.  When the first Owner Account for a Unit is created:"
        '
        'lblSample
        '
        Me.lblSample.AutoSize = True
        Me.lblSample.ForeColor = System.Drawing.Color.Blue
        Me.lblSample.Location = New System.Drawing.Point(8, 342)
        Me.lblSample.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblSample.Name = "lblSample"
        Me.lblSample.Size = New System.Drawing.Size(63, 16)
        Me.lblSample.TabIndex = 11
        Me.lblSample.Text = "lblSample"
        '
        'rAGroupPrefix
        '
        Me.rAGroupPrefix.AutoSize = True
        Me.rAGroupPrefix.Location = New System.Drawing.Point(29, 59)
        Me.rAGroupPrefix.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rAGroupPrefix.Name = "rAGroupPrefix"
        Me.rAGroupPrefix.Size = New System.Drawing.Size(233, 20)
        Me.rAGroupPrefix.TabIndex = 16
        Me.rAGroupPrefix.Text = "Auto-Generate w/Group Code Prefix"
        Me.rAGroupPrefix.UseVisualStyleBackColor = False
        '
        'rManual
        '
        Me.rManual.AutoSize = True
        Me.rManual.Location = New System.Drawing.Point(29, 225)
        Me.rManual.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rManual.Name = "rManual"
        Me.rManual.Size = New System.Drawing.Size(101, 20)
        Me.rManual.TabIndex = 13
        Me.rManual.Text = "Set Manually"
        Me.rManual.UseVisualStyleBackColor = False
        '
        'rANone
        '
        Me.rANone.AutoSize = True
        Me.rANone.Location = New System.Drawing.Point(29, 88)
        Me.rANone.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rANone.Name = "rANone"
        Me.rANone.Size = New System.Drawing.Size(181, 20)
        Me.rANone.TabIndex = 12
        Me.rANone.Text = "Auto-Generate w/No Prefix"
        Me.rANone.UseVisualStyleBackColor = False
        '
        'rAClientPrefix
        '
        Me.rAClientPrefix.AutoSize = True
        Me.rAClientPrefix.Checked = True
        Me.rAClientPrefix.Location = New System.Drawing.Point(29, 30)
        Me.rAClientPrefix.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rAClientPrefix.Name = "rAClientPrefix"
        Me.rAClientPrefix.Size = New System.Drawing.Size(231, 20)
        Me.rAClientPrefix.TabIndex = 11
        Me.rAClientPrefix.TabStop = True
        Me.rAClientPrefix.Text = "Auto-Generate w/Client Code Prefix"
        Me.rAClientPrefix.UseVisualStyleBackColor = False
        '
        'tpCompliance
        '
        Me.tpCompliance.Controls.Add(Me.chkEnableSendLetterOnClose)
        Me.tpCompliance.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpCompliance.Name = "tpCompliance"
        Me.tpCompliance.Size = New System.Drawing.Size(996, 526)
        Me.tpCompliance.Text = "Compliance"
        '
        'chkEnableSendLetterOnClose
        '
        Me.chkEnableSendLetterOnClose.AutoCheck = False
        Me.chkEnableSendLetterOnClose.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableSendLetterOnClose.Location = New System.Drawing.Point(14, 12)
        Me.chkEnableSendLetterOnClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkEnableSendLetterOnClose.Name = "chkEnableSendLetterOnClose"
        Me.chkEnableSendLetterOnClose.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableSendLetterOnClose.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkEnableSendLetterOnClose.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEnableSendLetterOnClose.Properties.AutoHeight = False
        Me.chkEnableSendLetterOnClose.Properties.Caption = "Enable send letter on close"
        Me.chkEnableSendLetterOnClose.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkEnableSendLetterOnClose.Size = New System.Drawing.Size(269, 24)
        Me.chkEnableSendLetterOnClose.TabIndex = 23
        Me.chkEnableSendLetterOnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableSendLetterOnClose.UseVisualStyleBackColor = False
        '
        'frmManagementCompanySettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(998, 606)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.IconOptions.Icon = CType(resources.GetObject("frmManagementCompanySettings.IconOptions.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MinimumSize = New System.Drawing.Size(721, 506)
        Me.Name = "frmManagementCompanySettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Management Company Settings"
        Me.cmnuPhoto.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpAccounting.ResumeLayout(False)
        Me.tpAccounting.PerformLayout()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.chkIncludeInvoiceAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeInvoiceAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePayee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePayee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeLineItemDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeLineItemDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCheckNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCheckNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePaymentString.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePaymentString, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeInvoiceNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeInvoiceNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoFines.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoFines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNSFFee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAbbreviateStubInformation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAbbreviateStubInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseOfficialAddressOnChecks.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseOfficialAddressOnChecks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowDelinquencyInterest.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowDelinquencyInterest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAppendLongDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAppendLongDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableThirdParty1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableThirdParty1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcApAutomation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcApAutomation.ResumeLayout(False)
        Me.gcApAutomation.PerformLayout()
        CType(Me.cboManagerApprovalDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboManagerApprovalDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableManagerApproval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableManagerApproval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAPApprovalDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAPApprovalDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableAPApproval.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableAPApproval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostToGLDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostToGLDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnablePostToGL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnablePostToGL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableAvidPayAutomation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableAvidPayAutomation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableVeltalixPayAutomation.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableVeltalixPayAutomation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAddress.ResumeLayout(False)
        Me.tpAddress.PerformLayout()
        CType(Me.txtWebsite.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSettings.ResumeLayout(False)
        Me.tpSettings.PerformLayout()
        CType(Me.btnClear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLanguageSearch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLstLanguages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVendorRating.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkVendorRating, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkiColligoAlwaysGenerateNewMatters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkiColligoAlwaysGenerateNewMatters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkiColligo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkiColligo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssignUsersBasedOnCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssignUsersBasedOnCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseRental.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseRental, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseWordPrintDialog.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseWordPrintDialog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoInsuranceSameAsExpired.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNoInsuranceSameAsExpired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTrackVendorInsurance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTrackVendorInsurance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCaliberWeb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCaliberWeb, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultSalesTax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultSalesTax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMaintCo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMaintCo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpLogo.ResumeLayout(False)
        Me.tpLogo.PerformLayout()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpHeaderLogo.ResumeLayout(False)
        CType(Me.pnlHeaderMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeaderMain.ResumeLayout(False)
        Me.pnlHeaderMain.PerformLayout()
        CType(Me.chkShowOnReports.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowOnReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        CType(Me.pbHeader, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmHeader.ResumeLayout(False)
        CType(Me.btnChangeHeaderLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpStatements.ResumeLayout(False)
        Me.tpStatements.PerformLayout()
        CType(Me.chkIncludeQRCodeStatements.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeQRCodeStatements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatementsAllPrimary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatementsAllPrimary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseDoubleNamesForStatementsAndCouponsOutputs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercentLateFee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtACHNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDefaultStatmentFixedLateFee.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDefaultStatementLateDay.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDefaultStatementLateDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStatementNote.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFrequencies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFrequencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombineTAccts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombineTAccts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZeroBalance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkZeroBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHStatements.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACHStatements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupSubTotal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupSubTotal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpClosingPeriods.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.rgClosingProcess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpBanking.ResumeLayout(False)
        Me.tpBanking.PerformLayout()
        CType(Me.txtBeneficialOwnerName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumberofDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudNumberofDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMgmtCoID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentralDisbursing.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentralDisbursing, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPayleaseEnable.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPayleaseEnable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAccountNumbering.ResumeLayout(False)
        Me.tpAccountNumbering.PerformLayout()
        CType(Me.chkUseSuffix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSuffix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.chkUseDelimiter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseDelimiter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinLength.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMinLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCompliance.ResumeLayout(False)
        CType(Me.chkEnableSendLetterOnClose.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableSendLetterOnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
