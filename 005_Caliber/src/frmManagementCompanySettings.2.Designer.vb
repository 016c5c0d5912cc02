Partial Class frmManagementCompanySettings
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmManagementCompanySettings))
        Me.gcApAutomation.Controls.Add(Me.chkEnableAPApproval)
        Me.gcApAutomation.Controls.Add(Me.lblAPApproval)
        Me.gcApAutomation.Controls.Add(Me.cboPostToGLDate)
        Me.gcApAutomation.Controls.Add(Me.chkEnablePostToGL)
        Me.gcApAutomation.Controls.Add(Me.lblPostToGL)
        Me.gcApAutomation.Controls.Add(Me.chkEnableAvidPayAutomation)
        Me.gcApAutomation.Controls.Add(Me.chkEnableVeltalixPayAutomation)
        Me.gcApAutomation.Location = New System.Drawing.Point(544, 10)
        Me.gcApAutomation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gcApAutomation.Name = "gcApAutomation"
        Me.gcApAutomation.Size = New System.Drawing.Size(412, 345)
        Me.gcApAutomation.TabIndex = 29
        Me.gcApAutomation.Text = "AP Automation"
        '
        'cboManagerApprovalDate
        '
        Me.cboManagerApprovalDate.AutoCompleteCustomSource = resources.GetObject("cboManagerApprovalDate.AutoCompleteCustomSource")
        Me.cboManagerApprovalDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboManagerApprovalDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboManagerApprovalDate.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboManagerApprovalDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboManagerApprovalDate.DropDownWidth = 0
        Me.cboManagerApprovalDate.DroppedDown = False
        Me.cboManagerApprovalDate.Enabled = False
        Me.cboManagerApprovalDate.FormattingEnabled = False
        Me.cboManagerApprovalDate.Items.Add("Current Date")
        Me.cboManagerApprovalDate.Items.Add("Invoice Date")
        Me.cboManagerApprovalDate.Location = New System.Drawing.Point(52, 306)
        Me.cboManagerApprovalDate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboManagerApprovalDate.MaxDropDownItems = 2
        Me.cboManagerApprovalDate.Name = "cboManagerApprovalDate"
        Me.cboManagerApprovalDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboManagerApprovalDate.Properties.DropDownRows = 2
        Me.cboManagerApprovalDate.SelectedIndex = 0
        Me.cboManagerApprovalDate.Size = New System.Drawing.Size(122, 22)
        Me.cboManagerApprovalDate.Sorted = False
        Me.cboManagerApprovalDate.TabIndex = 40
        '
        'chkEnableManagerApproval
        '
        Me.chkEnableManagerApproval.AutoCheck = False
        Me.chkEnableManagerApproval.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableManagerApproval.Location = New System.Drawing.Point(29, 281)
        Me.chkEnableManagerApproval.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkEnableManagerApproval.Name = "chkEnableManagerApproval"
        Me.chkEnableManagerApproval.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableManagerApproval.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableManagerApproval.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEnableManagerApproval.Properties.AutoHeight = False
        Me.chkEnableManagerApproval.Properties.Caption = "Mark Incoming Invoices as 'Manager Approved'"
        Me.chkEnableManagerApproval.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableManagerApproval.Size = New System.Drawing.Size(312, 24)
        Me.chkEnableManagerApproval.TabIndex = 39
        Me.chkEnableManagerApproval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableManagerApproval.UseVisualStyleBackColor = False
        '
        'lblManagerApproval
        '
        Me.lblManagerApproval.AutoSize = True
        Me.lblManagerApproval.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold)
        Me.lblManagerApproval.Location = New System.Drawing.Point(7, 259)
        Me.lblManagerApproval.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblManagerApproval.Name = "lblManagerApproval"
        Me.lblManagerApproval.Size = New System.Drawing.Size(127, 16)
        Me.lblManagerApproval.TabIndex = 38
        Me.lblManagerApproval.Text = "Manager Approval"
        '
        'cboAPApprovalDate
        '
        Me.cboAPApprovalDate.AutoCompleteCustomSource = resources.GetObject("cboAPApprovalDate.AutoCompleteCustomSource")
        Me.cboAPApprovalDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAPApprovalDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAPApprovalDate.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAPApprovalDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboAPApprovalDate.DropDownWidth = 0
        Me.cboAPApprovalDate.DroppedDown = False
        Me.cboAPApprovalDate.Enabled = False
        Me.cboAPApprovalDate.FormattingEnabled = False
        Me.cboAPApprovalDate.Items.Add("Current Date")
        Me.cboAPApprovalDate.Items.Add("Invoice Date")
        Me.cboAPApprovalDate.Location = New System.Drawing.Point(52, 228)
        Me.cboAPApprovalDate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboAPApprovalDate.MaxDropDownItems = 2
        Me.cboAPApprovalDate.Name = "cboAPApprovalDate"
        Me.cboAPApprovalDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAPApprovalDate.Properties.DropDownRows = 2
        Me.cboAPApprovalDate.SelectedIndex = 0
        Me.cboAPApprovalDate.Size = New System.Drawing.Size(122, 22)
        Me.cboAPApprovalDate.Sorted = False
        Me.cboAPApprovalDate.TabIndex = 37
        '
        'chkEnableAPApproval
        '
        Me.chkEnableAPApproval.AutoCheck = False
        Me.chkEnableAPApproval.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableAPApproval.Location = New System.Drawing.Point(29, 203)
        Me.chkEnableAPApproval.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkEnableAPApproval.Name = "chkEnableAPApproval"
        Me.chkEnableAPApproval.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableAPApproval.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableAPApproval.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEnableAPApproval.Properties.AutoHeight = False
        Me.chkEnableAPApproval.Properties.Caption = "Mark Incoming Invoices as 'AP Approved'"
        Me.chkEnableAPApproval.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableAPApproval.Size = New System.Drawing.Size(312, 24)
        Me.chkEnableAPApproval.TabIndex = 36
        Me.chkEnableAPApproval.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableAPApproval.UseVisualStyleBackColor = False
        '
        'lblAPApproval
        '
        Me.lblAPApproval.AutoSize = True
        Me.lblAPApproval.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold)
        Me.lblAPApproval.Location = New System.Drawing.Point(7, 181)
        Me.lblAPApproval.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAPApproval.Name = "lblAPApproval"
        Me.lblAPApproval.Size = New System.Drawing.Size(88, 16)
        Me.lblAPApproval.TabIndex = 35
        Me.lblAPApproval.Text = "AP Approval"
        '
        'cboPostToGLDate
        '
        Me.cboPostToGLDate.AutoCompleteCustomSource = resources.GetObject("cboPostToGLDate.AutoCompleteCustomSource")
        Me.cboPostToGLDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPostToGLDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPostToGLDate.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPostToGLDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboPostToGLDate.DropDownWidth = 0
        Me.cboPostToGLDate.DroppedDown = False
        Me.cboPostToGLDate.Enabled = False
        Me.cboPostToGLDate.FormattingEnabled = False
        Me.cboPostToGLDate.Items.Add("Current Date")
        Me.cboPostToGLDate.Items.Add("Invoice Date")
        Me.cboPostToGLDate.Location = New System.Drawing.Point(52, 149)
        Me.cboPostToGLDate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboPostToGLDate.MaxDropDownItems = 2
        Me.cboPostToGLDate.Name = "cboPostToGLDate"
        Me.cboPostToGLDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPostToGLDate.Properties.DropDownRows = 2
        Me.cboPostToGLDate.SelectedIndex = 0
        Me.cboPostToGLDate.Size = New System.Drawing.Size(122, 22)
        Me.cboPostToGLDate.Sorted = False
        Me.cboPostToGLDate.TabIndex = 34
        '
        'chkEnablePostToGL
        '
        Me.chkEnablePostToGL.AutoCheck = False
        Me.chkEnablePostToGL.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnablePostToGL.Location = New System.Drawing.Point(29, 124)
        Me.chkEnablePostToGL.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkEnablePostToGL.Name = "chkEnablePostToGL"
        Me.chkEnablePostToGL.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnablePostToGL.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnablePostToGL.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEnablePostToGL.Properties.AutoHeight = False
        Me.chkEnablePostToGL.Properties.Caption = "Automatically Post to GL (Accrual Only)"
        Me.chkEnablePostToGL.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnablePostToGL.Size = New System.Drawing.Size(312, 24)
        Me.chkEnablePostToGL.TabIndex = 33
        Me.chkEnablePostToGL.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnablePostToGL.UseVisualStyleBackColor = False
        '
        'lblPostToGL
        '
        Me.lblPostToGL.AutoSize = True
        Me.lblPostToGL.Font = New System.Drawing.Font("Tahoma", 7.8!, System.Drawing.FontStyle.Bold)
        Me.lblPostToGL.Location = New System.Drawing.Point(7, 102)
        Me.lblPostToGL.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPostToGL.Name = "lblPostToGL"
        Me.lblPostToGL.Size = New System.Drawing.Size(73, 16)
        Me.lblPostToGL.TabIndex = 32
        Me.lblPostToGL.Text = "Post to GL"
        '
        'chkEnableAvidPayAutomation
        '
        Me.chkEnableAvidPayAutomation.AutoCheck = False
        Me.chkEnableAvidPayAutomation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableAvidPayAutomation.Location = New System.Drawing.Point(10, 69)
        Me.chkEnableAvidPayAutomation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkEnableAvidPayAutomation.Name = "chkEnableAvidPayAutomation"
        Me.chkEnableAvidPayAutomation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableAvidPayAutomation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableAvidPayAutomation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEnableAvidPayAutomation.Properties.AutoHeight = False
        Me.chkEnableAvidPayAutomation.Properties.Caption = "Enable Avid Pay Automation"
        Me.chkEnableAvidPayAutomation.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableAvidPayAutomation.Size = New System.Drawing.Size(312, 24)
        Me.chkEnableAvidPayAutomation.TabIndex = 31
        Me.chkEnableAvidPayAutomation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableAvidPayAutomation.UseVisualStyleBackColor = False
        '
        'chkEnableVeltalixPayAutomation
        '
        Me.chkEnableVeltalixPayAutomation.AutoCheck = False
        Me.chkEnableVeltalixPayAutomation.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableVeltalixPayAutomation.Location = New System.Drawing.Point(10, 38)
        Me.chkEnableVeltalixPayAutomation.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkEnableVeltalixPayAutomation.Name = "chkEnableVeltalixPayAutomation"
        Me.chkEnableVeltalixPayAutomation.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEnableVeltalixPayAutomation.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableVeltalixPayAutomation.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEnableVeltalixPayAutomation.Properties.AutoHeight = False
        Me.chkEnableVeltalixPayAutomation.Properties.Caption = "Enable Veltalix Pay Automation"
        Me.chkEnableVeltalixPayAutomation.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEnableVeltalixPayAutomation.Size = New System.Drawing.Size(312, 24)
        Me.chkEnableVeltalixPayAutomation.TabIndex = 30
        Me.chkEnableVeltalixPayAutomation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableVeltalixPayAutomation.UseVisualStyleBackColor = False
        '
        'tpAddress
        '
        Me.tpAddress.Controls.Add(Me.txtWebsite)
        Me.tpAddress.Controls.Add(Me.Label21)
        Me.tpAddress.Controls.Add(Me.txtFax)
        Me.tpAddress.Controls.Add(Me.Label15)
        Me.tpAddress.Controls.Add(Me.Label16)
        Me.tpAddress.Controls.Add(Me.txtPhone)
        Me.tpAddress.Controls.Add(Me.Label1)
        Me.tpAddress.Controls.Add(Me.txtName)
        Me.tpAddress.Controls.Add(Me.Label2)
        Me.tpAddress.Controls.Add(Me.txtAddress1)
        Me.tpAddress.Controls.Add(Me.Label3)
        Me.tpAddress.Controls.Add(Me.txtAddress2)
        Me.tpAddress.Controls.Add(Me.txtCountry)
        Me.tpAddress.Controls.Add(Me.Label4)
        Me.tpAddress.Controls.Add(Me.Label7)
        Me.tpAddress.Controls.Add(Me.txtCity)
        Me.tpAddress.Controls.Add(Me.txtZip)
        Me.tpAddress.Controls.Add(Me.Label5)
        Me.tpAddress.Controls.Add(Me.Label6)
        Me.tpAddress.Controls.Add(Me.txtState)
        Me.tpAddress.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpAddress.Name = "tpAddress"
        Me.tpAddress.Size = New System.Drawing.Size(996, 526)
        Me.tpAddress.Text = "Address"
        '
        'txtWebsite
        '
        Me.txtWebsite.AcceptsReturn = False
        Me.txtWebsite.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtWebsite.AutoCompleteCustomSource = Nothing
        Me.txtWebsite.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtWebsite.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtWebsite.Location = New System.Drawing.Point(94, 346)
        Me.txtWebsite.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtWebsite.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtWebsite.Name = "txtWebsite"
        Me.txtWebsite.PasswordChar = ""
        Me.txtWebsite.ShortCutsEnabled = False
        Me.txtWebsite.Size = New System.Drawing.Size(2370, 22)
        Me.txtWebsite.TabIndex = 24
        Me.txtWebsite.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Location = New System.Drawing.Point(18, 351)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(58, 16)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "Website:"
        '
        'txtFax
        '
        Me.txtFax.AcceptsReturn = False
        Me.txtFax.AutoCompleteCustomSource = Nothing
        Me.txtFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFax.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFax.Location = New System.Drawing.Point(94, 309)
        Me.txtFax.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFax.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFax.Name = "txtFax"
        Me.txtFax.PasswordChar = ""
        Me.txtFax.ShortCutsEnabled = False
        Me.txtFax.Size = New System.Drawing.Size(128, 22)
        Me.txtFax.TabIndex = 9
        Me.txtFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(18, 276)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(47, 16)
        Me.Label15.TabIndex = 21
        Me.Label15.Text = "Phone:"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(18, 314)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(32, 16)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "Fax:"
        '
        'txtPhone
        '
        Me.txtPhone.AcceptsReturn = False
        Me.txtPhone.AutoCompleteCustomSource = Nothing
        Me.txtPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPhone.Location = New System.Drawing.Point(94, 271)
        Me.txtPhone.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.PasswordChar = ""
        Me.txtPhone.ShortCutsEnabled = False
        Me.txtPhone.Size = New System.Drawing.Size(128, 22)
        Me.txtPhone.TabIndex = 8
        Me.txtPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(18, 14)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(94, 10)
        Me.txtName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(2834, 22)
        Me.txtName.TabIndex = 1
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(18, 52)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Address 1:"
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = False
        Me.txtAddress1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress1.AutoCompleteCustomSource = Nothing
        Me.txtAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress1.Location = New System.Drawing.Point(94, 48)
        Me.txtAddress1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.PasswordChar = ""
        Me.txtAddress1.ShortCutsEnabled = False
        Me.txtAddress1.Size = New System.Drawing.Size(2834, 22)
        Me.txtAddress1.TabIndex = 2
        Me.txtAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(18, 90)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 16)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Address 2:"
        '
        'txtAddress2
        '
        Me.txtAddress2.AcceptsReturn = False
        Me.txtAddress2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress2.AutoCompleteCustomSource = Nothing
        Me.txtAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress2.Location = New System.Drawing.Point(94, 85)
        Me.txtAddress2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.PasswordChar = ""
        Me.txtAddress2.ShortCutsEnabled = False
        Me.txtAddress2.Size = New System.Drawing.Size(2834, 22)
        Me.txtAddress2.TabIndex = 3
        Me.txtAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtCountry
        '
        Me.txtCountry.AcceptsReturn = False
        Me.txtCountry.AutoCompleteCustomSource = Nothing
        Me.txtCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCountry.Location = New System.Drawing.Point(94, 235)
        Me.txtCountry.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.PasswordChar = ""
        Me.txtCountry.ShortCutsEnabled = False
        Me.txtCountry.Size = New System.Drawing.Size(238, 22)
        Me.txtCountry.TabIndex = 7
        Me.txtCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(18, 128)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(33, 16)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "City:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(18, 240)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(51, 16)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Country"
        '
        'txtCity
        '
        Me.txtCity.AcceptsReturn = False
        Me.txtCity.AutoCompleteCustomSource = Nothing
        Me.txtCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCity.Location = New System.Drawing.Point(94, 122)
        Me.txtCity.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCity.Name = "txtCity"
        Me.txtCity.PasswordChar = ""
        Me.txtCity.ShortCutsEnabled = False
        Me.txtCity.Size = New System.Drawing.Size(238, 22)
        Me.txtCity.TabIndex = 4
        Me.txtCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtZip
        '
        Me.txtZip.AcceptsReturn = False
        Me.txtZip.AutoCompleteCustomSource = Nothing
        Me.txtZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtZip.Location = New System.Drawing.Point(94, 198)
        Me.txtZip.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZip.Name = "txtZip"
        Me.txtZip.PasswordChar = ""
        Me.txtZip.ShortCutsEnabled = False
        Me.txtZip.Size = New System.Drawing.Size(128, 22)
        Me.txtZip.TabIndex = 6
        Me.txtZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(18, 165)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 16)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "State:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(18, 202)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(62, 16)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Zip Code:"
        '
        'txtState
        '
        Me.txtState.AcceptsReturn = False
        Me.txtState.AutoCompleteCustomSource = Nothing
        Me.txtState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtState.Location = New System.Drawing.Point(94, 160)
        Me.txtState.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtState.Name = "txtState"
        Me.txtState.PasswordChar = ""
        Me.txtState.ShortCutsEnabled = False
        Me.txtState.Size = New System.Drawing.Size(128, 22)
        Me.txtState.TabIndex = 5
        Me.txtState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'tpSettings
        '
        Me.tpSettings.Controls.Add(Me.btnClear)
        Me.tpSettings.Controls.Add(Me.LabelControl2)
        Me.tpSettings.Controls.Add(Me.txtLanguageSearch)
        Me.tpSettings.Controls.Add(Me.chkLstLanguages)
        Me.tpSettings.Controls.Add(Me.chkVendorRating)
        Me.tpSettings.Controls.Add(Me.chkiColligoAlwaysGenerateNewMatters)
        Me.tpSettings.Controls.Add(Me.chkiColligo)
        Me.tpSettings.Controls.Add(Me.chkAssignUsersBasedOnCostCenters)
        Me.tpSettings.Controls.Add(Me.chkUseRental)
        Me.tpSettings.Controls.Add(Me.chkUseWordPrintDialog)
        Me.tpSettings.Controls.Add(Me.chkNoInsuranceSameAsExpired)
        Me.tpSettings.Controls.Add(Me.chkTrackVendorInsurance)
        Me.tpSettings.Controls.Add(Me.chkCaliberWeb)
        Me.tpSettings.Controls.Add(Me.chkDefaultSalesTax)
        Me.tpSettings.Controls.Add(Me.chkMaintCo)
        Me.tpSettings.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tpSettings.Name = "tpSettings"
        Me.tpSettings.Size = New System.Drawing.Size(996, 526)
        Me.tpSettings.Text = "Settings"
        '
        'btnClear
        '
        Me.btnClear.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClear.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.ImageKey = ""
        Me.btnClear.ImageOptions.ImageIndex = 1
        Me.btnClear.ImageOptions.ImageList = Me.ImageList1
        Me.btnClear.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClear.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClear.Location = New System.Drawing.Point(804, 34)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(69, 25)
        Me.btnClear.TabIndex = 120
        Me.btnClear.Text = "Clear"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClear.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(562, 10)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(119, 16)
        Me.LabelControl2.TabIndex = 119
        Me.LabelControl2.Text = "Preferred Languages"
        '
        'txtLanguageSearch
        '
        Me.txtLanguageSearch.Location = New System.Drawing.Point(562, 34)
        Me.txtLanguageSearch.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtLanguageSearch.Name = "txtLanguageSearch"
        Me.txtLanguageSearch.Size = New System.Drawing.Size(238, 22)
        Me.txtLanguageSearch.TabIndex = 118
        '
        'chkLstLanguages
        '
        Me.chkLstLanguages.Items.AddRange(New DevExpress.XtraEditors.Controls.CheckedListBoxItem() {New DevExpress.XtraEditors.Controls.CheckedListBoxItem("ES", "Spanish"), New DevExpress.XtraEditors.Controls.CheckedListBoxItem("EN", "English")})
        Me.chkLstLanguages.Location = New System.Drawing.Point(562, 59)
        Me.chkLstLanguages.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkLstLanguages.Name = "chkLstLanguages"
        Me.chkLstLanguages.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.chkLstLanguages.Size = New System.Drawing.Size(310, 374)
        Me.chkLstLanguages.TabIndex = 117
        '
        'chkVendorRating
        '
        Me.chkVendorRating.AutoCheck = False
        Me.chkVendorRating.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVendorRating.Location = New System.Drawing.Point(18, 338)
        Me.chkVendorRating.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkVendorRating.Name = "chkVendorRating"
        Me.chkVendorRating.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkVendorRating.Properties.Appearance.Options.UseBackColor = True
        Me.chkVendorRating.Properties.Appearance.Options.UseTextOptions = True
        Me.chkVendorRating.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkVendorRating.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkVendorRating.Properties.AutoHeight = False
        Me.chkVendorRating.Properties.Caption = "Prompt users to enter vendor rating/note when closing maintenance issues"
        Me.chkVendorRating.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkVendorRating.Size = New System.Drawing.Size(481, 24)
        Me.chkVendorRating.TabIndex = 116
        Me.chkVendorRating.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkVendorRating.UseVisualStyleBackColor = False
        '
        'chkiColligoAlwaysGenerateNewMatters
        '
        Me.chkiColligoAlwaysGenerateNewMatters.AutoCheck = False
        Me.chkiColligoAlwaysGenerateNewMatters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkiColligoAlwaysGenerateNewMatters.EditValue = True
        Me.chkiColligoAlwaysGenerateNewMatters.Enabled = False
        Me.chkiColligoAlwaysGenerateNewMatters.Location = New System.Drawing.Point(50, 270)
        Me.chkiColligoAlwaysGenerateNewMatters.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkiColligoAlwaysGenerateNewMatters.Name = "chkiColligoAlwaysGenerateNewMatters"
        Me.chkiColligoAlwaysGenerateNewMatters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkiColligoAlwaysGenerateNewMatters.Properties.Appearance.Options.UseBackColor = True
        Me.chkiColligoAlwaysGenerateNewMatters.Properties.Appearance.Options.UseTextOptions = True
        Me.chkiColligoAlwaysGenerateNewMatters.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkiColligoAlwaysGenerateNewMatters.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkiColligoAlwaysGenerateNewMatters.Properties.AutoHeight = False
        Me.chkiColligoAlwaysGenerateNewMatters.Properties.Caption = "Always generate new matters (even if other open matters exist)"
        Me.chkiColligoAlwaysGenerateNewMatters.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkiColligoAlwaysGenerateNewMatters.Size = New System.Drawing.Size(420, 24)
        Me.chkiColligoAlwaysGenerateNewMatters.TabIndex = 114
        Me.chkiColligoAlwaysGenerateNewMatters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkiColligoAlwaysGenerateNewMatters.UseVisualStyleBackColor = False
        Me.chkiColligoAlwaysGenerateNewMatters.Visible = False
        '
        'chkiColligo
        '
        Me.chkiColligo.AutoCheck = False
        Me.chkiColligo.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkiColligo.Location = New System.Drawing.Point(18, 241)
        Me.chkiColligo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkiColligo.Name = "chkiColligo"
        Me.chkiColligo.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkiColligo.Properties.Appearance.Options.UseBackColor = True
        Me.chkiColligo.Properties.Appearance.Options.UseTextOptions = True
        Me.chkiColligo.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkiColligo.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkiColligo.Properties.AutoHeight = False
        Me.chkiColligo.Properties.Caption = "Use iColligo integration"
        Me.chkiColligo.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkiColligo.Size = New System.Drawing.Size(169, 24)
        Me.chkiColligo.TabIndex = 111
        Me.chkiColligo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkiColligo.UseVisualStyleBackColor = False
        Me.chkiColligo.Visible = False
        '
        'chkAssignUsersBasedOnCostCenters
        '
        Me.chkAssignUsersBasedOnCostCenters.AutoCheck = False
        Me.chkAssignUsersBasedOnCostCenters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssignUsersBasedOnCostCenters.Location = New System.Drawing.Point(18, 208)
        Me.chkAssignUsersBasedOnCostCenters.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAssignUsersBasedOnCostCenters.Name = "chkAssignUsersBasedOnCostCenters"
        Me.chkAssignUsersBasedOnCostCenters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAssignUsersBasedOnCostCenters.Properties.Appearance.Options.UseBackColor = True
        Me.chkAssignUsersBasedOnCostCenters.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAssignUsersBasedOnCostCenters.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssignUsersBasedOnCostCenters.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAssignUsersBasedOnCostCenters.Properties.AutoHeight = False
        Me.chkAssignUsersBasedOnCostCenters.Properties.Caption = "Assign users based on Cost Centers (for invoice and budget permissions only)"
        Me.chkAssignUsersBasedOnCostCenters.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssignUsersBasedOnCostCenters.Size = New System.Drawing.Size(499, 24)
        Me.chkAssignUsersBasedOnCostCenters.TabIndex = 110
        Me.chkAssignUsersBasedOnCostCenters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssignUsersBasedOnCostCenters.UseVisualStyleBackColor = False
        '
        'chkUseRental
        '
        Me.chkUseRental.AutoCheck = False
        Me.chkUseRental.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseRental.Location = New System.Drawing.Point(18, 304)
        Me.chkUseRental.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUseRental.Name = "chkUseRental"
        Me.chkUseRental.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseRental.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseRental.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseRental.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseRental.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUseRental.Properties.AutoHeight = False
        Me.chkUseRental.Properties.Caption = "Use Rental feature"
        Me.chkUseRental.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseRental.Size = New System.Drawing.Size(146, 24)
        Me.chkUseRental.TabIndex = 109
        Me.chkUseRental.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseRental.UseVisualStyleBackColor = False
        Me.chkUseRental.Visible = False
        '
        'chkUseWordPrintDialog
        '
        Me.chkUseWordPrintDialog.AutoCheck = False
        Me.chkUseWordPrintDialog.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseWordPrintDialog.Location = New System.Drawing.Point(18, 174)
        Me.chkUseWordPrintDialog.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUseWordPrintDialog.Name = "chkUseWordPrintDialog"
        Me.chkUseWordPrintDialog.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseWordPrintDialog.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseWordPrintDialog.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseWordPrintDialog.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseWordPrintDialog.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUseWordPrintDialog.Properties.AutoHeight = False
        Me.chkUseWordPrintDialog.Properties.Caption = "Use Word Print Dialog when printing letters"
        Me.chkUseWordPrintDialog.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseWordPrintDialog.Size = New System.Drawing.Size(290, 24)
        Me.chkUseWordPrintDialog.TabIndex = 108
        Me.chkUseWordPrintDialog.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseWordPrintDialog.UseVisualStyleBackColor = False
        '
        'chkNoInsuranceSameAsExpired
        '
        Me.chkNoInsuranceSameAsExpired.AutoCheck = False
        Me.chkNoInsuranceSameAsExpired.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoInsuranceSameAsExpired.Location = New System.Drawing.Point(50, 140)
        Me.chkNoInsuranceSameAsExpired.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkNoInsuranceSameAsExpired.Name = "chkNoInsuranceSameAsExpired"
        Me.chkNoInsuranceSameAsExpired.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkNoInsuranceSameAsExpired.Properties.Appearance.Options.UseBackColor = True
        Me.chkNoInsuranceSameAsExpired.Properties.Appearance.Options.UseTextOptions = True
        Me.chkNoInsuranceSameAsExpired.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoInsuranceSameAsExpired.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkNoInsuranceSameAsExpired.Properties.AutoHeight = False
        Me.chkNoInsuranceSameAsExpired.Properties.Caption = "No insurance should be considered the same as expired insurance"
        Me.chkNoInsuranceSameAsExpired.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNoInsuranceSameAsExpired.Size = New System.Drawing.Size(426, 24)
        Me.chkNoInsuranceSameAsExpired.TabIndex = 107
        Me.chkNoInsuranceSameAsExpired.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNoInsuranceSameAsExpired.UseVisualStyleBackColor = False
        '
        'chkTrackVendorInsurance
        '
        Me.chkTrackVendorInsurance.AutoCheck = False
        Me.chkTrackVendorInsurance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkTrackVendorInsurance.EditValue = True
        Me.chkTrackVendorInsurance.Location = New System.Drawing.Point(18, 111)
        Me.chkTrackVendorInsurance.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkTrackVendorInsurance.Name = "chkTrackVendorInsurance"
        Me.chkTrackVendorInsurance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkTrackVendorInsurance.Properties.Appearance.Options.UseBackColor = True
        Me.chkTrackVendorInsurance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkTrackVendorInsurance.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkTrackVendorInsurance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkTrackVendorInsurance.Properties.AutoHeight = False
        Me.chkTrackVendorInsurance.Properties.Caption = "Track vendor insurance"
    End Sub

End Class
