Imports DevExpress.XtraEditors

Partial Class frmChangeClientDetailsInfo
    Inherits DevExpress.XtraEditors.XtraForm


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChangeClientDetailsInfo))
        Me.txtOfficialZip.Name = "txtOfficialZip"
        Me.txtOfficialZip.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtOfficialZip.ShortCutsEnabled = False
        Me.txtOfficialZip.Size = New System.Drawing.Size(63, 20)
        Me.txtOfficialZip.TabIndex = 8
        Me.txtOfficialZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialState.AcceptsReturn = False
        Me.txtOfficialState.AutoCompleteCustomSource = Nothing
        Me.txtOfficialState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtOfficialState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtOfficialState.Location = New System.Drawing.Point(129, 118)
        Me.txtOfficialState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtOfficialState.Name = "txtOfficialState"
        Me.txtOfficialState.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtOfficialState.ShortCutsEnabled = False
        Me.txtOfficialState.Size = New System.Drawing.Size(79, 20)
        Me.txtOfficialState.TabIndex = 7
        Me.txtOfficialState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label8.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Appearance.Options.UseBackColor = True
        Me.Label8.Location = New System.Drawing.Point(217, 102)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(46, 13)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Zip Code:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tpBillingAddress.AutoScroll = True
        Me.tpBillingAddress.Controls.Add(Me.rdoAddressTypes)
        Me.tpBillingAddress.Controls.Add(Me.pnlBilling)
        Me.tpBillingAddress.Name = "tpBillingAddress"
        Me.tpBillingAddress.Size = New System.Drawing.Size(866, 389)
        Me.tpBillingAddress.Text = "Billing Address"
        Me.rdoAddressTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rdoAddressTypes.Location = New System.Drawing.Point(-1, -1)
        Me.rdoAddressTypes.Name = "rdoAddressTypes"
        Me.rdoAddressTypes.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rdoAddressTypes.Properties.Appearance.Options.UseBackColor = True
        Me.rdoAddressTypes.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rdoAddressTypes.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Same as Official Address", True, CType(0, Short)), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Same as Management Company Address", True, CType(1, Short)), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Unique Address", True, CType(2, Short))})
        Me.rdoAddressTypes.Size = New System.Drawing.Size(860, 30)
        Me.rdoAddressTypes.TabIndex = 39
        Me.pnlBilling.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlBilling.Appearance.Options.UseBackColor = True
        Me.pnlBilling.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlBilling.Controls.Add(Me.txtBillingFax)
        Me.pnlBilling.Controls.Add(Me.Label83)
        Me.pnlBilling.Controls.Add(Me.txtBillingPhone)
        Me.pnlBilling.Controls.Add(Me.Label84)
        Me.pnlBilling.Controls.Add(Me.txtBillingCountry)
        Me.pnlBilling.Controls.Add(Me.Label11)
        Me.pnlBilling.Controls.Add(Me.txtBillingZip)
        Me.pnlBilling.Controls.Add(Me.Label12)
        Me.pnlBilling.Controls.Add(Me.txtBillingState)
        Me.pnlBilling.Controls.Add(Me.Label13)
        Me.pnlBilling.Controls.Add(Me.Label14)
        Me.pnlBilling.Controls.Add(Me.txtBillingCity)
        Me.pnlBilling.Controls.Add(Me.Label15)
        Me.pnlBilling.Controls.Add(Me.Label16)
        Me.pnlBilling.Controls.Add(Me.txtBillingAddress1)
        Me.pnlBilling.Controls.Add(Me.txtBillingAddress2)
        Me.pnlBilling.Location = New System.Drawing.Point(4, 35)
        Me.pnlBilling.Name = "pnlBilling"
        Me.pnlBilling.Size = New System.Drawing.Size(358, 289)
        Me.pnlBilling.TabIndex = 38
        Me.txtBillingFax.AcceptsReturn = False
        Me.txtBillingFax.AutoCompleteCustomSource = Nothing
        Me.txtBillingFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingFax.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingFax.Location = New System.Drawing.Point(131, 216)
        Me.txtBillingFax.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingFax.Name = "txtBillingFax"
        Me.txtBillingFax.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBillingFax.ShortCutsEnabled = False
        Me.txtBillingFax.Size = New System.Drawing.Size(104, 20)
        Me.txtBillingFax.TabIndex = 38
        Me.txtBillingFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label83.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label83.Appearance.Options.UseBackColor = True
        Me.Label83.Location = New System.Drawing.Point(131, 200)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(22, 13)
        Me.Label83.TabIndex = 40
        Me.Label83.Text = "Fax:"
        Me.Label83.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBillingPhone.AcceptsReturn = False
        Me.txtBillingPhone.AutoCompleteCustomSource = Nothing
        Me.txtBillingPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingPhone.Location = New System.Drawing.Point(8, 216)
        Me.txtBillingPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingPhone.Name = "txtBillingPhone"
        Me.txtBillingPhone.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBillingPhone.ShortCutsEnabled = False
        Me.txtBillingPhone.Size = New System.Drawing.Size(104, 20)
        Me.txtBillingPhone.TabIndex = 37
        Me.txtBillingPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label84.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label84.Appearance.Options.UseBackColor = True
        Me.Label84.Location = New System.Drawing.Point(8, 200)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(34, 13)
        Me.Label84.TabIndex = 39
        Me.Label84.Text = "Phone:"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBillingCountry.AcceptsReturn = False
        Me.txtBillingCountry.AutoCompleteCustomSource = Nothing
        Me.txtBillingCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingCountry.Location = New System.Drawing.Point(7, 166)
        Me.txtBillingCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingCountry.Name = "txtBillingCountry"
        Me.txtBillingCountry.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBillingCountry.ShortCutsEnabled = False
        Me.txtBillingCountry.Size = New System.Drawing.Size(112, 20)
        Me.txtBillingCountry.TabIndex = 18
        Me.txtBillingCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label11.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Appearance.Options.UseBackColor = True
        Me.Label11.Location = New System.Drawing.Point(7, 150)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 27
        Me.Label11.Text = "Country:"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBillingZip.AcceptsReturn = False
        Me.txtBillingZip.AutoCompleteCustomSource = Nothing
        Me.txtBillingZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingZip.Location = New System.Drawing.Point(213, 118)
        Me.txtBillingZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingZip.Name = "txtBillingZip"
        Me.txtBillingZip.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBillingZip.ShortCutsEnabled = False
        Me.txtBillingZip.Size = New System.Drawing.Size(63, 20)
        Me.txtBillingZip.TabIndex = 17
        Me.txtBillingZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label12.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Appearance.Options.UseBackColor = True
        Me.Label12.Location = New System.Drawing.Point(213, 102)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(46, 13)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "Zip Code:"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBillingState.AcceptsReturn = False
        Me.txtBillingState.AutoCompleteCustomSource = Nothing
        Me.txtBillingState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingState.Location = New System.Drawing.Point(125, 118)
        Me.txtBillingState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingState.Name = "txtBillingState"
        Me.txtBillingState.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBillingState.ShortCutsEnabled = False
        Me.txtBillingState.Size = New System.Drawing.Size(79, 20)
        Me.txtBillingState.TabIndex = 16
        Me.txtBillingState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label13.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Appearance.Options.UseBackColor = True
        Me.Label13.Location = New System.Drawing.Point(125, 102)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(75, 13)
        Me.Label13.TabIndex = 23
        Me.Label13.Text = "State/Province:"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Appearance.Options.UseBackColor = True
        Me.Label14.Location = New System.Drawing.Point(7, 6)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "Address:"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBillingCity.AcceptsReturn = False
        Me.txtBillingCity.AutoCompleteCustomSource = Nothing
        Me.txtBillingCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingCity.Location = New System.Drawing.Point(7, 118)
        Me.txtBillingCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingCity.Name = "txtBillingCity"
        Me.txtBillingCity.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBillingCity.ShortCutsEnabled = False
        Me.txtBillingCity.Size = New System.Drawing.Size(112, 20)
        Me.txtBillingCity.TabIndex = 15
        Me.txtBillingCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label15.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Appearance.Options.UseBackColor = True
        Me.Label15.Location = New System.Drawing.Point(7, 102)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(23, 13)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "City:"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label16.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Appearance.Options.UseBackColor = True
        Me.Label16.Location = New System.Drawing.Point(7, 54)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 13)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Address Line 2:"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBillingAddress1.AcceptsReturn = False
        Me.txtBillingAddress1.AutoCompleteCustomSource = Nothing
        Me.txtBillingAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingAddress1.Location = New System.Drawing.Point(7, 22)
        Me.txtBillingAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingAddress1.Name = "txtBillingAddress1"
        Me.txtBillingAddress1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBillingAddress1.ShortCutsEnabled = False
        Me.txtBillingAddress1.Size = New System.Drawing.Size(269, 20)
        Me.txtBillingAddress1.TabIndex = 13
        Me.txtBillingAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingAddress2.AcceptsReturn = False
        Me.txtBillingAddress2.AutoCompleteCustomSource = Nothing
        Me.txtBillingAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingAddress2.Location = New System.Drawing.Point(7, 70)
        Me.txtBillingAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingAddress2.Name = "txtBillingAddress2"
        Me.txtBillingAddress2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtBillingAddress2.ShortCutsEnabled = False
        Me.txtBillingAddress2.Size = New System.Drawing.Size(269, 20)
        Me.txtBillingAddress2.TabIndex = 14
        Me.txtBillingAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tpWebsite.AutoScroll = True
        Me.tpWebsite.Controls.Add(Me.txtWebsite)
        Me.tpWebsite.Controls.Add(Me.Label49)
        Me.tpWebsite.Name = "tpWebsite"
        Me.tpWebsite.Size = New System.Drawing.Size(866, 389)
        Me.tpWebsite.Text = "Website"
        Me.txtWebsite.AcceptsReturn = False
        Me.txtWebsite.AutoCompleteCustomSource = Nothing
        Me.txtWebsite.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWebsite.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtWebsite.Location = New System.Drawing.Point(11, 22)
        Me.txtWebsite.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtWebsite.ShortCutsEnabled = False
        Me.txtWebsite.Size = New System.Drawing.Size(269, 20)
        Me.txtWebsite.TabIndex = 40
        Me.txtWebsite.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.Label49.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Appearance.Options.UseBackColor = True
        Me.Label49.Location = New System.Drawing.Point(11, 6)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(43, 13)
        Me.Label49.TabIndex = 41
        Me.Label49.Text = "Website:"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tpCustomFields.Controls.Add(Me.Panel16)
        Me.tpCustomFields.Name = "tpCustomFields"
        Me.tpCustomFields.Size = New System.Drawing.Size(866, 389)
        Me.tpCustomFields.Text = "Custom Fields"
        Me.Panel16.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel16.Appearance.Options.UseBackColor = True
        Me.Panel16.Controls.Add(Me.btnConfigureFields)
        Me.Panel16.Controls.Add(Me.pnlCFs)
        Me.Panel16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel16.Location = New System.Drawing.Point(0, 0)
        Me.Panel16.Name = "Panel16"
        Me.Panel16.Size = New System.Drawing.Size(866, 389)
        Me.Panel16.TabIndex = 41
        Me.btnConfigureFields.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnConfigureFields.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigureFields.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfigureFields.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigureFields.ImageKey = ""
        Me.btnConfigureFields.ImageOptions.ImageIndex = 0
        Me.btnConfigureFields.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnConfigureFields.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnConfigureFields.Location = New System.Drawing.Point(5, 357)
        Me.btnConfigureFields.Name = "btnConfigureFields"
        Me.btnConfigureFields.Size = New System.Drawing.Size(188, 27)
        Me.btnConfigureFields.TabIndex = 40
        Me.btnConfigureFields.Text = "Configure Custom Fields"
        Me.btnConfigureFields.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigureFields.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigureFields.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnConfigureFields.UseVisualStyleBackColor = False
        Me.pnlCFs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCFs.Controls.Add(Me.pnlCFData)
        Me.pnlCFs.Location = New System.Drawing.Point(0, 0)
        Me.pnlCFs.Name = "pnlCFs"
        Me.pnlCFs.Size = New System.Drawing.Size(863, 353)
        Me.pnlCFs.TabIndex = 0
        Me.pnlCFData.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCFData.Appearance.ForeColor = System.Drawing.Color.White
        Me.pnlCFData.Appearance.Options.UseForeColor = True
        Me.pnlCFData.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlCFData.Location = New System.Drawing.Point(0, 0)
        Me.pnlCFData.Name = "pnlCFData"
        Me.pnlCFData.Size = New System.Drawing.Size(863, 185)
        Me.pnlCFData.TabIndex = 0
        Me.tpClientLogo.Controls.Add(Me.Panel17)
        Me.tpClientLogo.Name = "tpClientLogo"
        Me.tpClientLogo.Size = New System.Drawing.Size(866, 389)
        Me.tpClientLogo.Text = "Client Logo"
        Me.Panel17.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel17.Appearance.Options.UseBackColor = True
        Me.Panel17.Controls.Add(Me.Panel2)
        Me.Panel17.Controls.Add(Me.Label36)
        Me.Panel17.Controls.Add(Me.btnChangeLogo)
        Me.Panel17.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel17.Location = New System.Drawing.Point(0, 0)
        Me.Panel17.Name = "Panel17"
        Me.Panel17.Size = New System.Drawing.Size(866, 389)
        Me.Panel17.TabIndex = 44
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Appearance.Options.UseBackColor = True
        Me.Panel2.Controls.Add(Me.Label48)
        Me.Panel2.Controls.Add(Me.pbClientLogo)
        Me.Panel2.Location = New System.Drawing.Point(3, 19)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(858, 334)
        Me.Panel2.TabIndex = 43
        Me.Label48.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label48.Location = New System.Drawing.Point(7, 313)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(158, 13)
        Me.Label48.TabIndex = 17
        Me.Label48.Text = "right-click image for more options"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pbClientLogo.BackColor = System.Drawing.Color.Transparent
        Me.pbClientLogo.BackgroundImage = CType(resources.GetObject("pbClientLogo.BackgroundImage"), System.Drawing.Image)
        Me.pbClientLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbClientLogo.ContextMenuStrip = Me.cmnuPhoto
        Me.pbClientLogo.ErrorImage = CType(resources.GetObject("pbClientLogo.ErrorImage"), System.Drawing.Image)
        Me.pbClientLogo.Location = New System.Drawing.Point(3, 3)
        Me.pbClientLogo.Name = "pbClientLogo"
        Me.pbClientLogo.Size = New System.Drawing.Size(317, 171)
        Me.pbClientLogo.TabIndex = 0
        Me.pbClientLogo.TabStop = False
        Me.Label36.Location = New System.Drawing.Point(5, 5)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(53, 13)
        Me.Label36.TabIndex = 42
        Me.Label36.Text = "Client Logo"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChangeLogo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangeLogo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeLogo.ImageKey = ""
        Me.btnChangeLogo.ImageOptions.ImageIndex = 4
        Me.btnChangeLogo.ImageOptions.ImageList = Me.ImageList1
        Me.btnChangeLogo.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnChangeLogo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnChangeLogo.Location = New System.Drawing.Point(967, 357)
        Me.btnChangeLogo.Name = "btnChangeLogo"
        Me.btnChangeLogo.Size = New System.Drawing.Size(74, 27)
        Me.btnChangeLogo.TabIndex = 40
        Me.btnChangeLogo.Text = "Change"
        Me.btnChangeLogo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeLogo.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeLogo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnChangeLogo.UseVisualStyleBackColor = False
        Me.tpHeaderLogo.Controls.Add(Me.pnlHeaderMain)
        Me.tpHeaderLogo.Name = "tpHeaderLogo"
        Me.tpHeaderLogo.PageVisible = False
        Me.tpHeaderLogo.Size = New System.Drawing.Size(866, 389)
        Me.tpHeaderLogo.Text = "Header Logo"
        Me.pnlHeaderMain.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlHeaderMain.Appearance.Options.UseBackColor = True
        Me.pnlHeaderMain.Controls.Add(Me.chkShowOnReports)
        Me.pnlHeaderMain.Controls.Add(Me.pnlHeader)
        Me.pnlHeaderMain.Controls.Add(Me.lblHeaderLogoText)
        Me.pnlHeaderMain.Controls.Add(Me.btnChangeHeaderLogo)
        Me.pnlHeaderMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHeaderMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeaderMain.Name = "pnlHeaderMain"
        Me.pnlHeaderMain.Size = New System.Drawing.Size(866, 389)
        Me.pnlHeaderMain.TabIndex = 45
        Me.chkShowOnReports.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowOnReports.AutoCheck = False
        Me.chkShowOnReports.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowOnReports.Location = New System.Drawing.Point(6, 361)
        Me.chkShowOnReports.Name = "chkShowOnReports"
        Me.chkShowOnReports.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowOnReports.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowOnReports.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowOnReports.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowOnReports.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowOnReports.Properties.AutoHeight = False
        Me.chkShowOnReports.Properties.Caption = "Show on Reports"
        Me.chkShowOnReports.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowOnReports.Size = New System.Drawing.Size(226, 19)
        Me.chkShowOnReports.TabIndex = 44
        Me.chkShowOnReports.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowOnReports.UseVisualStyleBackColor = False
        Me.pnlHeader.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHeader.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlHeader.Appearance.Options.UseBackColor = True
        Me.pnlHeader.Controls.Add(Me.lblHeaderExplanation)
        Me.pnlHeader.Controls.Add(Me.lblHeaderInfo)
        Me.pnlHeader.Controls.Add(Me.pbHeader)
        Me.pnlHeader.Location = New System.Drawing.Point(3, 19)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(858, 334)
        Me.pnlHeader.TabIndex = 43
        Me.lblHeaderExplanation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeaderExplanation.Appearance.Options.UseTextOptions = True
        Me.lblHeaderExplanation.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.lblHeaderExplanation.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.lblHeaderExplanation.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.lblHeaderExplanation.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.lblHeaderExplanation.Location = New System.Drawing.Point(359, 5)
        Me.lblHeaderExplanation.Name = "lblHeaderExplanation"
        Me.lblHeaderExplanation.Size = New System.Drawing.Size(494, 98)
        Me.lblHeaderExplanation.TabIndex = 18
        Me.lblHeaderExplanation.Text = vbCrLf & "This is a logo specific to this Client that will show up on client Reports. " &
    vbCrLf & vbCrLf & "The maximum dimensions for this image are 350px (width) X 100px (heig" &
    "ht)."
        Me.lblHeaderExplanation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblHeaderInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHeaderInfo.Location = New System.Drawing.Point(7, 313)
        Me.lblHeaderInfo.Name = "lblHeaderInfo"
        Me.lblHeaderInfo.Size = New System.Drawing.Size(158, 13)
        Me.lblHeaderInfo.TabIndex = 17
        Me.lblHeaderInfo.Text = "right-click image for more options"
        Me.lblHeaderInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.pbHeader.BackColor = System.Drawing.Color.Transparent
        Me.pbHeader.BackgroundImage = CType(resources.GetObject("pbHeader.BackgroundImage"), System.Drawing.Image)
        Me.pbHeader.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbHeader.ContextMenuStrip = Me.cmnuHeader
        Me.pbHeader.ErrorImage = CType(resources.GetObject("pbHeader.ErrorImage"), System.Drawing.Image)
        Me.pbHeader.Location = New System.Drawing.Point(3, 3)
        Me.pbHeader.Name = "pbHeader"
        Me.pbHeader.Size = New System.Drawing.Size(350, 100)
        Me.pbHeader.TabIndex = 0
        Me.pbHeader.TabStop = False
        Me.cmnuHeader.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuHeaderLoad, Me.cmnuHeaderRemove})
        Me.cmnuHeader.Name = "cmnuHeader"
        Me.cmnuHeader.Size = New System.Drawing.Size(118, 48)
        Me.cmnuHeaderLoad.Name = "cmnuHeaderLoad"
        Me.cmnuHeaderLoad.Size = New System.Drawing.Size(117, 22)
        Me.cmnuHeaderLoad.Text = "Load"
        Me.cmnuHeaderRemove.Name = "cmnuHeaderRemove"
        Me.cmnuHeaderRemove.Size = New System.Drawing.Size(117, 22)
        Me.cmnuHeaderRemove.Text = "Remove"
        Me.lblHeaderLogoText.Location = New System.Drawing.Point(5, 5)
        Me.lblHeaderLogoText.Name = "lblHeaderLogoText"
        Me.lblHeaderLogoText.Size = New System.Drawing.Size(61, 13)
        Me.lblHeaderLogoText.TabIndex = 42
        Me.lblHeaderLogoText.Text = "Header Logo"
        Me.lblHeaderLogoText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeHeaderLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChangeHeaderLogo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeHeaderLogo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangeHeaderLogo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeHeaderLogo.ImageKey = ""
        Me.btnChangeHeaderLogo.ImageOptions.ImageIndex = 4
        Me.btnChangeHeaderLogo.ImageOptions.ImageList = Me.ImageList1
        Me.btnChangeHeaderLogo.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnChangeHeaderLogo.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnChangeHeaderLogo.Location = New System.Drawing.Point(967, 357)
        Me.btnChangeHeaderLogo.Name = "btnChangeHeaderLogo"
        Me.btnChangeHeaderLogo.Size = New System.Drawing.Size(74, 27)
        Me.btnChangeHeaderLogo.TabIndex = 40
        Me.btnChangeHeaderLogo.Text = "Change"
        Me.btnChangeHeaderLogo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeHeaderLogo.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangeHeaderLogo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnChangeHeaderLogo.UseVisualStyleBackColor = False
        Me.tpArch.AutoScroll = True
        Me.tpArch.Controls.Add(Me.btnResetClientOverridesForArcProcess)
        Me.tpArch.Controls.Add(Me.Label71)
        Me.tpArch.Controls.Add(Me.btnConfigClientArcProcess)
        Me.tpArch.Controls.Add(Me.dgArchProcesses)
        Me.tpArch.Controls.Add(Me.Label70)
        Me.tpArch.Controls.Add(Me.btnConfigArchFeeTypes)
        Me.tpArch.Controls.Add(Me.dgArchFeeTypes)
        Me.tpArch.Name = "tpArch"
        Me.tpArch.Size = New System.Drawing.Size(866, 389)
        Me.tpArch.Text = "Architectural"
        Me.btnResetClientOverridesForArcProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetClientOverridesForArcProcess.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetClientOverridesForArcProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetClientOverridesForArcProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetClientOverridesForArcProcess.ImageKey = ""
        Me.btnResetClientOverridesForArcProcess.ImageOptions.Image = CType(resources.GetObject("btnResetClientOverridesForArcProcess.ImageOptions.Image"), System.Drawing.Image)
        Me.btnResetClientOverridesForArcProcess.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnResetClientOverridesForArcProcess.Location = New System.Drawing.Point(575, 137)
        Me.btnResetClientOverridesForArcProcess.Name = "btnResetClientOverridesForArcProcess"
        Me.btnResetClientOverridesForArcProcess.Size = New System.Drawing.Size(273, 26)
        Me.btnResetClientOverridesForArcProcess.TabIndex = 39
        Me.btnResetClientOverridesForArcProcess.Text = "Clear Overrides for Architectural Process"
        Me.btnResetClientOverridesForArcProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetClientOverridesForArcProcess.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetClientOverridesForArcProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnResetClientOverridesForArcProcess.UseVisualStyleBackColor = False
        Me.Label71.Location = New System.Drawing.Point(13, 9)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(112, 13)
        Me.Label71.TabIndex = 38
        Me.Label71.Text = "Architectural Processes"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigClientArcProcess.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigClientArcProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfigClientArcProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigClientArcProcess.ImageKey = ""
        Me.btnConfigClientArcProcess.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnConfigClientArcProcess.Location = New System.Drawing.Point(13, 137)
        Me.btnConfigClientArcProcess.Name = "btnConfigClientArcProcess"
        Me.btnConfigClientArcProcess.Size = New System.Drawing.Size(273, 26)
        Me.btnConfigClientArcProcess.TabIndex = 37
        Me.btnConfigClientArcProcess.Text = "Configure Overrides for Architectural Process"
        Me.btnConfigClientArcProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigClientArcProcess.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigClientArcProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnConfigClientArcProcess.UseVisualStyleBackColor = False
        Me.dgArchProcesses.AllowGridPopupMenu = True
        Me.dgArchProcesses.AllowUserToAddRows = False
        Me.dgArchProcesses.AllowUserToDeleteRows = False
        Me.dgArchProcesses.AllowUserToEditRows = False
        Me.dgArchProcesses.AllowUserToOrderColumns = False
        Me.dgArchProcesses.AllowUserToResizeColumns = False
        Me.dgArchProcesses.AllowUserToResizeRows = False
        Me.dgArchProcesses.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgArchProcesses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgArchProcesses.AutoSelectFirstRow = True
        Me.dgArchProcesses.AutoSizeColumnsMode = Nothing
        Me.dgArchProcesses.BackGroundColor = System.Drawing.Color.Empty
        Me.dgArchProcesses.CellBorderStyle = Nothing
        Me.dgArchProcesses.Cells = Nothing
        Me.dgArchProcesses.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgArchProcesses.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgArchProcesses.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn14})
        Me.dgArchProcesses.CurrentCell = Nothing
        Me.dgArchProcesses.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgArchProcesses.CustomDraw = False
        Me.dgArchProcesses.CustomSort = False
        Me.dgArchProcesses.DisableColumnChanging = False
        Me.dgArchProcesses.DisableReorder = False
        Me.dgArchProcesses.ExtraViewSettingsString = ""
        Me.dgArchProcesses.IsNotAdmin = False
        Me.dgArchProcesses.Location = New System.Drawing.Point(13, 25)
        Me.dgArchProcesses.MultiSelect = False
        Me.dgArchProcesses.Name = "dgArchProcesses"
        Me.dgArchProcesses.ReadOnly = False
        Me.dgArchProcesses.RowHeadersVisible = False
        Me.dgArchProcesses.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgArchProcesses.Rows = CType(resources.GetObject("dgArchProcesses.Rows"), System.Collections.ArrayList)
        Me.dgArchProcesses.RowsDefaultCellStyle = Nothing
        Me.dgArchProcesses.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgArchProcesses.SelectionMode = True
        Me.dgArchProcesses.ShowEditingIcon = False
        Me.dgArchProcesses.Size = New System.Drawing.Size(835, 106)
        Me.dgArchProcesses.TabIndex = 36
        Me.dgArchProcesses.ViewSettingsFolderName = "Caliber"
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn12.HeaderText = "Process Name"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn14.HeaderText = ""
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.Label70.Location = New System.Drawing.Point(13, 179)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(114, 13)
        Me.Label70.TabIndex = 35
        Me.Label70.Text = "Architectural Fee Types"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigArchFeeTypes.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigArchFeeTypes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnConfigArchFeeTypes.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigArchFeeTypes.ImageKey = ""
        Me.btnConfigArchFeeTypes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnConfigArchFeeTypes.Location = New System.Drawing.Point(13, 308)
        Me.btnConfigArchFeeTypes.Name = "btnConfigArchFeeTypes"
        Me.btnConfigArchFeeTypes.Size = New System.Drawing.Size(209, 26)
        Me.btnConfigArchFeeTypes.TabIndex = 34
        Me.btnConfigArchFeeTypes.Text = "Configure Fee Type for this Client"
        Me.btnConfigArchFeeTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigArchFeeTypes.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnConfigArchFeeTypes.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnConfigArchFeeTypes.UseVisualStyleBackColor = False
        Me.dgArchFeeTypes.AllowGridPopupMenu = True
        Me.dgArchFeeTypes.AllowUserToAddRows = False
        Me.dgArchFeeTypes.AllowUserToDeleteRows = False
        Me.dgArchFeeTypes.AllowUserToEditRows = False
        Me.dgArchFeeTypes.AllowUserToOrderColumns = False
        Me.dgArchFeeTypes.AllowUserToResizeColumns = False
        Me.dgArchFeeTypes.AllowUserToResizeRows = False
        Me.dgArchFeeTypes.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgArchFeeTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgArchFeeTypes.AutoSelectFirstRow = True
        Me.dgArchFeeTypes.AutoSizeColumnsMode = Nothing
        Me.dgArchFeeTypes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgArchFeeTypes.CellBorderStyle = Nothing
        Me.dgArchFeeTypes.Cells = Nothing
        Me.dgArchFeeTypes.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgArchFeeTypes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgArchFeeTypes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn9, Me.DataGridViewCheckBoxColumn2, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11})
        Me.dgArchFeeTypes.CurrentCell = Nothing
        Me.dgArchFeeTypes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgArchFeeTypes.CustomDraw = False
        Me.dgArchFeeTypes.CustomSort = False
        Me.dgArchFeeTypes.DisableColumnChanging = False
        Me.dgArchFeeTypes.DisableReorder = False
        Me.dgArchFeeTypes.ExtraViewSettingsString = ""
        Me.dgArchFeeTypes.IsNotAdmin = False
        Me.dgArchFeeTypes.Location = New System.Drawing.Point(13, 196)
        Me.dgArchFeeTypes.MultiSelect = False
        Me.dgArchFeeTypes.Name = "dgArchFeeTypes"
        Me.dgArchFeeTypes.ReadOnly = False
        Me.dgArchFeeTypes.RowHeadersVisible = False
        Me.dgArchFeeTypes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgArchFeeTypes.Rows = CType(resources.GetObject("dgArchFeeTypes.Rows"), System.Collections.ArrayList)
        Me.dgArchFeeTypes.RowsDefaultCellStyle = Nothing
        Me.dgArchFeeTypes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgArchFeeTypes.SelectionMode = True
        Me.dgArchFeeTypes.ShowEditingIcon = False
        Me.dgArchFeeTypes.Size = New System.Drawing.Size(835, 106)
        Me.dgArchFeeTypes.TabIndex = 33
        Me.dgArchFeeTypes.ViewSettingsFolderName = "Caliber"
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn9.HeaderText = " Architectural Fee Types"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewCheckBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckBoxColumn2.HeaderText = "Configured"
        Me.DataGridViewCheckBoxColumn2.Name = "DataGridViewCheckBoxColumn2"
        Me.DataGridViewCheckBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.HeaderText = "Selected Posting Code"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn11.HeaderText = ""
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.tpCompliance.AutoScroll = True
        Me.tpCompliance.Controls.Add(Me.pnlSendLetterViolationOnClose)
        Me.tpCompliance.Controls.Add(Me.pbHelpPrintLetters)
        Me.tpCompliance.Controls.Add(Me.cbPortalViolationsViewable)
        Me.tpCompliance.Controls.Add(Me.llCaliberAnywhere)
        Me.tpCompliance.Controls.Add(Me.btnMappingTypes)
        Me.tpCompliance.Controls.Add(Me.btnNPViewCompliance)
        Me.tpCompliance.Controls.Add(Me.cboNPCompliance)
        Me.tpCompliance.Controls.Add(Me.Label42)
        Me.tpCompliance.Controls.Add(Me.cboRenter)
        Me.tpCompliance.Controls.Add(Me.chkRenter)
        Me.tpCompliance.Controls.Add(Me.Label45)
        Me.tpCompliance.Controls.Add(Me.nudAppealDays)
        Me.tpCompliance.Controls.Add(Me.Label44)
        Me.tpCompliance.Controls.Add(Me.chkTrackInspectorRoutes)
        Me.tpCompliance.Controls.Add(Me.chkEnableGPS)
        Me.tpCompliance.Controls.Add(Me.cboReopenViolation)
        Me.tpCompliance.Controls.Add(Me.Label38)
        Me.tpCompliance.Controls.Add(Me.nudReopenViolation)
        Me.tpCompliance.Controls.Add(Me.chkReopenViolation)
        Me.tpCompliance.Controls.Add(Me.lblPrintSomethingOrOther)
        Me.tpCompliance.Name = "tpCompliance"
        Me.tpCompliance.Size = New System.Drawing.Size(866, 389)
        Me.tpCompliance.Text = "Compliance"
        Me.pnlSendLetterViolationOnClose.Controls.Add(Me.cboViolationOnCloseTemplate)
        Me.pnlSendLetterViolationOnClose.Controls.Add(Me.chkSendLetterOnViolationClose)
        Me.pnlSendLetterViolationOnClose.Location = New System.Drawing.Point(452, 224)
    End Sub

End Class
