Partial Class frmUsers
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUsers))
        Me.txtMobile = New ControlsLib.DJTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPassword = New ControlsLib.DJTextBox()
        Me.txtUserName = New ControlsLib.DJTextBox()
        Me.txtEmail = New ControlsLib.DJTextBox()
        Me.txtPhone = New ControlsLib.DJTextBox()
        Me.txtLastName = New ControlsLib.DJTextBox()
        Me.txtFirstName = New ControlsLib.DJTextBox()
        Me.cboRoles = New ControlsLib.BMComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.tpUserInfo = New DevExpress.XtraTab.XtraTabPage()
        Me.chkUseDefaultEmailClient = New DevExpress.XtraEditors.CheckEdit()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbNew = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbUsageReport = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbShowInactiveUsers = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbSave = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbHelp = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.btnResetSupportCredentials = New ControlsLib.DJButton()
        Me.chkSupportAdmin = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSupportUser = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAssignedDivisions = New DevExpress.XtraEditors.CheckEdit()
        Me.btnDivisionAssignments = New ControlsLib.DJButton()
        Me.chkActive = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAuthCheckSigner = New DevExpress.XtraEditors.CheckEdit()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtTitle = New ControlsLib.DJTextBox()
        Me.pbPWD1 = New System.Windows.Forms.PictureBox()
        Me.cboCovers = New ControlsLib.BMComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.chkIsManager = New DevExpress.XtraEditors.CheckEdit()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.txtCountry = New ControlsLib.DJTextBox()
        Me.txtZip = New ControlsLib.DJTextBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txtState = New ControlsLib.DJTextBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.txtCity = New ControlsLib.DJTextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.txtAddress2 = New ControlsLib.DJTextBox()
        Me.txtAddress1 = New ControlsLib.DJTextBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.txtSuffix = New ControlsLib.DJTextBox()
        Me.txtPrefix = New ControlsLib.DJTextBox()
        Me.txtFax = New ControlsLib.DJTextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tpAssignments = New DevExpress.XtraTab.XtraTabPage()
        Me.llRemove = New ControlsLib.DJLinkLabel()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.llAdd = New ControlsLib.DJLinkLabel()
        Me.lstAssigned = New ControlsLib.TGListBox()
        Me.rAssigned = New System.Windows.Forms.RadioButton()
        Me.rAll = New System.Windows.Forms.RadioButton()
        Me.tpCostCenters = New DevExpress.XtraTab.XtraTabPage()
        Me.tvCostCenters = New ControlsLib.DJTreeView()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.rSelectedCostCenters = New System.Windows.Forms.RadioButton()
        Me.rAllCostCenters = New System.Windows.Forms.RadioButton()
        Me.tpAdvanced = New DevExpress.XtraTab.XtraTabPage()
        Me.btnExport = New ControlsLib.DJButton()
        Me.btnResizeSignature = New ControlsLib.DJButton()
        Me.btnLoadSignature = New ControlsLib.DJButton()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.pbSig = New System.Windows.Forms.PictureBox()
        Me.cboNotify = New ControlsLib.BMComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.tpLog = New DevExpress.XtraTab.XtraTabPage()
        Me.dgLog = New ControlsLib.DJDataGridView()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDuration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.dgUsers = New ControlsLib.DJDataGridView()
        Me.colEmployees = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ofdSig = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.txtMobile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRoles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRoles.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.tpUserInfo.SuspendLayout()
        CType(Me.chkUseDefaultEmailClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnResetSupportCredentials, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSupportAdmin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSupportUser.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssignedDivisions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDivisionAssignments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAuthCheckSigner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPWD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCovers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCovers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIsManager.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSuffix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrefix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAssignments.SuspendLayout()
        CType(Me.lstAssigned, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCostCenters.SuspendLayout()
        CType(Me.tvCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpAdvanced.SuspendLayout()
        CType(Me.btnExport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnResizeSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLoadSignature, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbSig, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNotify, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNotify.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpLog.SuspendLayout()
        CType(Me.dgLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMobile
        '
        Me.txtMobile.AcceptsReturn = False
        Me.txtMobile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMobile.AutoCompleteCustomSource = Nothing
        Me.txtMobile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMobile.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMobile.Location = New System.Drawing.Point(305, 149)
        Me.txtMobile.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMobile.Name = "txtMobile"
        Me.txtMobile.PasswordChar = ""
        Me.txtMobile.ShortCutsEnabled = False
        Me.txtMobile.Size = New System.Drawing.Size(218, 20)
        Me.txtMobile.TabIndex = 18
        Me.txtMobile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(256, 181)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 13)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "Fax:"
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = False
        Me.txtPassword.AutoCompleteCustomSource = Nothing
        Me.txtPassword.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPassword.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPassword.Location = New System.Drawing.Point(80, 206)
        Me.txtPassword.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"
        Me.txtPassword.Properties.UseSystemPasswordChar = True
        Me.txtPassword.ShortCutsEnabled = False
        Me.txtPassword.Size = New System.Drawing.Size(132, 20)
        Me.txtPassword.TabIndex = 8
        Me.txtPassword.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtUserName
        '
        Me.txtUserName.AcceptsReturn = False
        Me.txtUserName.AutoCompleteCustomSource = Nothing
        Me.txtUserName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtUserName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtUserName.Location = New System.Drawing.Point(80, 177)
        Me.txtUserName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.PasswordChar = ""
        Me.txtUserName.ShortCutsEnabled = False
        Me.txtUserName.Size = New System.Drawing.Size(132, 20)
        Me.txtUserName.TabIndex = 7
        Me.txtUserName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtEmail
        '
        Me.txtEmail.AcceptsReturn = False
        Me.txtEmail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEmail.AutoCompleteCustomSource = Nothing
        Me.txtEmail.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtEmail.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtEmail.Location = New System.Drawing.Point(305, 207)
        Me.txtEmail.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtEmail.Name = "txtEmail"
        Me.txtEmail.PasswordChar = ""
        Me.txtEmail.ShortCutsEnabled = False
        Me.txtEmail.Size = New System.Drawing.Size(218, 20)
        Me.txtEmail.TabIndex = 20
        Me.txtEmail.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPhone
        '
        Me.txtPhone.AcceptsReturn = False
        Me.txtPhone.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPhone.AutoCompleteCustomSource = Nothing
        Me.txtPhone.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPhone.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPhone.Location = New System.Drawing.Point(305, 120)
        Me.txtPhone.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPhone.Name = "txtPhone"
        Me.txtPhone.PasswordChar = ""
        Me.txtPhone.ShortCutsEnabled = False
        Me.txtPhone.Size = New System.Drawing.Size(218, 20)
        Me.txtPhone.TabIndex = 17
        Me.txtPhone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtLastName
        '
        Me.txtLastName.AcceptsReturn = False
        Me.txtLastName.AutoCompleteCustomSource = Nothing
        Me.txtLastName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtLastName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtLastName.Location = New System.Drawing.Point(80, 90)
        Me.txtLastName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.PasswordChar = ""
        Me.txtLastName.ShortCutsEnabled = False
        Me.txtLastName.Size = New System.Drawing.Size(132, 20)
        Me.txtLastName.TabIndex = 4
        Me.txtLastName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtFirstName
        '
        Me.txtFirstName.AcceptsReturn = False
        Me.txtFirstName.AutoCompleteCustomSource = Nothing
        Me.txtFirstName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFirstName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFirstName.Location = New System.Drawing.Point(80, 61)
        Me.txtFirstName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.PasswordChar = ""
        Me.txtFirstName.ShortCutsEnabled = False
        Me.txtFirstName.Size = New System.Drawing.Size(132, 20)
        Me.txtFirstName.TabIndex = 3
        Me.txtFirstName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'cboRoles
        '
        Me.cboRoles.AutoCompleteCustomSource = CType(resources.GetObject("cboRoles.AutoCompleteCustomSource"), Object)
        Me.cboRoles.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRoles.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRoles.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRoles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRoles.DropDownWidth = 0
        Me.cboRoles.DroppedDown = False
        Me.cboRoles.FormattingEnabled = False
        Me.cboRoles.Location = New System.Drawing.Point(80, 148)
        Me.cboRoles.MaxDropDownItems = 7
        Me.cboRoles.Name = "cboRoles"
        Me.cboRoles.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRoles.Size = New System.Drawing.Size(132, 20)
        Me.cboRoles.Sorted = False
        Me.cboRoles.TabIndex = 6
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(6, 209)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Password*:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(6, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "User ID*:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(256, 210)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Email:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(256, 123)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Phone:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(6, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(67, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Last Name*:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 151)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Role*:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "First Name*:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.Enabled = False
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = "delete.bmp"
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(625, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 33
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = "ClosePreviewHS.bmp"
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.ImageUri.Uri = "Close;Size16x16"
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(706, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 34
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'tabMain
        '
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[True]
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.tpUserInfo
        Me.tabMain.Size = New System.Drawing.Size(548, 493)
        Me.tabMain.TabIndex = 36
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpUserInfo, Me.tpAssignments, Me.tpCostCenters, Me.tpAdvanced, Me.tpLog})
        '
        'tpUserInfo
        '
        Me.tpUserInfo.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpUserInfo.Appearance.PageClient.Options.UseBackColor = True
        Me.tpUserInfo.AutoScroll = True
        Me.tpUserInfo.Controls.Add(Me.chkUseDefaultEmailClient)
        Me.tpUserInfo.Controls.Add(Me.btnResetSupportCredentials)
        Me.tpUserInfo.Controls.Add(Me.chkSupportAdmin)
        Me.tpUserInfo.Controls.Add(Me.chkSupportUser)
        Me.tpUserInfo.Controls.Add(Me.chkAssignedDivisions)
        Me.tpUserInfo.Controls.Add(Me.btnDivisionAssignments)
        Me.tpUserInfo.Controls.Add(Me.chkActive)
        Me.tpUserInfo.Controls.Add(Me.chkAuthCheckSigner)
        Me.tpUserInfo.Controls.Add(Me.Label15)
        Me.tpUserInfo.Controls.Add(Me.txtTitle)
        Me.tpUserInfo.Controls.Add(Me.pbPWD1)
        Me.tpUserInfo.Controls.Add(Me.cboCovers)
        Me.tpUserInfo.Controls.Add(Me.Label14)
        Me.tpUserInfo.Controls.Add(Me.chkIsManager)
        Me.tpUserInfo.Controls.Add(Me.Label53)
        Me.tpUserInfo.Controls.Add(Me.txtCountry)
        Me.tpUserInfo.Controls.Add(Me.txtZip)
        Me.tpUserInfo.Controls.Add(Me.Label50)
        Me.tpUserInfo.Controls.Add(Me.txtState)
        Me.tpUserInfo.Controls.Add(Me.Label51)
        Me.tpUserInfo.Controls.Add(Me.txtCity)
        Me.tpUserInfo.Controls.Add(Me.Label52)
        Me.tpUserInfo.Controls.Add(Me.txtAddress2)
        Me.tpUserInfo.Controls.Add(Me.txtAddress1)
        Me.tpUserInfo.Controls.Add(Me.Label54)
        Me.tpUserInfo.Controls.Add(Me.Label55)
        Me.tpUserInfo.Controls.Add(Me.txtSuffix)
        Me.tpUserInfo.Controls.Add(Me.txtPrefix)
        Me.tpUserInfo.Controls.Add(Me.txtPassword)
        Me.tpUserInfo.Controls.Add(Me.txtUserName)
        Me.tpUserInfo.Controls.Add(Me.txtLastName)
        Me.tpUserInfo.Controls.Add(Me.txtFirstName)
        Me.tpUserInfo.Controls.Add(Me.cboRoles)
        Me.tpUserInfo.Controls.Add(Me.txtFax)
        Me.tpUserInfo.Controls.Add(Me.Label13)
        Me.tpUserInfo.Controls.Add(Me.Label11)
        Me.tpUserInfo.Controls.Add(Me.Label12)
        Me.tpUserInfo.Controls.Add(Me.Label10)
        Me.tpUserInfo.Controls.Add(Me.txtMobile)
        Me.tpUserInfo.Controls.Add(Me.Label2)
        Me.tpUserInfo.Controls.Add(Me.Label8)
        Me.tpUserInfo.Controls.Add(Me.Label1)
        Me.tpUserInfo.Controls.Add(Me.Label3)
        Me.tpUserInfo.Controls.Add(Me.Label4)
        Me.tpUserInfo.Controls.Add(Me.txtEmail)
        Me.tpUserInfo.Controls.Add(Me.Label5)
        Me.tpUserInfo.Controls.Add(Me.txtPhone)
        Me.tpUserInfo.Controls.Add(Me.Label6)
        Me.tpUserInfo.Controls.Add(Me.Label7)
        Me.tpUserInfo.Name = "tpUserInfo"
        Me.tpUserInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.tpUserInfo.Size = New System.Drawing.Size(542, 465)
        Me.tpUserInfo.Text = "User Information"
        '
        'chkUseDefaultEmailClient
        '
        Me.chkUseDefaultEmailClient.Location = New System.Drawing.Point(259, 287)
        Me.chkUseDefaultEmailClient.MenuManager = Me.BarManager1
        Me.chkUseDefaultEmailClient.Name = "chkUseDefaultEmailClient"
        Me.chkUseDefaultEmailClient.Properties.AutoWidth = True
        Me.chkUseDefaultEmailClient.Properties.Caption = "Use default Email Client"
        Me.chkUseDefaultEmailClient.Size = New System.Drawing.Size(134, 19)
        Me.chkUseDefaultEmailClient.TabIndex = 107
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbNew, Me.tsbUsageReport, Me.tsbShowInactiveUsers, Me.tsbSave, Me.tsbHelp, Me.tsbPrint})
        Me.BarManager1.MaxItemId = 6
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNew), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbUsageReport, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbShowInactiveUsers), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbSave, True), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbHelp)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbNew
        '
        Me.tsbNew.Caption = "Add New User"
        Me.tsbNew.Id = 0
        Me.tsbNew.ImageOptions.ImageUri.Uri = "AddItem;Size16x16"
        Me.tsbNew.Name = "tsbNew"
        '
        'tsbUsageReport
        '
        Me.tsbUsageReport.Caption = "Usage Report"
        Me.tsbUsageReport.Id = 1
        Me.tsbUsageReport.ImageOptions.ImageUri.Uri = "Columns;Size16x16"
        Me.tsbUsageReport.Name = "tsbUsageReport"
        '
        'tsbShowInactiveUsers
        '
        Me.tsbShowInactiveUsers.Caption = "Show Inactive Users"
        Me.tsbShowInactiveUsers.Id = 2
        Me.tsbShowInactiveUsers.ImageOptions.Image = CType(resources.GetObject("tsbShowInactiveUsers.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbShowInactiveUsers.ImageOptions.LargeImage = CType(resources.GetObject("tsbShowInactiveUsers.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbShowInactiveUsers.Name = "tsbShowInactiveUsers"
        '
        'tsbSave
        '
        Me.tsbSave.Caption = "Save Changes"
        Me.tsbSave.Id = 3
        Me.tsbSave.ImageOptions.ImageUri.Uri = "Save;Size16x16"
        Me.tsbSave.Name = "tsbSave"
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrint.Caption = "Print Invoices"
        Me.tsbPrint.Id = 5
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'tsbHelp
        '
        Me.tsbHelp.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbHelp.Caption = "Help"
        Me.tsbHelp.Id = 4
        Me.tsbHelp.Name = "tsbHelp"
        Me.tsbHelp.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(784, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 561)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(784, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 530)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(784, 31)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 530)
        '
        'btnResetSupportCredentials
        '
        Me.btnResetSupportCredentials.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetSupportCredentials.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetSupportCredentials.Enabled = False
        Me.btnResetSupportCredentials.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResetSupportCredentials.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetSupportCredentials.ImageKey = ""
        Me.btnResetSupportCredentials.ImageOptions.ImageIndex = 5
        Me.btnResetSupportCredentials.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnResetSupportCredentials.ImageOptions.ImageUri.Uri = "DoubleNext;Size16x16"
        Me.btnResetSupportCredentials.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnResetSupportCredentials.Location = New System.Drawing.Point(345, 430)
        Me.btnResetSupportCredentials.Name = "btnResetSupportCredentials"
        Me.btnResetSupportCredentials.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnResetSupportCredentials.Size = New System.Drawing.Size(186, 27)
        Me.btnResetSupportCredentials.TabIndex = 106
        Me.btnResetSupportCredentials.Text = "Reset Support Credentials"
        Me.btnResetSupportCredentials.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetSupportCredentials.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetSupportCredentials.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnResetSupportCredentials.UseVisualStyleBackColor = False
        '
        'chkSupportAdmin
        '
        Me.chkSupportAdmin.Location = New System.Drawing.Point(259, 331)
        Me.chkSupportAdmin.MenuManager = Me.BarManager1
        Me.chkSupportAdmin.Name = "chkSupportAdmin"
        Me.chkSupportAdmin.Properties.AutoWidth = True
        Me.chkSupportAdmin.Properties.Caption = "Caliber Support Admin"
        Me.chkSupportAdmin.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSupportAdmin.Properties.GlyphVerticalAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSupportAdmin.Size = New System.Drawing.Size(128, 19)
        Me.chkSupportAdmin.TabIndex = 105
        '
        'chkSupportUser
        '
        Me.chkSupportUser.Location = New System.Drawing.Point(259, 309)
        Me.chkSupportUser.MenuManager = Me.BarManager1
        Me.chkSupportUser.Name = "chkSupportUser"
        Me.chkSupportUser.Properties.AutoWidth = True
        Me.chkSupportUser.Properties.Caption = "Caliber Support User"
        Me.chkSupportUser.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSupportUser.Properties.GlyphVerticalAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSupportUser.Size = New System.Drawing.Size(121, 19)
        Me.chkSupportUser.TabIndex = 104
        '
        'chkAssignedDivisions
        '
        Me.chkAssignedDivisions.Location = New System.Drawing.Point(259, 28)
        Me.chkAssignedDivisions.Name = "chkAssignedDivisions"
        Me.chkAssignedDivisions.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAssignedDivisions.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssignedDivisions.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAssignedDivisions.Properties.AutoHeight = False
        Me.chkAssignedDivisions.Properties.Caption = "Assigned to Division(s)"
        Me.chkAssignedDivisions.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssignedDivisions.Size = New System.Drawing.Size(134, 19)
        Me.chkAssignedDivisions.TabIndex = 103
        '
        'btnDivisionAssignments
        '
        Me.btnDivisionAssignments.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDivisionAssignments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDivisionAssignments.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDivisionAssignments.ImageKey = ""
        Me.btnDivisionAssignments.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnDivisionAssignments.Location = New System.Drawing.Point(286, 54)
        Me.btnDivisionAssignments.Name = "btnDivisionAssignments"
        Me.btnDivisionAssignments.Size = New System.Drawing.Size(153, 23)
        Me.btnDivisionAssignments.TabIndex = 102
        Me.btnDivisionAssignments.Text = "Division Assignments"
        Me.btnDivisionAssignments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDivisionAssignments.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDivisionAssignments.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDivisionAssignments.UseVisualStyleBackColor = False
        '
        'chkActive
        '
        Me.chkActive.EditValue = True
        Me.chkActive.Location = New System.Drawing.Point(10, 9)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.Properties.Appearance.Options.UseTextOptions = True
        Me.chkActive.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkActive.Properties.AutoHeight = False
        Me.chkActive.Properties.Caption = "Active"
        Me.chkActive.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkActive.Size = New System.Drawing.Size(56, 19)
        Me.chkActive.TabIndex = 20
        '
        'chkAuthCheckSigner
        '
        Me.chkAuthCheckSigner.Location = New System.Drawing.Point(259, 243)
        Me.chkAuthCheckSigner.MenuManager = Me.BarManager1
        Me.chkAuthCheckSigner.Name = "chkAuthCheckSigner"
        Me.chkAuthCheckSigner.Properties.AutoWidth = True
        Me.chkAuthCheckSigner.Properties.Caption = "Authorized Check Signer"
        Me.chkAuthCheckSigner.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAuthCheckSigner.Properties.GlyphVerticalAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAuthCheckSigner.Size = New System.Drawing.Size(139, 19)
        Me.chkAuthCheckSigner.TabIndex = 21
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(256, 94)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(31, 13)
        Me.Label15.TabIndex = 101
        Me.Label15.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = False
        Me.txtTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitle.AutoCompleteCustomSource = Nothing
        Me.txtTitle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtTitle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtTitle.Location = New System.Drawing.Point(305, 91)
        Me.txtTitle.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.PasswordChar = ""
        Me.txtTitle.ShortCutsEnabled = False
        Me.txtTitle.Size = New System.Drawing.Size(218, 20)
        Me.txtTitle.TabIndex = 16
        Me.txtTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'pbPWD1
        '
        Me.pbPWD1.Image = CType(resources.GetObject("pbPWD1.Image"), System.Drawing.Image)
        Me.pbPWD1.Location = New System.Drawing.Point(218, 209)
        Me.pbPWD1.Name = "pbPWD1"
        Me.pbPWD1.Size = New System.Drawing.Size(16, 16)
        Me.pbPWD1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbPWD1.TabIndex = 100
        Me.pbPWD1.TabStop = False
        '
        'cboCovers
        '
        Me.cboCovers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCovers.AutoCompleteCustomSource = CType(resources.GetObject("cboCovers.AutoCompleteCustomSource"), Object)
        Me.cboCovers.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCovers.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCovers.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCovers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCovers.DropDownWidth = 0
        Me.cboCovers.DroppedDown = False
        Me.cboCovers.FormattingEnabled = False
        Me.cboCovers.Location = New System.Drawing.Point(259, 380)
        Me.cboCovers.MaxDropDownItems = 7
        Me.cboCovers.Name = "cboCovers"
        Me.cboCovers.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCovers.Size = New System.Drawing.Size(264, 20)
        Me.cboCovers.Sorted = False
        Me.cboCovers.TabIndex = 23
        Me.cboCovers.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(256, 364)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(207, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Text = "This user is temporarily being covered by:"
        Me.Label14.Visible = False
        '
        'chkIsManager
        '
        Me.chkIsManager.Location = New System.Drawing.Point(259, 265)
        Me.chkIsManager.MenuManager = Me.BarManager1
        Me.chkIsManager.Name = "chkIsManager"
        Me.chkIsManager.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIsManager.Properties.Appearance.Options.UseBackColor = True
        Me.chkIsManager.Properties.AutoWidth = True
        Me.chkIsManager.Properties.Caption = "Show this user in Manager Lists"
        Me.chkIsManager.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIsManager.Properties.GlyphVerticalAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkIsManager.Size = New System.Drawing.Size(172, 19)
        Me.chkIsManager.TabIndex = 22
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Transparent
        Me.Label53.Location = New System.Drawing.Point(7, 296)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(30, 13)
        Me.Label53.TabIndex = 85
        Me.Label53.Text = "City:"
        '
        'txtCountry
        '
        Me.txtCountry.AcceptsReturn = False
        Me.txtCountry.AutoCompleteCustomSource = Nothing
        Me.txtCountry.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCountry.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCountry.Location = New System.Drawing.Point(80, 380)
        Me.txtCountry.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.PasswordChar = ""
        Me.txtCountry.ShortCutsEnabled = False
        Me.txtCountry.Size = New System.Drawing.Size(132, 20)
        Me.txtCountry.TabIndex = 14
        Me.txtCountry.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtZip
        '
        Me.txtZip.AcceptsReturn = False
        Me.txtZip.AutoCompleteCustomSource = Nothing
        Me.txtZip.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtZip.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtZip.Location = New System.Drawing.Point(80, 351)
        Me.txtZip.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtZip.Name = "txtZip"
        Me.txtZip.PasswordChar = ""
        Me.txtZip.ShortCutsEnabled = False
        Me.txtZip.Size = New System.Drawing.Size(132, 20)
        Me.txtZip.TabIndex = 13
        Me.txtZip.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.BackColor = System.Drawing.Color.Transparent
        Me.Label50.Location = New System.Drawing.Point(7, 384)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(50, 13)
        Me.Label50.TabIndex = 84
        Me.Label50.Text = "Country:"
        '
        'txtState
        '
        Me.txtState.AcceptsReturn = False
        Me.txtState.AutoCompleteCustomSource = Nothing
        Me.txtState.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtState.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtState.Location = New System.Drawing.Point(80, 322)
        Me.txtState.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtState.Name = "txtState"
        Me.txtState.PasswordChar = ""
        Me.txtState.ShortCutsEnabled = False
        Me.txtState.Size = New System.Drawing.Size(132, 20)
        Me.txtState.TabIndex = 12
        Me.txtState.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.BackColor = System.Drawing.Color.Transparent
        Me.Label51.Location = New System.Drawing.Point(7, 355)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(53, 13)
        Me.Label51.TabIndex = 83
        Me.Label51.Text = "Zip Code:"
        '
        'txtCity
        '
        Me.txtCity.AcceptsReturn = False
        Me.txtCity.AutoCompleteCustomSource = Nothing
        Me.txtCity.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtCity.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtCity.Location = New System.Drawing.Point(80, 293)
        Me.txtCity.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtCity.Name = "txtCity"
        Me.txtCity.PasswordChar = ""
        Me.txtCity.ShortCutsEnabled = False
        Me.txtCity.Size = New System.Drawing.Size(132, 20)
        Me.txtCity.TabIndex = 11
        Me.txtCity.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Transparent
        Me.Label52.Location = New System.Drawing.Point(7, 326)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(63, 13)
        Me.Label52.TabIndex = 82
        Me.Label52.Text = "State/Prov:"
        '
        'txtAddress2
        '
        Me.txtAddress2.AcceptsReturn = False
        Me.txtAddress2.AutoCompleteCustomSource = Nothing
        Me.txtAddress2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress2.Location = New System.Drawing.Point(80, 264)
        Me.txtAddress2.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.PasswordChar = ""
        Me.txtAddress2.ShortCutsEnabled = False
        Me.txtAddress2.Size = New System.Drawing.Size(132, 20)
        Me.txtAddress2.TabIndex = 10
        Me.txtAddress2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = False
        Me.txtAddress1.AutoCompleteCustomSource = Nothing
        Me.txtAddress1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAddress1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAddress1.Location = New System.Drawing.Point(80, 235)
        Me.txtAddress1.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.PasswordChar = ""
        Me.txtAddress1.ShortCutsEnabled = False
        Me.txtAddress1.Size = New System.Drawing.Size(132, 20)
        Me.txtAddress1.TabIndex = 9
        Me.txtAddress1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Transparent
        Me.Label54.Location = New System.Drawing.Point(7, 267)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(59, 13)
        Me.Label54.TabIndex = 81
        Me.Label54.Text = "Address 2:"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.BackColor = System.Drawing.Color.Transparent
        Me.Label55.Location = New System.Drawing.Point(7, 238)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(59, 13)
        Me.Label55.TabIndex = 80
        Me.Label55.Text = "Address 1:"
        '
        'txtSuffix
        '
        Me.txtSuffix.AcceptsReturn = False
        Me.txtSuffix.AutoCompleteCustomSource = Nothing
        Me.txtSuffix.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSuffix.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSuffix.Location = New System.Drawing.Point(80, 119)
        Me.txtSuffix.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSuffix.Name = "txtSuffix"
        Me.txtSuffix.PasswordChar = ""
        Me.txtSuffix.ShortCutsEnabled = False
        Me.txtSuffix.Size = New System.Drawing.Size(132, 20)
        Me.txtSuffix.TabIndex = 5
        Me.txtSuffix.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtPrefix
        '
        Me.txtPrefix.AcceptsReturn = False
        Me.txtPrefix.AutoCompleteCustomSource = Nothing
        Me.txtPrefix.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPrefix.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPrefix.Location = New System.Drawing.Point(80, 32)
        Me.txtPrefix.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPrefix.Name = "txtPrefix"
        Me.txtPrefix.PasswordChar = ""
        Me.txtPrefix.ShortCutsEnabled = False
        Me.txtPrefix.Size = New System.Drawing.Size(132, 20)
        Me.txtPrefix.TabIndex = 2
        Me.txtPrefix.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtFax
        '
        Me.txtFax.AcceptsReturn = False
        Me.txtFax.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFax.AutoCompleteCustomSource = Nothing
        Me.txtFax.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFax.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFax.Location = New System.Drawing.Point(305, 178)
        Me.txtFax.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFax.Name = "txtFax"
        Me.txtFax.PasswordChar = ""
        Me.txtFax.ShortCutsEnabled = False
        Me.txtFax.Size = New System.Drawing.Size(218, 20)
        Me.txtFax.TabIndex = 19
        Me.txtFax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(256, 152)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(41, 13)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "Mobile:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(6, 122)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(39, 13)
        Me.Label11.TabIndex = 24
        Me.Label11.Text = "Suffix:"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(6, 35)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(39, 13)
        Me.Label12.TabIndex = 21
        Me.Label12.Text = "Prefix:"
        '
        'Label10
        '
        Me.Label10.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(428, 10)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(91, 13)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "* - Required Field"
        '
        'tpAssignments
        '
        Me.tpAssignments.Appearance.PageClient.BackColor = System.Drawing.Color.Transparent
        Me.tpAssignments.Appearance.PageClient.Options.UseBackColor = True
        Me.tpAssignments.AutoScroll = True
        Me.tpAssignments.Controls.Add(Me.llRemove)
        Me.tpAssignments.Controls.Add(Me.Label21)
        Me.tpAssignments.Controls.Add(Me.llAdd)
        Me.tpAssignments.Controls.Add(Me.lstAssigned)
        Me.tpAssignments.Controls.Add(Me.rAssigned)
        Me.tpAssignments.Controls.Add(Me.rAll)
        Me.tpAssignments.Name = "tpAssignments"
        Me.tpAssignments.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAssignments.Size = New System.Drawing.Size(542, 465)
        Me.tpAssignments.Text = "Assignments"
        '
        'llRemove
        '
        Me.llRemove.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llRemove.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llRemove.Appearance.Options.UseBackColor = True
        Me.llRemove.DisabledLinkColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer), CType(CType(96, Byte), Integer))
        Me.llRemove.Enabled = False
        Me.llRemove.LinkColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.llRemove.Location = New System.Drawing.Point(46, 397)
        Me.llRemove.Name = "llRemove"
        Me.llRemove.Size = New System.Drawing.Size(39, 13)
        Me.llRemove.TabIndex = 24
        Me.llRemove.TabStop = True
        Me.llRemove.Text = "Remove"
        Me.llRemove.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'Label21
        '
        Me.Label21.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label21.AutoSize = True
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(36, 397)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(11, 13)
        Me.Label21.TabIndex = 53
        Me.Label21.Text = "|"
        '
        'llAdd
        '
        Me.llAdd.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llAdd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llAdd.Appearance.Options.UseBackColor = True
        Me.llAdd.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAdd.Enabled = False
        Me.llAdd.LinkColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(81, Byte), Integer), CType(CType(141, Byte), Integer))
        Me.llAdd.Location = New System.Drawing.Point(10, 397)
        Me.llAdd.Name = "llAdd"
        Me.llAdd.Size = New System.Drawing.Size(19, 13)
        Me.llAdd.TabIndex = 23
        Me.llAdd.TabStop = True
        Me.llAdd.Text = "Add"
        Me.llAdd.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'lstAssigned
        '
        Me.lstAssigned.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstAssigned.Enabled = False
        Me.lstAssigned.FormattingEnabled = False
        Me.lstAssigned.Location = New System.Drawing.Point(8, 52)
        Me.lstAssigned.Name = "lstAssigned"
        Me.lstAssigned.Size = New System.Drawing.Size(441, 342)
        Me.lstAssigned.Sorted = True
        Me.lstAssigned.TabIndex = 22
        '
        'rAssigned
        '
        Me.rAssigned.AutoSize = True
        Me.rAssigned.BackColor = System.Drawing.Color.Transparent
        Me.rAssigned.Location = New System.Drawing.Point(8, 30)
        Me.rAssigned.Name = "rAssigned"
        Me.rAssigned.Size = New System.Drawing.Size(185, 17)
        Me.rAssigned.TabIndex = 21
        Me.rAssigned.Text = "Only the following assigned data:"
        Me.rAssigned.UseVisualStyleBackColor = False
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.BackColor = System.Drawing.Color.Transparent
        Me.rAll.Checked = True
        Me.rAll.Location = New System.Drawing.Point(8, 7)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(61, 17)
        Me.rAll.TabIndex = 20
        Me.rAll.TabStop = True
        Me.rAll.Text = "All data"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'tpCostCenters
        '
        Me.tpCostCenters.Controls.Add(Me.tvCostCenters)
        Me.tpCostCenters.Controls.Add(Me.rSelectedCostCenters)
        Me.tpCostCenters.Controls.Add(Me.rAllCostCenters)
        Me.tpCostCenters.Name = "tpCostCenters"
        Me.tpCostCenters.Size = New System.Drawing.Size(542, 465)
        Me.tpCostCenters.Text = "Cost Centers"
        '
        'tvCostCenters
        '
        Me.tvCostCenters.AllowDragDrop = False
        Me.tvCostCenters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvCostCenters.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvCostCenters.Enabled = False
        Me.tvCostCenters.Location = New System.Drawing.Point(8, 53)
        Me.tvCostCenters.Name = "tvCostCenters"
        Me.tvCostCenters.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvCostCenters.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvCostCenters.OptionsView.EnableAppearanceOddRow = True
        Me.tvCostCenters.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvCostCenters.OptionsView.ShowCheckBoxes = True
        Me.tvCostCenters.OptionsView.ShowColumns = False
        Me.tvCostCenters.OptionsView.ShowIndicator = False
        Me.tvCostCenters.RowHeight = 22
        Me.tvCostCenters.SelectedNode = Nothing
        Me.tvCostCenters.SelectedNodes = Nothing
        Me.tvCostCenters.Size = New System.Drawing.Size(441, 387)
        Me.tvCostCenters.TabIndex = 0
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = " "
        Me.TreeListColumn1.FieldName = "TreeListColumn1"
        Me.TreeListColumn1.MinWidth = 34
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        '
        'rSelectedCostCenters
        '
        Me.rSelectedCostCenters.AutoSize = True
        Me.rSelectedCostCenters.BackColor = System.Drawing.Color.Transparent
        Me.rSelectedCostCenters.Location = New System.Drawing.Point(8, 30)
        Me.rSelectedCostCenters.Name = "rSelectedCostCenters"
        Me.rSelectedCostCenters.Size = New System.Drawing.Size(181, 17)
        Me.rSelectedCostCenters.TabIndex = 55
        Me.rSelectedCostCenters.Text = "Only the following Cost Centers:"
        Me.rSelectedCostCenters.UseVisualStyleBackColor = False
        '
        'rAllCostCenters
        '
        Me.rAllCostCenters.AutoSize = True
        Me.rAllCostCenters.BackColor = System.Drawing.Color.Transparent
        Me.rAllCostCenters.Checked = True
        Me.rAllCostCenters.Location = New System.Drawing.Point(8, 7)
        Me.rAllCostCenters.Name = "rAllCostCenters"
        Me.rAllCostCenters.Size = New System.Drawing.Size(102, 17)
        Me.rAllCostCenters.TabIndex = 54
        Me.rAllCostCenters.TabStop = True
        Me.rAllCostCenters.Text = "All Cost Centers"
        Me.rAllCostCenters.UseVisualStyleBackColor = False
        '
        'tpAdvanced
        '
        Me.tpAdvanced.AutoScroll = True
        Me.tpAdvanced.Controls.Add(Me.btnExport)
        Me.tpAdvanced.Controls.Add(Me.btnResizeSignature)
        Me.tpAdvanced.Controls.Add(Me.btnLoadSignature)
        Me.tpAdvanced.Controls.Add(Me.Label49)
        Me.tpAdvanced.Controls.Add(Me.pbSig)
        Me.tpAdvanced.Controls.Add(Me.cboNotify)
        Me.tpAdvanced.Controls.Add(Me.Label9)
        Me.tpAdvanced.Name = "tpAdvanced"
        Me.tpAdvanced.Size = New System.Drawing.Size(542, 465)
        Me.tpAdvanced.Text = "Advanced"
        '
        'btnExport
        '
        Me.btnExport.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnExport.Appearance.Options.UseFont = True
        Me.btnExport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.ImageKey = ""
        Me.btnExport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnExport.Location = New System.Drawing.Point(227, 5)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(53, 18)
        Me.btnExport.TabIndex = 61
        Me.btnExport.Text = "EXPORT"
        Me.btnExport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExport.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnExport.UseVisualStyleBackColor = False
        Me.btnExport.Visible = False
        '
        'btnResizeSignature
        '
        Me.btnResizeSignature.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnResizeSignature.Appearance.Options.UseFont = True
        Me.btnResizeSignature.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResizeSignature.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnResizeSignature.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResizeSignature.ImageKey = ""
        Me.btnResizeSignature.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnResizeSignature.Location = New System.Drawing.Point(168, 5)
        Me.btnResizeSignature.Name = "btnResizeSignature"
        Me.btnResizeSignature.Size = New System.Drawing.Size(53, 18)
        Me.btnResizeSignature.TabIndex = 28
        Me.btnResizeSignature.Text = "RESIZE"
        Me.btnResizeSignature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResizeSignature.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResizeSignature.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnResizeSignature.UseVisualStyleBackColor = False
        '
        'btnLoadSignature
        '
        Me.btnLoadSignature.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLoadSignature.Appearance.Options.UseFont = True
        Me.btnLoadSignature.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadSignature.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLoadSignature.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadSignature.ImageKey = ""
        Me.btnLoadSignature.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnLoadSignature.Location = New System.Drawing.Point(109, 5)
        Me.btnLoadSignature.Name = "btnLoadSignature"
        Me.btnLoadSignature.Size = New System.Drawing.Size(53, 18)
        Me.btnLoadSignature.TabIndex = 27
        Me.btnLoadSignature.Text = "LOAD"
        Me.btnLoadSignature.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadSignature.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLoadSignature.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnLoadSignature.UseVisualStyleBackColor = False
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.BackColor = System.Drawing.Color.Transparent
        Me.Label49.Location = New System.Drawing.Point(10, 7)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(90, 13)
        Me.Label49.TabIndex = 59
        Me.Label49.Text = "Signature Image:"
        '
        'pbSig
        '
        Me.pbSig.BackColor = System.Drawing.Color.Transparent
        Me.pbSig.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbSig.Location = New System.Drawing.Point(13, 33)
        Me.pbSig.Name = "pbSig"
        Me.pbSig.Size = New System.Drawing.Size(253, 150)
        Me.pbSig.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbSig.TabIndex = 60
        Me.pbSig.TabStop = False
        '
        'cboNotify
        '
        Me.cboNotify.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNotify.AutoCompleteCustomSource = CType(resources.GetObject("cboNotify.AutoCompleteCustomSource"), Object)
        Me.cboNotify.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboNotify.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboNotify.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboNotify.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboNotify.DropDownWidth = 0
        Me.cboNotify.DroppedDown = False
        Me.cboNotify.FormattingEnabled = False
        Me.cboNotify.Location = New System.Drawing.Point(263, 378)
        Me.cboNotify.MaxDropDownItems = 7
        Me.cboNotify.Name = "cboNotify"
        Me.cboNotify.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNotify.Size = New System.Drawing.Size(214, 20)
        Me.cboNotify.Sorted = False
        Me.cboNotify.TabIndex = 25
        Me.cboNotify.Visible = False
        '
        'Label9
        '
        Me.Label9.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(260, 350)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(217, 46)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "When this user synchronizes his/her mobile device, send an email notification to:"
        Me.Label9.Visible = False
        '
        'tpLog
        '
        Me.tpLog.Controls.Add(Me.dgLog)
        Me.tpLog.Name = "tpLog"
        Me.tpLog.Size = New System.Drawing.Size(542, 465)
        Me.tpLog.Text = "Usage Log"
        '
        'dgLog
        '
        Me.dgLog.AllowGridPopupMenu = True
        Me.dgLog.AllowUserToAddRows = False
        Me.dgLog.AllowUserToDeleteRows = False
        Me.dgLog.AllowUserToEditRows = False
        Me.dgLog.AllowUserToOrderColumns = False
        Me.dgLog.AllowUserToResizeColumns = False
        Me.dgLog.AllowUserToResizeRows = False
        Me.dgLog.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgLog.AutoSelectFirstRow = True
        Me.dgLog.AutoSizeColumnsMode = Nothing
        Me.dgLog.BackGroundColor = System.Drawing.Color.Empty
        Me.dgLog.CellBorderStyle = DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgLog.Cells = Nothing
        Me.dgLog.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgLog.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgLog.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDate, Me.colAction, Me.colDuration, Me.colFill})
        Me.dgLog.CurrentCell = Nothing
        Me.dgLog.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgLog.CustomDraw = False
        Me.dgLog.CustomSort = False
        Me.dgLog.DisableColumnChanging = False
        Me.dgLog.DisableReorder = False
        Me.dgLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgLog.ExtraViewSettingsString = ""
        Me.dgLog.Location = New System.Drawing.Point(0, 0)
        Me.dgLog.MultiSelect = False
        Me.dgLog.Name = "dgLog"
        Me.dgLog.ReadOnly = False
        Me.dgLog.RowHeadersVisible = False
        Me.dgLog.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgLog.Rows = CType(resources.GetObject("dgLog.Rows"), System.Collections.ArrayList)
        Me.dgLog.RowsDefaultCellStyle = Nothing
        Me.dgLog.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgLog.SelectionMode = True
        Me.dgLog.ShowEditingIcon = False
        Me.dgLog.Size = New System.Drawing.Size(542, 465)
        Me.dgLog.TabIndex = 0
        Me.dgLog.ViewSettingsFolderName = "Caliber"
        '
        'colDate
        '
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        '
        'colAction
        '
        Me.colAction.HeaderText = "Action"
        Me.colAction.Name = "colAction"
        Me.colAction.ReadOnly = True
        '
        'colDuration
        '
        Me.colDuration.HeaderText = "Duration"
        Me.colDuration.Name = "colDuration"
        Me.colDuration.ReadOnly = True
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 31)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgUsers)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tabMain)
        Me.SplitContainer1.Size = New System.Drawing.Size(784, 493)
        Me.SplitContainer1.SplitterDistance = 232
        Me.SplitContainer1.TabIndex = 18
        '
        'dgUsers
        '
        Me.dgUsers.AllowGridPopupMenu = True
        Me.dgUsers.AllowUserToAddRows = False
        Me.dgUsers.AllowUserToDeleteRows = False
        Me.dgUsers.AllowUserToEditRows = False
        Me.dgUsers.AllowUserToOrderColumns = False
        Me.dgUsers.AllowUserToResizeColumns = False
        Me.dgUsers.AllowUserToResizeRows = False
        Me.dgUsers.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgUsers.AutoSelectFirstRow = True
        Me.dgUsers.AutoSizeColumnsMode = Nothing
        Me.dgUsers.BackGroundColor = System.Drawing.Color.Empty
        Me.dgUsers.CellBorderStyle = DataGridViewCellBorderStyle.None
        Me.dgUsers.Cells = Nothing
        Me.dgUsers.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgUsers.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgUsers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEmployees})
        Me.dgUsers.CurrentCell = Nothing
        Me.dgUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgUsers.CustomDraw = False
        Me.dgUsers.CustomSort = False
        Me.dgUsers.DisableColumnChanging = False
        Me.dgUsers.DisableReorder = False
        Me.dgUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgUsers.ExtraViewSettingsString = ""
        Me.dgUsers.Location = New System.Drawing.Point(0, 0)
        Me.dgUsers.MultiSelect = False
        Me.dgUsers.Name = "dgUsers"
        Me.dgUsers.ReadOnly = False
        Me.dgUsers.RowHeadersVisible = False
        Me.dgUsers.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgUsers.Rows = CType(resources.GetObject("dgUsers.Rows"), System.Collections.ArrayList)
        Me.dgUsers.RowsDefaultCellStyle = Nothing
        Me.dgUsers.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgUsers.SelectionMode = True
        Me.dgUsers.ShowEditingIcon = False
        Me.dgUsers.Size = New System.Drawing.Size(232, 493)
        Me.dgUsers.TabIndex = 0
        Me.dgUsers.ViewSettingsFolderName = "Caliber"
        '
        'colEmployees
        '
        Me.colEmployees.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colEmployees.HeaderText = "Employees"
        Me.colEmployees.Name = "colEmployees"
        Me.colEmployees.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 524)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 37)
        Me.Panel1.TabIndex = 19
        '
        'ofdSig
        '
        Me.ofdSig.Filter = "Image files (.gif, .jpg, .bmp)|*.gif;*.jpg;*.bmp"
        Me.ofdSig.Title = "Select Signature Image"
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.InsertGalleryImage("hide_16x16.png", "images/actions/hide_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/hide_16x16.png"), 0)
        Me.ImageCollection1.Images.SetKeyName(0, "hide_16x16.png")
        Me.ImageCollection1.InsertGalleryImage("show_16x16.png", "images/actions/show_16x16.png", DevExpress.Images.ImageResourceCache.Default.GetImage("images/actions/show_16x16.png"), 1)
        Me.ImageCollection1.Images.SetKeyName(1, "show_16x16.png")
        '
        'frmUsers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(464, 378)
        Me.Name = "frmUsers"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Manage System Users"
        CType(Me.txtMobile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRoles.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRoles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.tpUserInfo.ResumeLayout(False)
        Me.tpUserInfo.PerformLayout()
        CType(Me.chkUseDefaultEmailClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnResetSupportCredentials, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSupportAdmin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSupportUser.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssignedDivisions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDivisionAssignments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAuthCheckSigner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPWD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCovers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCovers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIsManager.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSuffix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrefix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFax.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAssignments.ResumeLayout(False)
        Me.tpAssignments.PerformLayout()
        CType(Me.lstAssigned, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCostCenters.ResumeLayout(False)
        Me.tpCostCenters.PerformLayout()
        CType(Me.tvCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpAdvanced.ResumeLayout(False)
        Me.tpAdvanced.PerformLayout()
        CType(Me.btnExport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnResizeSignature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLoadSignature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbSig, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNotify.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNotify, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpLog.ResumeLayout(False)
        CType(Me.dgLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
