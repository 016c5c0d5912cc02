Partial Class frmManagementCompanySettings
	Inherits DevExpress.XtraEditors.XtraForm

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManagementCompanySettings))
        Me.chkTrackVendorInsurance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTrackVendorInsurance.Size = New System.Drawing.Size(172, 24)
        Me.chkTrackVendorInsurance.TabIndex = 106
        Me.chkTrackVendorInsurance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTrackVendorInsurance.UseVisualStyleBackColor = False
        Me.chkCaliberWeb.AutoCheck = False
        Me.chkCaliberWeb.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCaliberWeb.Location = New System.Drawing.Point(18, 75)
        Me.chkCaliberWeb.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCaliberWeb.Name = "chkCaliberWeb"
        Me.chkCaliberWeb.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCaliberWeb.Properties.Appearance.Options.UseBackColor = True
        Me.chkCaliberWeb.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCaliberWeb.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCaliberWeb.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCaliberWeb.Properties.AutoHeight = False
        Me.chkCaliberWeb.Properties.Caption = "Use Caliber Portal"
        Me.chkCaliberWeb.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCaliberWeb.Size = New System.Drawing.Size(165, 24)
        Me.chkCaliberWeb.TabIndex = 104
        Me.chkCaliberWeb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCaliberWeb.UseVisualStyleBackColor = False
        Me.chkDefaultSalesTax.AutoCheck = False
        Me.chkDefaultSalesTax.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultSalesTax.Enabled = False
        Me.chkDefaultSalesTax.Location = New System.Drawing.Point(50, 39)
        Me.chkDefaultSalesTax.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDefaultSalesTax.Name = "chkDefaultSalesTax"
        Me.chkDefaultSalesTax.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkDefaultSalesTax.Properties.Appearance.Options.UseBackColor = True
        Me.chkDefaultSalesTax.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDefaultSalesTax.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultSalesTax.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDefaultSalesTax.Properties.AutoHeight = False
        Me.chkDefaultSalesTax.Properties.Caption = "Sales tax on labor checkbox (default setting)"
        Me.chkDefaultSalesTax.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultSalesTax.Size = New System.Drawing.Size(301, 24)
        Me.chkDefaultSalesTax.TabIndex = 103
        Me.chkDefaultSalesTax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultSalesTax.UseVisualStyleBackColor = False
        Me.chkMaintCo.AutoCheck = False
        Me.chkMaintCo.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMaintCo.Location = New System.Drawing.Point(18, 10)
        Me.chkMaintCo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkMaintCo.Name = "chkMaintCo"
        Me.chkMaintCo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkMaintCo.Properties.Appearance.Options.UseBackColor = True
        Me.chkMaintCo.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMaintCo.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMaintCo.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkMaintCo.Properties.AutoHeight = False
        Me.chkMaintCo.Properties.Caption = "Operates a MAINTENANCE company"
        Me.chkMaintCo.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMaintCo.Size = New System.Drawing.Size(251, 24)
        Me.chkMaintCo.TabIndex = 102
        Me.chkMaintCo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMaintCo.UseVisualStyleBackColor = False
        '
        'tpLogo
        '
        Me.tpLogo.Controls.Add(Me.Label8)
        Me.tpLogo.Controls.Add(Me.pb1)
        Me.tpLogo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpLogo.Name = "tpLogo"
        Me.tpLogo.Size = New System.Drawing.Size(996, 526)
        Me.tpLogo.Text = "Logo"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(5, 224)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(200, 16)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "right-click image for more options"
        '
        'pb1
        '
        Me.pb1.BackColor = System.Drawing.Color.Transparent
        Me.pb1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pb1.ContextMenuStrip = Me.cmnuPhoto
        Me.pb1.Image = CType(resources.GetObject("pb1.Image"), System.Drawing.Image)
        Me.pb1.InitialImage = CType(resources.GetObject("pb1.InitialImage"), System.Drawing.Image)
        Me.pb1.Location = New System.Drawing.Point(5, 5)
        Me.pb1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(928, 202)
        Me.pb1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pb1.TabIndex = 15
        Me.pb1.TabStop = False
        '
        'tpHeaderLogo
        '
        Me.tpHeaderLogo.Controls.Add(Me.pnlHeaderMain)
        Me.tpHeaderLogo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpHeaderLogo.Name = "tpHeaderLogo"
        Me.tpHeaderLogo.PageVisible = False
        Me.tpHeaderLogo.Size = New System.Drawing.Size(996, 526)
        Me.tpHeaderLogo.Text = "Header Logo"
        '
        'pnlHeaderMain
        '
        Me.pnlHeaderMain.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlHeaderMain.Appearance.Options.UseBackColor = True
        Me.pnlHeaderMain.Controls.Add(Me.chkShowOnReports)
        Me.pnlHeaderMain.Controls.Add(Me.pnlHeader)
        Me.pnlHeaderMain.Controls.Add(Me.lblHeaderLogoText)
        Me.pnlHeaderMain.Controls.Add(Me.btnChangeHeaderLogo)
        Me.pnlHeaderMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeaderMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pnlHeaderMain.Name = "pnlHeaderMain"
        Me.pnlHeaderMain.Size = New System.Drawing.Size(996, 526)
        Me.pnlHeaderMain.TabIndex = 46
        '
        'chkShowOnReports
        '
        Me.chkShowOnReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowOnReports.AutoCheck = False
        Me.chkShowOnReports.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowOnReports.Location = New System.Drawing.Point(8, 1291)
        Me.chkShowOnReports.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkShowOnReports.Name = "chkShowOnReports"
        Me.chkShowOnReports.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowOnReports.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowOnReports.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowOnReports.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowOnReports.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowOnReports.Properties.AutoHeight = False
        Me.chkShowOnReports.Properties.Caption = "Show on Reports"
        Me.chkShowOnReports.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowOnReports.Size = New System.Drawing.Size(282, 24)
        Me.chkShowOnReports.TabIndex = 44
        Me.chkShowOnReports.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowOnReports.UseVisualStyleBackColor = False
        '
        'pnlHeader
        '
        Me.pnlHeader.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHeader.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlHeader.Appearance.Options.UseBackColor = True
        Me.pnlHeader.Controls.Add(Me.lblHeaderExplanation)
        Me.pnlHeader.Controls.Add(Me.lblHeaderInfo)
        Me.pnlHeader.Controls.Add(Me.pbHeader)
        Me.pnlHeader.Location = New System.Drawing.Point(4, 24)
        Me.pnlHeader.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(2479, 1257)
        Me.pnlHeader.TabIndex = 43
        '
        'lblHeaderExplanation
        '
        Me.lblHeaderExplanation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeaderExplanation.Appearance.Options.UseTextOptions = True
        Me.lblHeaderExplanation.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblHeaderExplanation.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblHeaderExplanation.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.lblHeaderExplanation.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.lblHeaderExplanation.Location = New System.Drawing.Point(449, 6)
        Me.lblHeaderExplanation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lblHeaderExplanation.Name = "lblHeaderExplanation"
        Me.lblHeaderExplanation.Size = New System.Drawing.Size(4242, 122)
        Me.lblHeaderExplanation.TabIndex = 18
        Me.lblHeaderExplanation.Text = "This is a Management Company Logo that will show up on Reports. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "The maximum dimensions for this imag" &
	"e are w: 350px X h: 100px."
        Me.lblHeaderExplanation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHeaderInfo
        '
        Me.lblHeaderInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHeaderInfo.Location = New System.Drawing.Point(4, 2292)
        Me.lblHeaderInfo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lblHeaderInfo.Name = "lblHeaderInfo"
        Me.lblHeaderInfo.Size = New System.Drawing.Size(193, 16)
        Me.lblHeaderInfo.TabIndex = 17
        Me.lblHeaderInfo.Text = "right-click image for more options"
        Me.lblHeaderInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pbHeader
        '
        Me.pbHeader.BackColor = System.Drawing.Color.Transparent
        Me.pbHeader.BackgroundImage = CType(resources.GetObject("pbHeader.BackgroundImage"), System.Drawing.Image)
        Me.pbHeader.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbHeader.ContextMenuStrip = Me.cmHeader
        Me.pbHeader.ErrorImage = CType(resources.GetObject("pbHeader.ErrorImage"), System.Drawing.Image)
        Me.pbHeader.Location = New System.Drawing.Point(4, 4)
        Me.pbHeader.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pbHeader.Name = "pbHeader"
        Me.pbHeader.Size = New System.Drawing.Size(438, 125)
        Me.pbHeader.TabIndex = 0
        Me.pbHeader.TabStop = False
        '
        'cmHeader
        '
        Me.cmHeader.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmHeaderLoad, Me.cmHeaderRemove})
        Me.cmHeader.Name = "cmnuPhoto"
        Me.cmHeader.Size = New System.Drawing.Size(133, 52)
        '
        'cmHeaderLoad
        '
        Me.cmHeaderLoad.Name = "cmHeaderLoad"
        Me.cmHeaderLoad.Size = New System.Drawing.Size(132, 24)
        Me.cmHeaderLoad.Text = "Load"
        '
        'cmHeaderRemove
        '
        Me.cmHeaderRemove.Name = "cmHeaderRemove"
        Me.cmHeaderRemove.Size = New System.Drawing.Size(132, 24)
        Me.cmHeaderRemove.Text = "Remove"
        '
        'lblHeaderLogoText
        '
        Me.lblHeaderLogoText.Location = New System.Drawing.Point(6, 6)
        Me.lblHeaderLogoText.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lblHeaderLogoText.Name = "lblHeaderLogoText"
        Me.lblHeaderLogoText.Size = New System.Drawing.Size(72, 16)
        Me.lblHeaderLogoText.TabIndex = 42
        Me.lblHeaderLogoText.Text = "Header Logo"
        Me.lblHeaderLogoText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnChangeHeaderLogo
        '
        Me.btnChangeHeaderLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChangeHeaderLogo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeHeaderLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangeHeaderLogo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeHeaderLogo.ImageKey = ""
        Me.btnChangeHeaderLogo.ImageOptions.ImageIndex = 4
        Me.btnChangeHeaderLogo.ImageOptions.ImageList = Me.ImageList1
        Me.btnChangeHeaderLogo.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnChangeHeaderLogo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnChangeHeaderLogo.Location = New System.Drawing.Point(2390, 1289)
        Me.btnChangeHeaderLogo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnChangeHeaderLogo.Name = "btnChangeHeaderLogo"
        Me.btnChangeHeaderLogo.Size = New System.Drawing.Size(92, 34)
        Me.btnChangeHeaderLogo.TabIndex = 40
        Me.btnChangeHeaderLogo.Text = "Change"
        Me.btnChangeHeaderLogo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeHeaderLogo.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeHeaderLogo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnChangeHeaderLogo.UseVisualStyleBackColor = False
        '
        'tpStatements
        '
        Me.tpStatements.Controls.Add(Me.chkIncludeQRCodeStatements)
        Me.tpStatements.Controls.Add(Me.chkSendStatementsAllPrimary)
        Me.tpStatements.Controls.Add(Me.chkUseDoubleNamesForStatementsAndCouponsOutputs)
        Me.tpStatements.Controls.Add(Me.txtPercentLateFee)
        Me.tpStatements.Controls.Add(Me.rdoPercentLateFe)
        Me.tpStatements.Controls.Add(Me.rdoFixedLateFee)
        Me.tpStatements.Controls.Add(Me.Label17)
        Me.tpStatements.Controls.Add(Me.txtACHNote)
        Me.tpStatements.Controls.Add(Me.txtDefaultStatmentFixedLateFee)
        Me.tpStatements.Controls.Add(Me.Label11)
        Me.tpStatements.Controls.Add(Me.cmbDefaultStatementLateDay)
        Me.tpStatements.Controls.Add(Me.Label10)
        Me.tpStatements.Controls.Add(Me.Label9)
        Me.tpStatements.Controls.Add(Me.txtStatementNote)
        Me.tpStatements.Controls.Add(Me.cboPostingDays)
        Me.tpStatements.Controls.Add(Me.cboFrequencies)
        Me.tpStatements.Controls.Add(Me.chkCombineTAccts)
        Me.tpStatements.Controls.Add(Me.Label34)
        Me.tpStatements.Controls.Add(Me.chkZeroBalance)
        Me.tpStatements.Controls.Add(Me.Label35)
        Me.tpStatements.Controls.Add(Me.chkACHStatements)
        Me.tpStatements.Controls.Add(Me.chkGroupSubTotal)
        Me.tpStatements.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpStatements.Name = "tpStatements"
        Me.tpStatements.Size = New System.Drawing.Size(996, 526)
        Me.tpStatements.Text = "Coupons\Statements"
        '
        'chkIncludeQRCodeStatements
        '
        Me.chkIncludeQRCodeStatements.AutoCheck = False
        Me.chkIncludeQRCodeStatements.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeQRCodeStatements.Location = New System.Drawing.Point(595, 10)
        Me.chkIncludeQRCodeStatements.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkIncludeQRCodeStatements.Name = "chkIncludeQRCodeStatements"
        Me.chkIncludeQRCodeStatements.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeQRCodeStatements.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeQRCodeStatements.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeQRCodeStatements.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeQRCodeStatements.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludeQRCodeStatements.Properties.AutoHeight = False
        Me.chkIncludeQRCodeStatements.Properties.Caption = "Include QR Code on statements and coupons"
        Me.chkIncludeQRCodeStatements.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludeQRCodeStatements.Size = New System.Drawing.Size(359, 24)
        Me.chkIncludeQRCodeStatements.TabIndex = 35
        Me.chkIncludeQRCodeStatements.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeQRCodeStatements.UseVisualStyleBackColor = False
        '
        'chkSendStatementsAllPrimary
        '
        Me.chkSendStatementsAllPrimary.AutoCheck = False
        Me.chkSendStatementsAllPrimary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatementsAllPrimary.Location = New System.Drawing.Point(18, 462)
        Me.chkSendStatementsAllPrimary.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSendStatementsAllPrimary.Name = "chkSendStatementsAllPrimary"
        Me.chkSendStatementsAllPrimary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendStatementsAllPrimary.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendStatementsAllPrimary.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendStatementsAllPrimary.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendStatementsAllPrimary.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendStatementsAllPrimary.Properties.AutoHeight = False
        Me.chkSendStatementsAllPrimary.Properties.Caption = "Email: Send statements to all 'Primary' homeowner email addresses"
        Me.chkSendStatementsAllPrimary.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendStatementsAllPrimary.Size = New System.Drawing.Size(756, 24)
        Me.chkSendStatementsAllPrimary.TabIndex = 34
        Me.chkSendStatementsAllPrimary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatementsAllPrimary.UseVisualStyleBackColor = False
        '
        'chkUseDoubleNamesForStatementsAndCouponsOutputs
        '
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.AutoCheck = False
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Location = New System.Drawing.Point(18, 431)
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Name = "chkUseDoubleNamesForStatementsAndCouponsOutputs"
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties.AutoHeight = False
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties.Caption = "Use multiple names 'FirstName1 + LastName1' and 'FirstName2 + LastName2' on all 3r" &
	"d party coupon/statement outputs."
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.Size = New System.Drawing.Size(756, 24)
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.TabIndex = 33
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseDoubleNamesForStatementsAndCouponsOutputs.UseVisualStyleBackColor = False
        '
        'txtPercentLateFee
        '
        Me.txtPercentLateFee.AcceptsReturn = False
        Me.txtPercentLateFee.AllowNegative = False
        Me.txtPercentLateFee.AutoCompleteCustomSource = Nothing
        Me.txtPercentLateFee.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPercentLateFee.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPercentLateFee.Location = New System.Drawing.Point(342, 206)
        Me.txtPercentLateFee.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPercentLateFee.MaximumDecimalPlaces = 4
        Me.txtPercentLateFee.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtPercentLateFee.Name = "txtPercentLateFee"
        Me.txtPercentLateFee.PasswordChar = ""
        Me.txtPercentLateFee.ShortCutsEnabled = False
        Me.txtPercentLateFee.Size = New System.Drawing.Size(89, 22)
        Me.txtPercentLateFee.TabIndex = 32
        Me.txtPercentLateFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'rdoPercentLateFe
        '
        Me.rdoPercentLateFe.AutoSize = True
        Me.rdoPercentLateFe.BackColor = System.Drawing.Color.Transparent
        Me.rdoPercentLateFe.Location = New System.Drawing.Point(331, 181)
        Me.rdoPercentLateFe.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoPercentLateFe.Name = "rdoPercentLateFe"
        Me.rdoPercentLateFe.Size = New System.Drawing.Size(92, 20)
        Me.rdoPercentLateFe.TabIndex = 31
        Me.rdoPercentLateFe.Text = "Percentage"
        Me.rdoPercentLateFe.UseVisualStyleBackColor = False
        '
        'rdoFixedLateFee
        '
        Me.rdoFixedLateFee.AutoSize = True
        Me.rdoFixedLateFee.BackColor = System.Drawing.Color.Transparent
        Me.rdoFixedLateFee.Checked = True
        Me.rdoFixedLateFee.Location = New System.Drawing.Point(209, 182)
        Me.rdoFixedLateFee.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.rdoFixedLateFee.Name = "rdoFixedLateFee"
        Me.rdoFixedLateFee.Size = New System.Drawing.Size(106, 20)
        Me.rdoFixedLateFee.TabIndex = 30
        Me.rdoFixedLateFee.TabStop = True
        Me.rdoFixedLateFee.Text = "Fixed Amount"
        Me.rdoFixedLateFee.UseVisualStyleBackColor = False
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(14, 328)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(225, 16)
        Me.Label17.TabIndex = 28
        Me.Label17.Text = "Statement Note For Accounts on ACH:"
        '
        'txtACHNote
        '
        Me.txtACHNote.AcceptsReturn = True
        Me.txtACHNote.AcceptsTab = False
        Me.txtACHNote.Location = New System.Drawing.Point(18, 349)
        Me.txtACHNote.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtACHNote.MultiLine = True
        Me.txtACHNote.Name = "txtACHNote"
        Me.txtACHNote.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtACHNote.Size = New System.Drawing.Size(589, 60)
        Me.txtACHNote.TabIndex = 27
        Me.txtACHNote.WordWrap = False
        '
        'txtDefaultStatmentFixedLateFee
        '
        Me.txtDefaultStatmentFixedLateFee.AcceptsReturn = False
        Me.txtDefaultStatmentFixedLateFee.AllowNegative = False
        Me.txtDefaultStatmentFixedLateFee.AutoCompleteCustomSource = Nothing
        Me.txtDefaultStatmentFixedLateFee.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDefaultStatmentFixedLateFee.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDefaultStatmentFixedLateFee.Location = New System.Drawing.Point(214, 208)
        Me.txtDefaultStatmentFixedLateFee.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtDefaultStatmentFixedLateFee.MaximumDecimalPlaces = 2
        Me.txtDefaultStatmentFixedLateFee.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDefaultStatmentFixedLateFee.Name = "txtDefaultStatmentFixedLateFee"
        Me.txtDefaultStatmentFixedLateFee.PasswordChar = ""
        Me.txtDefaultStatmentFixedLateFee.ShortCutsEnabled = False
        Me.txtDefaultStatmentFixedLateFee.Size = New System.Drawing.Size(89, 22)
        Me.txtDefaultStatmentFixedLateFee.TabIndex = 26
        Me.txtDefaultStatmentFixedLateFee.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(14, 181)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(168, 16)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Default Statement Late Fee:"
        '
        'cmbDefaultStatementLateDay
        '
        Me.cmbDefaultStatementLateDay.AutoCompleteCustomSource = resources.GetObject("cmbDefaultStatementLateDay.AutoCompleteCustomSource")
        Me.cmbDefaultStatementLateDay.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cmbDefaultStatementLateDay.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cmbDefaultStatementLateDay.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbDefaultStatementLateDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbDefaultStatementLateDay.DropDownWidth = 0
        Me.cmbDefaultStatementLateDay.DroppedDown = False
        Me.cmbDefaultStatementLateDay.FormattingEnabled = False
        Me.cmbDefaultStatementLateDay.Items.Add("1")
        Me.cmbDefaultStatementLateDay.Items.Add("2")
        Me.cmbDefaultStatementLateDay.Items.Add("3")
        Me.cmbDefaultStatementLateDay.Items.Add("4")
        Me.cmbDefaultStatementLateDay.Items.Add("5")
        Me.cmbDefaultStatementLateDay.Items.Add("6")
        Me.cmbDefaultStatementLateDay.Items.Add("7")
        Me.cmbDefaultStatementLateDay.Items.Add("8")
        Me.cmbDefaultStatementLateDay.Items.Add("9")
        Me.cmbDefaultStatementLateDay.Items.Add("10")
        Me.cmbDefaultStatementLateDay.Items.Add("11")
        Me.cmbDefaultStatementLateDay.Items.Add("12")
        Me.cmbDefaultStatementLateDay.Items.Add("13")
        Me.cmbDefaultStatementLateDay.Items.Add("14")
        Me.cmbDefaultStatementLateDay.Items.Add("15")
        Me.cmbDefaultStatementLateDay.Items.Add("16")
        Me.cmbDefaultStatementLateDay.Items.Add("17")
        Me.cmbDefaultStatementLateDay.Items.Add("18")
        Me.cmbDefaultStatementLateDay.Items.Add("19")
        Me.cmbDefaultStatementLateDay.Items.Add("20")
        Me.cmbDefaultStatementLateDay.Items.Add("21")
        Me.cmbDefaultStatementLateDay.Items.Add("22")
        Me.cmbDefaultStatementLateDay.Items.Add("23")
        Me.cmbDefaultStatementLateDay.Items.Add("24")
        Me.cmbDefaultStatementLateDay.Items.Add("25")
        Me.cmbDefaultStatementLateDay.Items.Add("26")
        Me.cmbDefaultStatementLateDay.Items.Add("27")
        Me.cmbDefaultStatementLateDay.Items.Add("28")
        Me.cmbDefaultStatementLateDay.Items.Add("29")
        Me.cmbDefaultStatementLateDay.Items.Add("30")
        Me.cmbDefaultStatementLateDay.Items.Add("31")
        Me.cmbDefaultStatementLateDay.Location = New System.Drawing.Point(212, 145)
        Me.cmbDefaultStatementLateDay.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbDefaultStatementLateDay.MaxDropDownItems = 7
        Me.cmbDefaultStatementLateDay.Name = "cmbDefaultStatementLateDay"
        Me.cmbDefaultStatementLateDay.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbDefaultStatementLateDay.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cmbDefaultStatementLateDay.Size = New System.Drawing.Size(122, 22)
        Me.cmbDefaultStatementLateDay.Sorted = False
        Me.cmbDefaultStatementLateDay.TabIndex = 24
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(14, 148)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(168, 16)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Default Statement Late Day:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(14, 238)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 16)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "Statement Note:"
        '
        'txtStatementNote
        '
        Me.txtStatementNote.AcceptsReturn = True
        Me.txtStatementNote.AcceptsTab = False
        Me.txtStatementNote.Location = New System.Drawing.Point(18, 259)
        Me.txtStatementNote.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtStatementNote.MultiLine = True
        Me.txtStatementNote.Name = "txtStatementNote"
        Me.txtStatementNote.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtStatementNote.Size = New System.Drawing.Size(589, 60)
        Me.txtStatementNote.TabIndex = 21
        Me.txtStatementNote.WordWrap = False
        '
        'cboPostingDays
        '
        Me.cboPostingDays.AutoCompleteCustomSource = resources.GetObject("cboPostingDays.AutoCompleteCustomSource")
        Me.cboPostingDays.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPostingDays.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboPostingDays.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPostingDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboPostingDays.DropDownWidth = 0
        Me.cboPostingDays.DroppedDown = False
        Me.cboPostingDays.FormattingEnabled = False
        Me.cboPostingDays.Items.Add("1")
        Me.cboPostingDays.Items.Add("2")
        Me.cboPostingDays.Items.Add("3")
        Me.cboPostingDays.Items.Add("4")
        Me.cboPostingDays.Items.Add("5")
        Me.cboPostingDays.Items.Add("6")
        Me.cboPostingDays.Items.Add("7")
        Me.cboPostingDays.Items.Add("8")
        Me.cboPostingDays.Items.Add("9")
        Me.cboPostingDays.Items.Add("10")
        Me.cboPostingDays.Items.Add("11")
        Me.cboPostingDays.Items.Add("12")
        Me.cboPostingDays.Items.Add("13")
        Me.cboPostingDays.Items.Add("14")
        Me.cboPostingDays.Items.Add("15")
        Me.cboPostingDays.Items.Add("16")
        Me.cboPostingDays.Items.Add("17")
        Me.cboPostingDays.Items.Add("18")
        Me.cboPostingDays.Items.Add("19")
        Me.cboPostingDays.Items.Add("20")
        Me.cboPostingDays.Items.Add("21")
        Me.cboPostingDays.Items.Add("22")
        Me.cboPostingDays.Items.Add("23")
        Me.cboPostingDays.Items.Add("24")
        Me.cboPostingDays.Items.Add("25")
        Me.cboPostingDays.Items.Add("26")
        Me.cboPostingDays.Items.Add("27")
        Me.cboPostingDays.Items.Add("28")
        Me.cboPostingDays.Items.Add("29")
        Me.cboPostingDays.Items.Add("30")
        Me.cboPostingDays.Items.Add("31")
        Me.cboPostingDays.Location = New System.Drawing.Point(212, 109)
        Me.cboPostingDays.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboPostingDays.MaxDropDownItems = 7
        Me.cboPostingDays.Name = "cboPostingDays"
        Me.cboPostingDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPostingDays.Properties.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cboPostingDays.Size = New System.Drawing.Size(122, 22)
        Me.cboPostingDays.Sorted = False
        Me.cboPostingDays.TabIndex = 20
        '
        'cboFrequencies
        '
        Me.cboFrequencies.AutoCompleteCustomSource = resources.GetObject("cboFrequencies.AutoCompleteCustomSource")
        Me.cboFrequencies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboFrequencies.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFrequencies.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboFrequencies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboFrequencies.DropDownWidth = 0
        Me.cboFrequencies.DroppedDown = False
        Me.cboFrequencies.FormattingEnabled = False
        Me.cboFrequencies.Items.Add("Monthly")
        Me.cboFrequencies.Items.Add("Quarterly")
        Me.cboFrequencies.Items.Add("Semi-Annually")
        Me.cboFrequencies.Items.Add("Annually")
        Me.cboFrequencies.Location = New System.Drawing.Point(212, 74)
        Me.cboFrequencies.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboFrequencies.MaxDropDownItems = 7
        Me.cboFrequencies.Name = "cboFrequencies"
        Me.cboFrequencies.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFrequencies.Properties.Items.AddRange(New Object() {"Monthly", "Quarterly", "Semi-Annually", "Annually"})
        Me.cboFrequencies.Size = New System.Drawing.Size(122, 22)
        Me.cboFrequencies.Sorted = False
        Me.cboFrequencies.TabIndex = 19
        '
        'chkCombineTAccts
        '
        Me.chkCombineTAccts.AutoCheck = False
        Me.chkCombineTAccts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCombineTAccts.Location = New System.Drawing.Point(354, 104)
        Me.chkCombineTAccts.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCombineTAccts.Name = "chkCombineTAccts"
        Me.chkCombineTAccts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCombineTAccts.Properties.Appearance.Options.UseBackColor = True
        Me.chkCombineTAccts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCombineTAccts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombineTAccts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCombineTAccts.Properties.AutoHeight = False
        Me.chkCombineTAccts.Properties.Caption = "Combine Transaction Accounts"
        Me.chkCombineTAccts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombineTAccts.Size = New System.Drawing.Size(216, 24)
        Me.chkCombineTAccts.TabIndex = 2
        Me.chkCombineTAccts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCombineTAccts.UseVisualStyleBackColor = False
        Me.chkCombineTAccts.Visible = False
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.BackColor = System.Drawing.Color.Transparent
        Me.Label34.Location = New System.Drawing.Point(92, 112)
        Me.Label34.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(96, 16)
        Me.Label34.TabIndex = 18
        Me.Label34.Text = "Statement Day:"
        '
        'chkZeroBalance
        '
        Me.chkZeroBalance.AutoCheck = False
        Me.chkZeroBalance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkZeroBalance.Location = New System.Drawing.Point(18, 10)
        Me.chkZeroBalance.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkZeroBalance.Name = "chkZeroBalance"
        Me.chkZeroBalance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkZeroBalance.Properties.Appearance.Options.UseBackColor = True
        Me.chkZeroBalance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkZeroBalance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkZeroBalance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkZeroBalance.Properties.AutoHeight = False
        Me.chkZeroBalance.Properties.Caption = "Print/send zero-balance statements"
        Me.chkZeroBalance.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkZeroBalance.Size = New System.Drawing.Size(246, 24)
        Me.chkZeroBalance.TabIndex = 3
        Me.chkZeroBalance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkZeroBalance.UseVisualStyleBackColor = False
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.BackColor = System.Drawing.Color.Transparent
        Me.Label35.Location = New System.Drawing.Point(49, 78)
        Me.Label35.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(134, 16)
        Me.Label35.TabIndex = 17
        Me.Label35.Text = "Statement Frequency:"
        '
        'chkACHStatements
        '
        Me.chkACHStatements.AutoCheck = False
        Me.chkACHStatements.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACHStatements.Location = New System.Drawing.Point(18, 41)
        Me.chkACHStatements.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkACHStatements.Name = "chkACHStatements"
        Me.chkACHStatements.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
	End Sub

End Class
