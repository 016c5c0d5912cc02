Partial Class ucDXContact
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDXContact))
        Dim EditorButtonImageOptions5 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject13 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject14 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject15 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject16 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions6 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject17 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject18 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject19 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject20 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions7 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject21 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject22 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject23 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject24 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.tabMain = New DevExpress.XtraTab.XtraTabControl()
        Me.pNames = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlDisplayName = New System.Windows.Forms.Panel()
        Me.cmbPreferredLanguage = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.Label10 = New DevExpress.XtraEditors.LabelControl()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.rFLFL = New System.Windows.Forms.RadioButton()
        Me.txtOther = New DevExpress.XtraEditors.TextEdit()
        Me.rOther = New System.Windows.Forms.RadioButton()
        Me.rFF = New System.Windows.Forms.RadioButton()
        Me.rTTL = New System.Windows.Forms.RadioButton()
        Me.rTTFL = New System.Windows.Forms.RadioButton()
        Me.rFFL = New System.Windows.Forms.RadioButton()
        Me.cmbNameOptions = New ControlsLib.BMComboBox()
        Me.txtDisplayName = New DevExpress.XtraEditors.TextEdit()
        Me.Label5 = New DevExpress.XtraEditors.LabelControl()
        Me.pnlOwnerOccupants = New System.Windows.Forms.Panel()
        Me.txt3rdPartyCompany = New DevExpress.XtraEditors.TextEdit()
        Me.Label38 = New DevExpress.XtraEditors.LabelControl()
        Me.chk3rdParty = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPrimaryOccupant = New DevExpress.XtraEditors.CheckEdit()
        Me.chkPrimaryOwner = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOccupant = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOwner = New DevExpress.XtraEditors.CheckEdit()
        Me.rPerson = New System.Windows.Forms.RadioButton()
        Me.txtEntity = New DevExpress.XtraEditors.TextEdit()
        Me.pnlPerson = New System.Windows.Forms.Panel()
        Me.txtLastName2 = New DevExpress.XtraEditors.TextEdit()
        Me.txtMI1 = New DevExpress.XtraEditors.TextEdit()
        Me.txtLastName1 = New DevExpress.XtraEditors.TextEdit()
        Me.Label15 = New DevExpress.XtraEditors.LabelControl()
        Me.txtMI2 = New DevExpress.XtraEditors.TextEdit()
        Me.Label4 = New DevExpress.XtraEditors.LabelControl()
        Me.Label2 = New DevExpress.XtraEditors.LabelControl()
        Me.Label1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFirstName2 = New DevExpress.XtraEditors.TextEdit()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.Label14 = New DevExpress.XtraEditors.LabelControl()
        Me.txtFirstName1 = New DevExpress.XtraEditors.TextEdit()
        Me.Label12 = New DevExpress.XtraEditors.LabelControl()
        Me.cbiSuffix2nd = New ControlsLib.BMComboBox()
        Me.Label27 = New DevExpress.XtraEditors.LabelControl()
        Me.cbiSuffix1st = New ControlsLib.BMComboBox()
        Me.Label7 = New DevExpress.XtraEditors.LabelControl()
        Me.cboTitle2 = New ControlsLib.BMComboBox()
        Me.Label6 = New DevExpress.XtraEditors.LabelControl()
        Me.cboTitle1 = New ControlsLib.BMComboBox()
        Me.rEntity = New System.Windows.Forms.RadioButton()
        Me.pnlPrimaryRenter = New System.Windows.Forms.Panel()
        Me.chkPrimaryRenter = New DevExpress.XtraEditors.CheckEdit()
        Me.pMailingAddress = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pbHelpAlternateAddresses = New System.Windows.Forms.PictureBox()
        Me.uAltAddresses = New ucDXAlternateAddresses()
        Me.Label42 = New DevExpress.XtraEditors.LabelControl()
        Me.chkSameAsUnit = New DevExpress.XtraEditors.CheckEdit()
        Me.Label41 = New DevExpress.XtraEditors.LabelControl()
        Me.Label22 = New DevExpress.XtraEditors.LabelControl()
        Me.txtInCareOf = New DevExpress.XtraEditors.TextEdit()
        Me.txtUnitNumber = New DevExpress.XtraEditors.TextEdit()
        Me.Label37 = New DevExpress.XtraEditors.LabelControl()
        Me.Label21 = New DevExpress.XtraEditors.LabelControl()
        Me.txtCountry = New DevExpress.XtraEditors.TextEdit()
        Me.txtAddress1 = New DevExpress.XtraEditors.TextEdit()
        Me.Label16 = New DevExpress.XtraEditors.LabelControl()
        Me.Label20 = New DevExpress.XtraEditors.LabelControl()
        Me.txtZip = New DevExpress.XtraEditors.TextEdit()
        Me.txtAddress2 = New DevExpress.XtraEditors.TextEdit()
        Me.Label17 = New DevExpress.XtraEditors.LabelControl()
        Me.Label19 = New DevExpress.XtraEditors.LabelControl()
        Me.txtCity = New DevExpress.XtraEditors.TextEdit()
        Me.txtState = New DevExpress.XtraEditors.TextEdit()
        Me.Label18 = New DevExpress.XtraEditors.LabelControl()
        Me.pPhoneNumbers = New DevExpress.XtraTab.XtraTabPage()
        Me.uPhones = New ucDXPhone()
        Me.pEmail = New DevExpress.XtraTab.XtraTabPage()
        Me.uEmail = New ucDXEmail()
        Me.pMailMatrix = New DevExpress.XtraTab.XtraTabPage()
        Me.chkCheckAllMail = New System.Windows.Forms.CheckBox()
        Me.chkCheckAllEmail = New System.Windows.Forms.CheckBox()
        Me.gcMailMatrix = New DevExpress.XtraGrid.GridControl()
        Me.gvMailMatrix = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.pDirectory = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlOptOut = New System.Windows.Forms.Panel()
        Me.chkDOOOptOutName = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDOOEmail = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDOOPhone = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDOOMailingAddress = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDOOUnitAddress = New DevExpress.XtraEditors.CheckEdit()
        Me.rDOOCertainInfo = New Caliber.Desktop.Controls.Classes.ReadOnlyRadioButton()
        Me.rDOOEntirely = New Caliber.Desktop.Controls.Classes.ReadOnlyRadioButton()
        Me.lblDirectoryOptOutSettings = New DevExpress.XtraEditors.LabelControl()
        Me.pPictures = New DevExpress.XtraTab.XtraTabPage()
        Me.lblPicture2 = New DevExpress.XtraEditors.LabelControl()
        Me.lblPicture1 = New DevExpress.XtraEditors.LabelControl()
        Me.pb2 = New System.Windows.Forms.PictureBox()
        Me.cmnuPhoto = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pb1 = New System.Windows.Forms.PictureBox()
        Me.pFamily = New DevExpress.XtraTab.XtraTabPage()
        Me.uFamily = New ucDXFamilyMembers()
        Me.pPets = New DevExpress.XtraTab.XtraTabPage()
        Me.uPets = New ucDXPets()
        Me.pSecurity = New DevExpress.XtraTab.XtraTabPage()
        Me.llResetAccount1 = New ControlsLib.DJLinkLabel()
        Me.pnlLoginContact2 = New System.Windows.Forms.Panel()
        Me.llResetAccount2 = New ControlsLib.DJLinkLabel()
        Me.txtLoginHistory2 = New ControlsLib.BMMultiLineTextBox()
        Me.lblLoginContact2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtLoginHistory1 = New ControlsLib.BMMultiLineTextBox()
        Me.lblLoginContact1 = New DevExpress.XtraEditors.LabelControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkOwnerAllowLogIn = New DevExpress.XtraEditors.CheckEdit()
        Me.Label30 = New DevExpress.XtraEditors.LabelControl()
        Me.btnGenUIDPWD1 = New ControlsLib.DJButton()
        Me.txtOwnerUserID = New DevExpress.XtraEditors.TextEdit()
        Me.pbPWD1 = New System.Windows.Forms.PictureBox()
        Me.Label31 = New DevExpress.XtraEditors.LabelControl()
        Me.txtOwnerPassword = New DevExpress.XtraEditors.TextEdit()
        Me.pnlSecondLogin = New System.Windows.Forms.Panel()
        Me.btnGenUIDPWD2 = New ControlsLib.DJButton()
        Me.pbPWD2 = New System.Windows.Forms.PictureBox()
        Me.chkAllowSecondLogin = New DevExpress.XtraEditors.CheckEdit()
        Me.txtPassword2 = New DevExpress.XtraEditors.TextEdit()
        Me.Label33 = New DevExpress.XtraEditors.LabelControl()
        Me.txtUserID2 = New DevExpress.XtraEditors.TextEdit()
        Me.Label34 = New DevExpress.XtraEditors.LabelControl()
        Me.pOtherInfo = New DevExpress.XtraTab.XtraTabPage()
        Me.lblContactID = New DevExpress.XtraEditors.LabelControl()
        Me.Label40 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDOB1 = New DevExpress.XtraEditors.LabelControl()
        Me.dtpDOB2 = New ControlsLib.BMDatePickerDOB()
        Me.dtpDOB1 = New ControlsLib.BMDatePickerDOB()
        Me.lblDOB2 = New DevExpress.XtraEditors.LabelControl()
        Me.grpRenter = New System.Windows.Forms.GroupBox()
        Me.pnlRenter = New System.Windows.Forms.Panel()
        Me.Label32 = New DevExpress.XtraEditors.LabelControl()
        Me.dtpRentalEnd = New ControlsLib.BMDatePicker()
        Me.dtpRentalStart = New ControlsLib.BMDatePicker()
        Me.Label35 = New DevExpress.XtraEditors.LabelControl()
        Me.chkRenter = New DevExpress.XtraEditors.CheckEdit()
        Me.chkOptOut = New DevExpress.XtraEditors.CheckEdit()
        Me.Label39 = New DevExpress.XtraEditors.LabelControl()
        Me.XtraTabPage12 = New DevExpress.XtraTab.XtraTabPage()
        Me.pnlCFBack = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.pnlCFData = New DevExpress.XtraEditors.PanelControl()
        Me.pAPIChangeLog = New DevExpress.XtraTab.XtraTabPage()
        Me.uAPIChangeLog = New ucDXAPIChangeLog()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.imgNoPicture = New System.Windows.Forms.ImageList(Me.components)
        Me.ofdSig = New System.Windows.Forms.OpenFileDialog()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.pNames.SuspendLayout()
        Me.pnlDisplayName.SuspendLayout()
        CType(Me.cmbPreferredLanguage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.txtOther.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNameOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbNameOptions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDisplayName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOwnerOccupants.SuspendLayout()
        CType(Me.txt3rdPartyCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk3rdParty.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrimaryOccupant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrimaryOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOccupant.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEntity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPerson.SuspendLayout()
        CType(Me.txtLastName2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMI1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMI2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbiSuffix2nd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbiSuffix2nd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbiSuffix1st, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbiSuffix1st.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTitle2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTitle2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTitle1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTitle1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPrimaryRenter.SuspendLayout()
        CType(Me.chkPrimaryRenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pMailingAddress.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.pbHelpAlternateAddresses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSameAsUnit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInCareOf.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnitNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pPhoneNumbers.SuspendLayout()
        Me.pEmail.SuspendLayout()
        Me.pMailMatrix.SuspendLayout()
        CType(Me.gcMailMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMailMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pDirectory.SuspendLayout()
        Me.pnlOptOut.SuspendLayout()
        CType(Me.chkDOOOptOutName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDOOEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDOOPhone.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDOOMailingAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDOOUnitAddress.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pPictures.SuspendLayout()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuPhoto.SuspendLayout()
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pFamily.SuspendLayout()
        Me.pPets.SuspendLayout()
        Me.pSecurity.SuspendLayout()
        Me.pnlLoginContact2.SuspendLayout()
        CType(Me.txtLoginHistory2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLoginHistory1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.chkOwnerAllowLogIn.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenUIDPWD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOwnerUserID.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPWD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOwnerPassword.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSecondLogin.SuspendLayout()
        CType(Me.btnGenUIDPWD2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPWD2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowSecondLogin.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPassword2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserID2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pOtherInfo.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dtpDOB2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDOB2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDOB2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDOB1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDOB1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDOB1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpRenter.SuspendLayout()
        Me.pnlRenter.SuspendLayout()
        CType(Me.dtpRentalEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpRentalEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpRentalEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpRentalStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpRentalStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpRentalStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOptOut.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage12.SuspendLayout()
        Me.pnlCFBack.SuspendLayout()
        CType(Me.pnlCFData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pAPIChangeLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Bottom
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTabPage = Me.pNames
        Me.tabMain.Size = New System.Drawing.Size(1000, 491)
        Me.tabMain.TabIndex = 0
        Me.tabMain.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.pNames, Me.pMailingAddress, Me.pPhoneNumbers, Me.pEmail, Me.pMailMatrix, Me.pDirectory, Me.pPictures, Me.pFamily, Me.pPets, Me.pSecurity, Me.pOtherInfo, Me.XtraTabPage12, Me.pAPIChangeLog})
        '
        'pNames
        '
        Me.pNames.Controls.Add(Me.pnlDisplayName)
        Me.pNames.Controls.Add(Me.pnlOwnerOccupants)
        Me.pNames.Controls.Add(Me.rPerson)
        Me.pNames.Controls.Add(Me.txtEntity)
        Me.pNames.Controls.Add(Me.pnlPerson)
        Me.pNames.Controls.Add(Me.rEntity)
        Me.pNames.Controls.Add(Me.pnlPrimaryRenter)
        Me.pNames.Name = "pNames"
        Me.pNames.Size = New System.Drawing.Size(994, 463)
        Me.pNames.Text = "Names"
        '
        'pnlDisplayName
        '
        Me.pnlDisplayName.Controls.Add(Me.cmbPreferredLanguage)
        Me.pnlDisplayName.Controls.Add(Me.LabelControl1)
        Me.pnlDisplayName.Controls.Add(Me.Label10)
        Me.pnlDisplayName.Controls.Add(Me.Panel3)
        Me.pnlDisplayName.Controls.Add(Me.cmbNameOptions)
        Me.pnlDisplayName.Controls.Add(Me.txtDisplayName)
        Me.pnlDisplayName.Controls.Add(Me.Label5)
        Me.pnlDisplayName.Location = New System.Drawing.Point(3, 249)
        Me.pnlDisplayName.Name = "pnlDisplayName"
        Me.pnlDisplayName.Size = New System.Drawing.Size(465, 172)
        Me.pnlDisplayName.TabIndex = 76
        '
        'cmbPreferredLanguage
        '
        Me.cmbPreferredLanguage.Location = New System.Drawing.Point(5, 118)
        Me.cmbPreferredLanguage.Name = "cmbPreferredLanguage"
        Me.cmbPreferredLanguage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbPreferredLanguage.Size = New System.Drawing.Size(336, 20)
        Me.cmbPreferredLanguage.TabIndex = 30
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Location = New System.Drawing.Point(5, 98)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(96, 13)
        Me.LabelControl1.TabIndex = 29
        Me.LabelControl1.Text = "Preferred Language"
        '
        'Label10
        '
        Me.Label10.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Appearance.Options.UseBackColor = True
        Me.Label10.Location = New System.Drawing.Point(5, 54)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 13)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "Formatted Name Options"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.rFLFL)
        Me.Panel3.Controls.Add(Me.txtOther)
        Me.Panel3.Controls.Add(Me.rOther)
        Me.Panel3.Controls.Add(Me.rFF)
        Me.Panel3.Controls.Add(Me.rTTL)
        Me.Panel3.Controls.Add(Me.rTTFL)
        Me.Panel3.Controls.Add(Me.rFFL)
        Me.Panel3.Location = New System.Drawing.Point(359, 54)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(92, 90)
        Me.Panel3.TabIndex = 1
        Me.Panel3.Visible = False
        '
        'rFLFL
        '
        Me.rFLFL.AutoSize = True
        Me.rFLFL.BackColor = System.Drawing.Color.Transparent
        Me.rFLFL.Location = New System.Drawing.Point(7, 26)
        Me.rFLFL.Name = "rFLFL"
        Me.rFLFL.Size = New System.Drawing.Size(157, 17)
        Me.rFLFL.TabIndex = 25
        Me.rFLFL.Text = "John T. Doe or Jane S. Doe"
        Me.rFLFL.UseVisualStyleBackColor = False
        '
        'txtOther
        '
        Me.txtOther.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOther.Enabled = False
        Me.txtOther.Location = New System.Drawing.Point(64, 82)
        Me.txtOther.Name = "txtOther"
        Me.txtOther.Size = New System.Drawing.Size(25, 20)
        Me.txtOther.TabIndex = 24
        '
        'rOther
        '
        Me.rOther.AutoSize = True
        Me.rOther.BackColor = System.Drawing.Color.Transparent
        Me.rOther.Location = New System.Drawing.Point(7, 109)
        Me.rOther.Name = "rOther"
        Me.rOther.Size = New System.Drawing.Size(57, 17)
        Me.rOther.TabIndex = 23
        Me.rOther.Text = "Other:"
        Me.rOther.UseVisualStyleBackColor = False
        '
        'rFF
        '
        Me.rFF.AutoSize = True
        Me.rFF.BackColor = System.Drawing.Color.Transparent
        Me.rFF.Location = New System.Drawing.Point(7, 89)
        Me.rFF.Name = "rFF"
        Me.rFF.Size = New System.Drawing.Size(95, 17)
        Me.rFF.TabIndex = 22
        Me.rFF.Text = "John and Jane"
        Me.rFF.UseVisualStyleBackColor = False
        '
        'rTTL
        '
        Me.rTTL.AutoSize = True
        Me.rTTL.BackColor = System.Drawing.Color.Transparent
        Me.rTTL.Location = New System.Drawing.Point(7, 69)
        Me.rTTL.Name = "rTTL"
        Me.rTTL.Size = New System.Drawing.Size(108, 17)
        Me.rTTL.TabIndex = 21
        Me.rTTL.Text = "Mr. and Mrs. Doe"
        Me.rTTL.UseVisualStyleBackColor = False
        '
        'rTTFL
        '
        Me.rTTFL.AutoSize = True
        Me.rTTFL.BackColor = System.Drawing.Color.Transparent
        Me.rTTFL.Location = New System.Drawing.Point(7, 49)
        Me.rTTFL.Name = "rTTFL"
        Me.rTTFL.Size = New System.Drawing.Size(147, 17)
        Me.rTTFL.TabIndex = 20
        Me.rTTFL.Text = "Mr. and Mrs. John T. Doe"
        Me.rTTFL.UseVisualStyleBackColor = False
        '
        'rFFL
        '
        Me.rFFL.AutoSize = True
        Me.rFFL.BackColor = System.Drawing.Color.Transparent
        Me.rFFL.Checked = True
        Me.rFFL.Location = New System.Drawing.Point(7, 3)
        Me.rFFL.Name = "rFFL"
        Me.rFFL.Size = New System.Drawing.Size(143, 17)
        Me.rFFL.TabIndex = 19
        Me.rFFL.TabStop = True
        Me.rFFL.Text = "John T. and Jane S. Doe"
        Me.rFFL.UseVisualStyleBackColor = False
        '
        'cmbNameOptions
        '
        Me.cmbNameOptions.AutoCompleteCustomSource = resources.GetObject("cmbNameOptions.AutoCompleteCustomSource")
        Me.cmbNameOptions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbNameOptions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbNameOptions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbNameOptions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbNameOptions.DropDownWidth = 0
        Me.cmbNameOptions.DroppedDown = False
        Me.cmbNameOptions.FormattingEnabled = False
        Me.cmbNameOptions.Location = New System.Drawing.Point(5, 70)
        Me.cmbNameOptions.MaxDropDownItems = 7
        Me.cmbNameOptions.Name = "cmbNameOptions"
        Me.cmbNameOptions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbNameOptions.Size = New System.Drawing.Size(336, 20)
        Me.cmbNameOptions.Sorted = False
        Me.cmbNameOptions.TabIndex = 26
        '
        'txtDisplayName
        '
        Me.txtDisplayName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDisplayName.Location = New System.Drawing.Point(5, 27)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Properties.MaxLength = 255
        Me.txtDisplayName.Size = New System.Drawing.Size(378, 20)
        Me.txtDisplayName.TabIndex = 25
        '
        'Label5
        '
        Me.Label5.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Appearance.Options.UseBackColor = True
        Me.Label5.Location = New System.Drawing.Point(5, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(310, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Correspondence should be addressed as follows (Display Name):"
        '
        'pnlOwnerOccupants
        '
        Me.pnlOwnerOccupants.Controls.Add(Me.txt3rdPartyCompany)
        Me.pnlOwnerOccupants.Controls.Add(Me.Label38)
        Me.pnlOwnerOccupants.Controls.Add(Me.chk3rdParty)
        Me.pnlOwnerOccupants.Controls.Add(Me.chkPrimaryOccupant)
        Me.pnlOwnerOccupants.Controls.Add(Me.chkPrimaryOwner)
        Me.pnlOwnerOccupants.Controls.Add(Me.chkOccupant)
        Me.pnlOwnerOccupants.Controls.Add(Me.chkOwner)
        Me.pnlOwnerOccupants.Location = New System.Drawing.Point(8, 168)
        Me.pnlOwnerOccupants.Name = "pnlOwnerOccupants"
        Me.pnlOwnerOccupants.Size = New System.Drawing.Size(415, 76)
        Me.pnlOwnerOccupants.TabIndex = 75
        '
        'txt3rdPartyCompany
        '
        Me.txt3rdPartyCompany.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txt3rdPartyCompany.Location = New System.Drawing.Point(174, 48)
        Me.txt3rdPartyCompany.Name = "txt3rdPartyCompany"
        Me.txt3rdPartyCompany.Properties.MaxLength = 100
        Me.txt3rdPartyCompany.Size = New System.Drawing.Size(230, 20)
        Me.txt3rdPartyCompany.TabIndex = 18
        '
        'Label38
        '
        Me.Label38.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label38.Appearance.Options.UseBackColor = True
        Me.Label38.Location = New System.Drawing.Point(110, 51)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(49, 13)
        Me.Label38.TabIndex = 5
        Me.Label38.Text = "Company:"
        '
        'chk3rdParty
        '
        Me.chk3rdParty.Location = New System.Drawing.Point(12, 50)
        Me.chk3rdParty.Name = "chk3rdParty"
        Me.chk3rdParty.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chk3rdParty.Properties.Appearance.Options.UseBackColor = True
        Me.chk3rdParty.Properties.Caption = "Third Party"
        Me.chk3rdParty.Size = New System.Drawing.Size(80, 19)
        Me.chk3rdParty.TabIndex = 17
        '
        'chkPrimaryOccupant
        '
        Me.chkPrimaryOccupant.Enabled = False
        Me.chkPrimaryOccupant.Location = New System.Drawing.Point(94, 27)
        Me.chkPrimaryOccupant.Name = "chkPrimaryOccupant"
        Me.chkPrimaryOccupant.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrimaryOccupant.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrimaryOccupant.Properties.Caption = "Primary Occupant"
        Me.chkPrimaryOccupant.Size = New System.Drawing.Size(116, 19)
        Me.chkPrimaryOccupant.TabIndex = 16
        '
        'chkPrimaryOwner
        '
        Me.chkPrimaryOwner.Enabled = False
        Me.chkPrimaryOwner.Location = New System.Drawing.Point(94, 4)
        Me.chkPrimaryOwner.Name = "chkPrimaryOwner"
        Me.chkPrimaryOwner.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrimaryOwner.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrimaryOwner.Properties.Caption = "Primary Owner"
        Me.chkPrimaryOwner.Size = New System.Drawing.Size(101, 19)
        Me.chkPrimaryOwner.TabIndex = 14
        '
        'chkOccupant
        '
        Me.chkOccupant.Location = New System.Drawing.Point(12, 27)
        Me.chkOccupant.Name = "chkOccupant"
        Me.chkOccupant.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOccupant.Properties.Appearance.Options.UseBackColor = True
        Me.chkOccupant.Properties.Caption = "Occupant"
        Me.chkOccupant.Size = New System.Drawing.Size(76, 19)
        Me.chkOccupant.TabIndex = 15
        '
        'chkOwner
        '
        Me.chkOwner.Location = New System.Drawing.Point(12, 4)
        Me.chkOwner.Name = "chkOwner"
        Me.chkOwner.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOwner.Properties.Appearance.Options.UseBackColor = True
        Me.chkOwner.Properties.Caption = "Owner"
        Me.chkOwner.Size = New System.Drawing.Size(61, 19)
        Me.chkOwner.TabIndex = 13
        '
        'rPerson
        '
        Me.rPerson.AutoSize = True
        Me.rPerson.BackColor = System.Drawing.Color.Transparent
        Me.rPerson.Checked = True
        Me.rPerson.Location = New System.Drawing.Point(6, 6)
        Me.rPerson.Name = "rPerson"
        Me.rPerson.Size = New System.Drawing.Size(206, 17)
        Me.rPerson.TabIndex = 71
        Me.rPerson.TabStop = True
        Me.rPerson.Text = "Person or Person and Spouse/Partner"
        Me.rPerson.UseVisualStyleBackColor = False
        '
        'txtEntity
        '
        Me.txtEntity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtEntity.Enabled = False
        Me.txtEntity.Location = New System.Drawing.Point(20, 141)
        Me.txtEntity.Name = "txtEntity"
        Me.txtEntity.Properties.MaxLength = 255
        Me.txtEntity.Size = New System.Drawing.Size(944, 20)
        Me.txtEntity.TabIndex = 74
        '
        'pnlPerson
        '
        Me.pnlPerson.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPerson.Controls.Add(Me.txtLastName2)
        Me.pnlPerson.Controls.Add(Me.txtMI1)
        Me.pnlPerson.Controls.Add(Me.txtLastName1)
        Me.pnlPerson.Controls.Add(Me.Label15)
        Me.pnlPerson.Controls.Add(Me.txtMI2)
        Me.pnlPerson.Controls.Add(Me.Label4)
        Me.pnlPerson.Controls.Add(Me.Label2)
        Me.pnlPerson.Controls.Add(Me.Label1)
        Me.pnlPerson.Controls.Add(Me.txtFirstName2)
        Me.pnlPerson.Controls.Add(Me.Label3)
        Me.pnlPerson.Controls.Add(Me.Label14)
        Me.pnlPerson.Controls.Add(Me.txtFirstName1)
        Me.pnlPerson.Controls.Add(Me.Label12)
        Me.pnlPerson.Controls.Add(Me.cbiSuffix2nd)
        Me.pnlPerson.Controls.Add(Me.Label27)
        Me.pnlPerson.Controls.Add(Me.cbiSuffix1st)
        Me.pnlPerson.Controls.Add(Me.Label7)
        Me.pnlPerson.Controls.Add(Me.cboTitle2)
        Me.pnlPerson.Controls.Add(Me.Label6)
        Me.pnlPerson.Controls.Add(Me.cboTitle1)
        Me.pnlPerson.Location = New System.Drawing.Point(17, 25)
        Me.pnlPerson.Name = "pnlPerson"
        Me.pnlPerson.Size = New System.Drawing.Size(950, 93)
        Me.pnlPerson.TabIndex = 72
        '
        'txtLastName2
        '
        Me.txtLastName2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLastName2.Location = New System.Drawing.Point(220, 66)
        Me.txtLastName2.Name = "txtLastName2"
        Me.txtLastName2.Properties.MaxLength = 50
        Me.txtLastName2.Size = New System.Drawing.Size(671, 20)
        Me.txtLastName2.TabIndex = 9
        '
        'txtMI1
        '
        Me.txtMI1.Location = New System.Drawing.Point(189, 19)
        Me.txtMI1.Name = "txtMI1"
        Me.txtMI1.Properties.MaxLength = 10
        Me.txtMI1.Size = New System.Drawing.Size(25, 20)
        Me.txtMI1.TabIndex = 3
        '
        'txtLastName1
        '
        Me.txtLastName1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLastName1.Location = New System.Drawing.Point(220, 19)
        Me.txtLastName1.Name = "txtLastName1"
        Me.txtLastName1.Properties.MaxLength = 50
        Me.txtLastName1.Size = New System.Drawing.Size(671, 20)
        Me.txtLastName1.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Appearance.Options.UseBackColor = True
        Me.Label15.Location = New System.Drawing.Point(220, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(54, 13)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Last Name:"
        '
        'txtMI2
        '
        Me.txtMI2.Location = New System.Drawing.Point(189, 66)
        Me.txtMI2.Name = "txtMI2"
        Me.txtMI2.Properties.MaxLength = 10
        Me.txtMI2.Size = New System.Drawing.Size(25, 20)
        Me.txtMI2.TabIndex = 8
        '
        'Label4
        '
        Me.Label4.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Appearance.Options.UseBackColor = True
        Me.Label4.Location = New System.Drawing.Point(220, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Last Name:"
        '
        'Label2
        '
        Me.Label2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Appearance.Options.UseBackColor = True
        Me.Label2.Location = New System.Drawing.Point(59, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Spouse/Partner Name:"
        '
        'Label1
        '
        Me.Label1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Appearance.Options.UseBackColor = True
        Me.Label1.Location = New System.Drawing.Point(189, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(20, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "M.I."
        '
        'txtFirstName2
        '
        Me.txtFirstName2.Location = New System.Drawing.Point(59, 66)
        Me.txtFirstName2.Name = "txtFirstName2"
        Me.txtFirstName2.Properties.MaxLength = 50
        Me.txtFirstName2.Size = New System.Drawing.Size(123, 20)
        Me.txtFirstName2.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Appearance.Options.UseBackColor = True
        Me.Label3.Location = New System.Drawing.Point(189, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(20, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "M.I."
        '
        'Label14
        '
        Me.Label14.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Appearance.Options.UseBackColor = True
        Me.Label14.Location = New System.Drawing.Point(59, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 13)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "First Name:"
        '
        'txtFirstName1
        '
        Me.txtFirstName1.Location = New System.Drawing.Point(59, 19)
        Me.txtFirstName1.Name = "txtFirstName1"
        Me.txtFirstName1.Properties.MaxLength = 50
        Me.txtFirstName1.Size = New System.Drawing.Size(123, 20)
        Me.txtFirstName1.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Appearance.Options.UseBackColor = True
        Me.Label12.Location = New System.Drawing.Point(897, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "Suffix:"
        '
        'cbiSuffix2nd
        '
        Me.cbiSuffix2nd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbiSuffix2nd.AutoCompleteCustomSource = resources.GetObject("cbiSuffix2nd.AutoCompleteCustomSource")
        Me.cbiSuffix2nd.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cbiSuffix2nd.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cbiSuffix2nd.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cbiSuffix2nd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cbiSuffix2nd.DropDownWidth = 0
        Me.cbiSuffix2nd.DroppedDown = False
        Me.cbiSuffix2nd.FormattingEnabled = False
        Me.cbiSuffix2nd.Location = New System.Drawing.Point(897, 66)
        Me.cbiSuffix2nd.MaxDropDownItems = 7
        Me.cbiSuffix2nd.Name = "cbiSuffix2nd"
        Me.cbiSuffix2nd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbiSuffix2nd.Properties.Items.AddRange(New Object() {"", "Jr.", "Sr.", "II", "III", "IV", "MD"})
        Me.cbiSuffix2nd.Size = New System.Drawing.Size(50, 20)
        Me.cbiSuffix2nd.Sorted = False
        Me.cbiSuffix2nd.TabIndex = 10
        '
        'Label27
        '
        Me.Label27.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label27.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label27.Appearance.Options.UseBackColor = True
        Me.Label27.Location = New System.Drawing.Point(897, 3)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(32, 13)
        Me.Label27.TabIndex = 1
        Me.Label27.Text = "Suffix:"
        '
        'cbiSuffix1st
        '
        Me.cbiSuffix1st.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cbiSuffix1st.AutoCompleteCustomSource = resources.GetObject("cbiSuffix1st.AutoCompleteCustomSource")
        Me.cbiSuffix1st.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cbiSuffix1st.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cbiSuffix1st.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cbiSuffix1st.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cbiSuffix1st.DropDownWidth = 0
        Me.cbiSuffix1st.DroppedDown = False
        Me.cbiSuffix1st.FormattingEnabled = False
        Me.cbiSuffix1st.Location = New System.Drawing.Point(897, 19)
        Me.cbiSuffix1st.MaxDropDownItems = 7
        Me.cbiSuffix1st.Name = "cbiSuffix1st"
        Me.cbiSuffix1st.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cbiSuffix1st.Properties.Items.AddRange(New Object() {"", "Jr.", "Sr.", "II", "III", "IV", "MD"})
        Me.cbiSuffix1st.Size = New System.Drawing.Size(50, 20)
        Me.cbiSuffix1st.Sorted = False
        Me.cbiSuffix1st.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Appearance.Options.UseBackColor = True
        Me.Label7.Location = New System.Drawing.Point(3, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(24, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Title:"
        '
        'cboTitle2
        '
        Me.cboTitle2.AutoCompleteCustomSource = resources.GetObject("cboTitle2.AutoCompleteCustomSource")
        Me.cboTitle2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTitle2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTitle2.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTitle2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboTitle2.DropDownWidth = 0
        Me.cboTitle2.DroppedDown = False
        Me.cboTitle2.FormattingEnabled = False
        Me.cboTitle2.Location = New System.Drawing.Point(3, 66)
        Me.cboTitle2.MaxDropDownItems = 7
        Me.cboTitle2.Name = "cboTitle2"
        Me.cboTitle2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTitle2.Properties.Items.AddRange(New Object() {"", "Mr.", "Mrs.", "Ms.", "Miss.", "Dr."})
        Me.cboTitle2.Size = New System.Drawing.Size(50, 20)
        Me.cboTitle2.Sorted = False
        Me.cboTitle2.TabIndex = 6
        '
        'Label6
        '
        Me.Label6.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Appearance.Options.UseBackColor = True
        Me.Label6.Location = New System.Drawing.Point(3, 3)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(24, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Title:"
        '
        'cboTitle1
        '
        Me.cboTitle1.AutoCompleteCustomSource = resources.GetObject("cboTitle1.AutoCompleteCustomSource")
        Me.cboTitle1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTitle1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTitle1.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTitle1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboTitle1.DropDownWidth = 0
        Me.cboTitle1.DroppedDown = False
        Me.cboTitle1.FormattingEnabled = False
        Me.cboTitle1.Location = New System.Drawing.Point(3, 19)
        Me.cboTitle1.MaxDropDownItems = 7
        Me.cboTitle1.Name = "cboTitle1"
        Me.cboTitle1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTitle1.Properties.Items.AddRange(New Object() {"", "Mr.", "Mrs.", "Ms.", "Miss.", "Dr."})
        Me.cboTitle1.Size = New System.Drawing.Size(50, 20)
        Me.cboTitle1.Sorted = False
        Me.cboTitle1.TabIndex = 1
        '
        'rEntity
        '
        Me.rEntity.AutoSize = True
        Me.rEntity.BackColor = System.Drawing.Color.Transparent
        Me.rEntity.Location = New System.Drawing.Point(6, 121)
        Me.rEntity.Name = "rEntity"
        Me.rEntity.Size = New System.Drawing.Size(216, 17)
        Me.rEntity.TabIndex = 73
        Me.rEntity.Text = "Entity/Organization or Combined Names"
        Me.rEntity.UseVisualStyleBackColor = False
        '
        'pnlPrimaryRenter
        '
        Me.pnlPrimaryRenter.Controls.Add(Me.chkPrimaryRenter)
        Me.pnlPrimaryRenter.Location = New System.Drawing.Point(8, 168)
        Me.pnlPrimaryRenter.Name = "pnlPrimaryRenter"
        Me.pnlPrimaryRenter.Size = New System.Drawing.Size(415, 76)
        Me.pnlPrimaryRenter.TabIndex = 77
        '
        'chkPrimaryRenter
        '
        Me.chkPrimaryRenter.Location = New System.Drawing.Point(12, 4)
        Me.chkPrimaryRenter.Name = "chkPrimaryRenter"
        Me.chkPrimaryRenter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrimaryRenter.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrimaryRenter.Properties.Caption = "Primary Tenant"
        Me.chkPrimaryRenter.Size = New System.Drawing.Size(100, 19)
        Me.chkPrimaryRenter.TabIndex = 0
        '
        'pMailingAddress
        '
        Me.pMailingAddress.Controls.Add(Me.Panel2)
        Me.pMailingAddress.Controls.Add(Me.uAltAddresses)
        Me.pMailingAddress.Controls.Add(Me.Label42)
        Me.pMailingAddress.Controls.Add(Me.chkSameAsUnit)
        Me.pMailingAddress.Controls.Add(Me.Label41)
        Me.pMailingAddress.Controls.Add(Me.Label22)
        Me.pMailingAddress.Controls.Add(Me.txtInCareOf)
        Me.pMailingAddress.Controls.Add(Me.txtUnitNumber)
        Me.pMailingAddress.Controls.Add(Me.Label37)
        Me.pMailingAddress.Controls.Add(Me.Label21)
        Me.pMailingAddress.Controls.Add(Me.txtCountry)
        Me.pMailingAddress.Controls.Add(Me.txtAddress1)
        Me.pMailingAddress.Controls.Add(Me.Label16)
        Me.pMailingAddress.Controls.Add(Me.Label20)
        Me.pMailingAddress.Controls.Add(Me.txtZip)
        Me.pMailingAddress.Controls.Add(Me.txtAddress2)
        Me.pMailingAddress.Controls.Add(Me.Label17)
        Me.pMailingAddress.Controls.Add(Me.Label19)
        Me.pMailingAddress.Controls.Add(Me.txtCity)
        Me.pMailingAddress.Controls.Add(Me.txtState)
        Me.pMailingAddress.Controls.Add(Me.Label18)
        Me.pMailingAddress.Name = "pMailingAddress"
        Me.pMailingAddress.Size = New System.Drawing.Size(994, 463)
        Me.pMailingAddress.Text = "Mailing Address"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.pbHelpAlternateAddresses)
        Me.Panel2.Location = New System.Drawing.Point(113, 189)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(41, 32)
        Me.Panel2.TabIndex = 159
        '
        'pbHelpAlternateAddresses
        '
        Me.pbHelpAlternateAddresses.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelpAlternateAddresses.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpAlternateAddresses.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpAlternateAddresses.Image = CType(resources.GetObject("pbHelpAlternateAddresses.Image"), System.Drawing.Image)
        Me.pbHelpAlternateAddresses.Location = New System.Drawing.Point(10, 12)
        Me.pbHelpAlternateAddresses.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbHelpAlternateAddresses.Name = "pbHelpAlternateAddresses"
        Me.pbHelpAlternateAddresses.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpAlternateAddresses.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpAlternateAddresses.TabIndex = 158
        Me.pbHelpAlternateAddresses.TabStop = False
        Me.pbHelpAlternateAddresses.Tag = "77"
        Me.pbHelpAlternateAddresses.Visible = False
        '
        'uAltAddresses
        '
        Me.uAltAddresses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.uAltAddresses.Location = New System.Drawing.Point(0, 221)
        Me.uAltAddresses.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.uAltAddresses.Name = "uAltAddresses"
        Me.uAltAddresses.Size = New System.Drawing.Size(991, 242)
        Me.uAltAddresses.TabIndex = 13
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(60, 37)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(4, 13)
        Me.Label42.TabIndex = 79
        Me.Label42.Text = ":"
        '
        'chkSameAsUnit
        '
        Me.chkSameAsUnit.Location = New System.Drawing.Point(6, 6)
        Me.chkSameAsUnit.Name = "chkSameAsUnit"
        Me.chkSameAsUnit.Properties.Caption = "Address same as Unit Info"
        Me.chkSameAsUnit.Size = New System.Drawing.Size(159, 19)
        Me.chkSameAsUnit.TabIndex = 61
        '
        'Label41
        '
        Me.Label41.Appearance.Font = New System.Drawing.Font("Segoe UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label41.Appearance.Options.UseFont = True
        Me.Label41.Location = New System.Drawing.Point(47, 34)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(12, 20)
        Me.Label41.TabIndex = 78
        Me.Label41.Text = "℅"
        '
        'Label22
        '
        Me.Label22.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label22.Location = New System.Drawing.Point(886, 62)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(34, 13)
        Me.Label22.TabIndex = 70
        Me.Label22.Text = "Unit #:"
        '
        'txtInCareOf
        '
        Me.txtInCareOf.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtInCareOf.Location = New System.Drawing.Point(69, 33)
        Me.txtInCareOf.Name = "txtInCareOf"
        Me.txtInCareOf.Properties.MaxLength = 200
        Me.txtInCareOf.Size = New System.Drawing.Size(922, 20)
        Me.txtInCareOf.TabIndex = 62
        '
        'txtUnitNumber
        '
        Me.txtUnitNumber.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUnitNumber.Location = New System.Drawing.Point(926, 59)
        Me.txtUnitNumber.Name = "txtUnitNumber"
        Me.txtUnitNumber.Properties.MaxLength = 50
        Me.txtUnitNumber.Size = New System.Drawing.Size(65, 20)
        Me.txtUnitNumber.TabIndex = 64
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(5, 202)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(102, 13)
        Me.Label37.TabIndex = 77
        Me.Label37.Text = "Alternate Addresses:"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(12, 62)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(52, 13)
        Me.Label21.TabIndex = 71
        Me.Label21.Text = "Address 1:"
        '
        'txtCountry
        '
        Me.txtCountry.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCountry.Location = New System.Drawing.Point(69, 163)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Properties.MaxLength = 100
        Me.txtCountry.Size = New System.Drawing.Size(922, 20)
        Me.txtCountry.TabIndex = 69
        '
        'txtAddress1
        '
        Me.txtAddress1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress1.Location = New System.Drawing.Point(69, 59)
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Properties.MaxLength = 150
        Me.txtAddress1.Size = New System.Drawing.Size(811, 20)
        Me.txtAddress1.TabIndex = 63
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(21, 166)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(43, 13)
        Me.Label16.TabIndex = 76
        Me.Label16.Text = "Country:"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(12, 88)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(52, 13)
        Me.Label20.TabIndex = 72
        Me.Label20.Text = "Address 2:"
        '
        'txtZip
        '
        Me.txtZip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtZip.Location = New System.Drawing.Point(926, 137)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Properties.MaxLength = 20
        Me.txtZip.Size = New System.Drawing.Size(65, 20)
        Me.txtZip.TabIndex = 68
        '
        'txtAddress2
        '
        Me.txtAddress2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAddress2.Location = New System.Drawing.Point(69, 85)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Properties.MaxLength = 150
        Me.txtAddress2.Size = New System.Drawing.Size(922, 20)
        Me.txtAddress2.TabIndex = 65
        '
        'Label17
        '
        Me.Label17.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label17.Location = New System.Drawing.Point(902, 140)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(18, 13)
        Me.Label17.TabIndex = 75
        Me.Label17.Text = "Zip:"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(41, 114)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(23, 13)
        Me.Label19.TabIndex = 73
        Me.Label19.Text = "City:"
        '
        'txtCity
        '
        Me.txtCity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCity.Location = New System.Drawing.Point(69, 111)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Properties.MaxLength = 100
        Me.txtCity.Size = New System.Drawing.Size(922, 20)
        Me.txtCity.TabIndex = 66
        '
        'txtState
        '
        Me.txtState.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtState.Location = New System.Drawing.Point(69, 137)
        Me.txtState.Name = "txtState"
        Me.txtState.Properties.MaxLength = 50
        Me.txtState.Size = New System.Drawing.Size(811, 20)
        Me.txtState.TabIndex = 67
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 140)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(56, 13)
        Me.Label18.TabIndex = 74
        Me.Label18.Text = "State/Prov:"
        '
        'pPhoneNumbers
        '
        Me.pPhoneNumbers.Controls.Add(Me.uPhones)
        Me.pPhoneNumbers.Name = "pPhoneNumbers"
        Me.pPhoneNumbers.Size = New System.Drawing.Size(994, 463)
        Me.pPhoneNumbers.Text = "Phone Numbers"
        '
        'uPhones
        '
        Me.uPhones.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uPhones.ListOfNames = Nothing
        Me.uPhones.Location = New System.Drawing.Point(0, 0)
        Me.uPhones.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.uPhones.Name = "uPhones"
        Me.uPhones.Size = New System.Drawing.Size(994, 463)
        Me.uPhones.TabIndex = 0
        '
        'pEmail
        '
        Me.pEmail.Controls.Add(Me.uEmail)
        Me.pEmail.Name = "pEmail"
        Me.pEmail.Size = New System.Drawing.Size(994, 463)
        Me.pEmail.Text = "Email"
        '
        'uEmail
        '
        Me.uEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uEmail.ListOfNames = Nothing
        Me.uEmail.Location = New System.Drawing.Point(0, 0)
        Me.uEmail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.uEmail.Name = "uEmail"
        Me.uEmail.Size = New System.Drawing.Size(994, 463)
        Me.uEmail.TabIndex = 0
        '
        'pMailMatrix
        '
        Me.pMailMatrix.Controls.Add(Me.chkCheckAllMail)
        Me.pMailMatrix.Controls.Add(Me.chkCheckAllEmail)
        Me.pMailMatrix.Controls.Add(Me.gcMailMatrix)
        Me.pMailMatrix.Name = "pMailMatrix"
        Me.pMailMatrix.Size = New System.Drawing.Size(994, 463)
        Me.pMailMatrix.Text = "Mail Matrix"
        '
        'chkCheckAllMail
        '
        Me.chkCheckAllMail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllMail.AutoSize = True
        Me.chkCheckAllMail.Location = New System.Drawing.Point(910, 4)
        Me.chkCheckAllMail.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkCheckAllMail.Name = "chkCheckAllMail"
        Me.chkCheckAllMail.Size = New System.Drawing.Size(15, 14)
        Me.chkCheckAllMail.TabIndex = 12
        Me.chkCheckAllMail.UseVisualStyleBackColor = True
        '
        'chkCheckAllEmail
        '
        Me.chkCheckAllEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllEmail.AutoSize = True
        Me.chkCheckAllEmail.Location = New System.Drawing.Point(958, 4)
        Me.chkCheckAllEmail.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.chkCheckAllEmail.Name = "chkCheckAllEmail"
        Me.chkCheckAllEmail.Size = New System.Drawing.Size(15, 14)
        Me.chkCheckAllEmail.TabIndex = 13
        Me.chkCheckAllEmail.UseVisualStyleBackColor = True
        '
        'gcMailMatrix
        '
        Me.gcMailMatrix.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcMailMatrix.Location = New System.Drawing.Point(0, 23)
        Me.gcMailMatrix.MainView = Me.gvMailMatrix
        Me.gcMailMatrix.Name = "gcMailMatrix"
        Me.gcMailMatrix.Size = New System.Drawing.Size(994, 440)
        Me.gcMailMatrix.TabIndex = 11
        Me.gcMailMatrix.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMailMatrix})
        '
        'gvMailMatrix
        '
        Me.gvMailMatrix.GridControl = Me.gcMailMatrix
        Me.gvMailMatrix.Name = "gvMailMatrix"
        Me.gvMailMatrix.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMailMatrix.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMailMatrix.OptionsCustomization.AllowSort = False
        Me.gvMailMatrix.OptionsFilter.AllowColumnMRUFilterList = False
        Me.gvMailMatrix.OptionsFilter.AllowFilterEditor = False
        Me.gvMailMatrix.OptionsFilter.AllowFilterIncrementalSearch = False
        Me.gvMailMatrix.OptionsFilter.AllowMRUFilterList = False
        Me.gvMailMatrix.OptionsFilter.AllowMultiSelectInCheckedFilterPopup = False
        Me.gvMailMatrix.OptionsFilter.FilterEditorUseMenuForOperandsAndOperators = False
        Me.gvMailMatrix.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvMailMatrix.OptionsView.EnableAppearanceOddRow = True
        Me.gvMailMatrix.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMailMatrix.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvMailMatrix.OptionsView.ShowGroupPanel = False
        Me.gvMailMatrix.OptionsView.ShowIndicator = False
        '
        'pDirectory
        '
        Me.pDirectory.Controls.Add(Me.pnlOptOut)
        Me.pDirectory.Controls.Add(Me.rDOOCertainInfo)
        Me.pDirectory.Controls.Add(Me.rDOOEntirely)
        Me.pDirectory.Controls.Add(Me.lblDirectoryOptOutSettings)
        Me.pDirectory.Name = "pDirectory"
        Me.pDirectory.Size = New System.Drawing.Size(994, 463)
        Me.pDirectory.Text = "Directory"
        '
        'pnlOptOut
        '
        Me.pnlOptOut.Controls.Add(Me.chkDOOOptOutName)
        Me.pnlOptOut.Controls.Add(Me.chkDOOEmail)
        Me.pnlOptOut.Controls.Add(Me.chkDOOPhone)
        Me.pnlOptOut.Controls.Add(Me.chkDOOMailingAddress)
        Me.pnlOptOut.Controls.Add(Me.chkDOOUnitAddress)
        Me.pnlOptOut.Location = New System.Drawing.Point(33, 108)
        Me.pnlOptOut.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlOptOut.Name = "pnlOptOut"
        Me.pnlOptOut.Size = New System.Drawing.Size(303, 181)
        Me.pnlOptOut.TabIndex = 7
        '
        'chkDOOOptOutName
        '
        Me.chkDOOOptOutName.Location = New System.Drawing.Point(10, 14)
        Me.chkDOOOptOutName.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDOOOptOutName.Name = "chkDOOOptOutName"
        Me.chkDOOOptOutName.Properties.Caption = "Do not display OWNER NAME"
        Me.chkDOOOptOutName.Size = New System.Drawing.Size(209, 19)
        Me.chkDOOOptOutName.TabIndex = 6
        Me.chkDOOOptOutName.Tag = "0"
        '
        'chkDOOEmail
        '
        Me.chkDOOEmail.Location = New System.Drawing.Point(10, 129)
        Me.chkDOOEmail.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDOOEmail.Name = "chkDOOEmail"
        Me.chkDOOEmail.Properties.Caption = "Do not display EMAIL ADDRESS"
        Me.chkDOOEmail.Size = New System.Drawing.Size(217, 19)
        Me.chkDOOEmail.TabIndex = 3
        Me.chkDOOEmail.Tag = "3"
        '
        'chkDOOPhone
        '
        Me.chkDOOPhone.Location = New System.Drawing.Point(10, 101)
        Me.chkDOOPhone.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDOOPhone.Name = "chkDOOPhone"
        Me.chkDOOPhone.Properties.Caption = "Do not display PHONE"
        Me.chkDOOPhone.Size = New System.Drawing.Size(164, 19)
        Me.chkDOOPhone.TabIndex = 2
        Me.chkDOOPhone.Tag = "2"
        '
        'chkDOOMailingAddress
        '
        Me.chkDOOMailingAddress.Location = New System.Drawing.Point(10, 73)
        Me.chkDOOMailingAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDOOMailingAddress.Name = "chkDOOMailingAddress"
        Me.chkDOOMailingAddress.Properties.Caption = "Do not display MAILING ADDRESS"
        Me.chkDOOMailingAddress.Size = New System.Drawing.Size(232, 19)
        Me.chkDOOMailingAddress.TabIndex = 1
        Me.chkDOOMailingAddress.Tag = "1"
        '
        'chkDOOUnitAddress
        '
        Me.chkDOOUnitAddress.Location = New System.Drawing.Point(10, 44)
        Me.chkDOOUnitAddress.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkDOOUnitAddress.Name = "chkDOOUnitAddress"
        Me.chkDOOUnitAddress.Properties.Caption = "Do not display UNIT ADDRESS"
        Me.chkDOOUnitAddress.Size = New System.Drawing.Size(209, 19)
        Me.chkDOOUnitAddress.TabIndex = 0
        Me.chkDOOUnitAddress.Tag = "0"
        '
        'rDOOCertainInfo
        '
        Me.rDOOCertainInfo.AutoSize = True
        Me.rDOOCertainInfo.Checked = True
        Me.rDOOCertainInfo.Location = New System.Drawing.Point(29, 80)
        Me.rDOOCertainInfo.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rDOOCertainInfo.Name = "rDOOCertainInfo"
        Me.rDOOCertainInfo.ReadOnly = False
        Me.rDOOCertainInfo.Size = New System.Drawing.Size(191, 17)
        Me.rDOOCertainInfo.TabIndex = 6
        Me.rDOOCertainInfo.TabStop = True
        Me.rDOOCertainInfo.Text = "Opt out of only certain information"
        Me.rDOOCertainInfo.UseVisualStyleBackColor = True
        '
        'rDOOEntirely
        '
        Me.rDOOEntirely.AutoSize = True
        Me.rDOOEntirely.Location = New System.Drawing.Point(29, 52)
        Me.rDOOEntirely.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.rDOOEntirely.Name = "rDOOEntirely"
        Me.rDOOEntirely.ReadOnly = False
        Me.rDOOEntirely.Size = New System.Drawing.Size(160, 17)
        Me.rDOOEntirely.TabIndex = 5
        Me.rDOOEntirely.Text = "Opt out of directory entirely"
        Me.rDOOEntirely.UseVisualStyleBackColor = True
        '
        'lblDirectoryOptOutSettings
        '
        Me.lblDirectoryOptOutSettings.Location = New System.Drawing.Point(7, 7)
        Me.lblDirectoryOptOutSettings.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblDirectoryOptOutSettings.Name = "lblDirectoryOptOutSettings"
        Me.lblDirectoryOptOutSettings.Size = New System.Drawing.Size(133, 13)
        Me.lblDirectoryOptOutSettings.TabIndex = 4
        Me.lblDirectoryOptOutSettings.Text = "Directory Opt-Out Settings:"
        '
        'pPictures
        '
        Me.pPictures.Controls.Add(Me.lblPicture2)
        Me.pPictures.Controls.Add(Me.lblPicture1)
        Me.pPictures.Controls.Add(Me.pb2)
        Me.pPictures.Controls.Add(Me.pb1)
        Me.pPictures.Name = "pPictures"
        Me.pPictures.Size = New System.Drawing.Size(994, 463)
        Me.pPictures.Text = "Pictures"
        '
        'lblPicture2
        '
        Me.lblPicture2.Location = New System.Drawing.Point(207, 6)
        Me.lblPicture2.Name = "lblPicture2"
        Me.lblPicture2.Size = New System.Drawing.Size(78, 13)
        Me.lblPicture2.TabIndex = 33
        Me.lblPicture2.Text = "Contact Picture:"
        Me.lblPicture2.Visible = False
        '
        'lblPicture1
        '
        Me.lblPicture1.Location = New System.Drawing.Point(6, 6)
        Me.lblPicture1.Name = "lblPicture1"
        Me.lblPicture1.Size = New System.Drawing.Size(78, 13)
        Me.lblPicture1.TabIndex = 31
        Me.lblPicture1.Text = "Contact Picture:"
        '
        'pb2
        '
        Me.pb2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pb2.ContextMenuStrip = Me.cmnuPhoto
        Me.pb2.Image = CType(resources.GetObject("pb2.Image"), System.Drawing.Image)
        Me.pb2.Location = New System.Drawing.Point(210, 22)
        Me.pb2.MaximumSize = New System.Drawing.Size(325, 325)
        Me.pb2.Name = "pb2"
        Me.pb2.Size = New System.Drawing.Size(107, 71)
        Me.pb2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb2.TabIndex = 32
        Me.pb2.TabStop = False
        Me.pb2.Visible = False
        '
        'cmnuPhoto
        '
        Me.cmnuPhoto.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuPhoto.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadToolStripMenuItem, Me.RemoveToolStripMenuItem})
        Me.cmnuPhoto.Name = "cmnuPhoto"
        Me.cmnuPhoto.Size = New System.Drawing.Size(118, 48)
        '
        'LoadToolStripMenuItem
        '
        Me.LoadToolStripMenuItem.Name = "LoadToolStripMenuItem"
        Me.LoadToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.LoadToolStripMenuItem.Text = "Load"
        '
        'RemoveToolStripMenuItem
        '
        Me.RemoveToolStripMenuItem.Name = "RemoveToolStripMenuItem"
        Me.RemoveToolStripMenuItem.Size = New System.Drawing.Size(117, 22)
        Me.RemoveToolStripMenuItem.Text = "Remove"
        '
        'pb1
        '
        Me.pb1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pb1.ContextMenuStrip = Me.cmnuPhoto
        Me.pb1.Image = CType(resources.GetObject("pb1.Image"), System.Drawing.Image)
        Me.pb1.Location = New System.Drawing.Point(9, 22)
        Me.pb1.MaximumSize = New System.Drawing.Size(325, 325)
        Me.pb1.Name = "pb1"
        Me.pb1.Size = New System.Drawing.Size(107, 71)
        Me.pb1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pb1.TabIndex = 30
        Me.pb1.TabStop = False
        '
        'pFamily
        '
        Me.pFamily.Controls.Add(Me.uFamily)
        Me.pFamily.Name = "pFamily"
        Me.pFamily.Size = New System.Drawing.Size(994, 463)
        Me.pFamily.Text = "Family"
        '
        'uFamily
        '
        Me.uFamily.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uFamily.Location = New System.Drawing.Point(0, 0)
        Me.uFamily.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.uFamily.Name = "uFamily"
        Me.uFamily.Size = New System.Drawing.Size(994, 463)
        Me.uFamily.TabIndex = 13
        '
        'pPets
        '
        Me.pPets.Controls.Add(Me.uPets)
        Me.pPets.Name = "pPets"
        Me.pPets.Size = New System.Drawing.Size(994, 463)
        Me.pPets.Text = "Pets"
        '
        'uPets
        '
        Me.uPets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uPets.Location = New System.Drawing.Point(0, 0)
        Me.uPets.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.uPets.Name = "uPets"
        Me.uPets.Size = New System.Drawing.Size(994, 463)
        Me.uPets.TabIndex = 0
        '
        'pSecurity
        '
        Me.pSecurity.Controls.Add(Me.llResetAccount1)
        Me.pSecurity.Controls.Add(Me.pnlLoginContact2)
        Me.pSecurity.Controls.Add(Me.txtLoginHistory1)
        Me.pSecurity.Controls.Add(Me.lblLoginContact1)
        Me.pSecurity.Controls.Add(Me.Panel1)
        Me.pSecurity.Controls.Add(Me.pnlSecondLogin)
        Me.pSecurity.Name = "pSecurity"
        Me.pSecurity.Size = New System.Drawing.Size(994, 463)
        Me.pSecurity.Text = "Security"
        '
        'llResetAccount1
        '
        Me.llResetAccount1.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llResetAccount1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llResetAccount1.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llResetAccount1.LinkColor = System.Drawing.Color.Empty
        Me.llResetAccount1.Location = New System.Drawing.Point(909, 6)
        Me.llResetAccount1.Name = "llResetAccount1"
        Me.llResetAccount1.Size = New System.Drawing.Size(66, 13)
        Me.llResetAccount1.TabIndex = 45
        Me.llResetAccount1.TabStop = True
        Me.llResetAccount1.Text = "reset account"
        Me.llResetAccount1.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'pnlLoginContact2
        '
        Me.pnlLoginContact2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLoginContact2.Controls.Add(Me.llResetAccount2)
        Me.pnlLoginContact2.Controls.Add(Me.txtLoginHistory2)
        Me.pnlLoginContact2.Controls.Add(Me.lblLoginContact2)
        Me.pnlLoginContact2.Location = New System.Drawing.Point(3, 117)
        Me.pnlLoginContact2.Name = "pnlLoginContact2"
        Me.pnlLoginContact2.Size = New System.Drawing.Size(988, 107)
        Me.pnlLoginContact2.TabIndex = 41
        '
        'llResetAccount2
        '
        Me.llResetAccount2.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llResetAccount2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llResetAccount2.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llResetAccount2.LinkColor = System.Drawing.Color.Empty
        Me.llResetAccount2.Location = New System.Drawing.Point(906, 4)
        Me.llResetAccount2.Name = "llResetAccount2"
        Me.llResetAccount2.Size = New System.Drawing.Size(66, 13)
        Me.llResetAccount2.TabIndex = 37
        Me.llResetAccount2.TabStop = True
        Me.llResetAccount2.Text = "reset account"
        Me.llResetAccount2.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'txtLoginHistory2
        '
        Me.txtLoginHistory2.AcceptsReturn = True
        Me.txtLoginHistory2.AcceptsTab = False
        Me.txtLoginHistory2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLoginHistory2.Location = New System.Drawing.Point(6, 22)
        Me.txtLoginHistory2.MultiLine = True
        Me.txtLoginHistory2.Name = "txtLoginHistory2"
        Me.txtLoginHistory2.Properties.ReadOnly = True
        Me.txtLoginHistory2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLoginHistory2.Size = New System.Drawing.Size(976, 76)
        Me.txtLoginHistory2.TabIndex = 22
        Me.txtLoginHistory2.TabStop = False
        Me.txtLoginHistory2.WordWrap = False
        '
        'lblLoginContact2
        '
        Me.lblLoginContact2.Location = New System.Drawing.Point(3, 4)
        Me.lblLoginContact2.Name = "lblLoginContact2"
        Me.lblLoginContact2.Size = New System.Drawing.Size(127, 13)
        Me.lblLoginContact2.TabIndex = 21
        Me.lblLoginContact2.Text = "Login History ([contact2]):"
        '
        'txtLoginHistory1
        '
        Me.txtLoginHistory1.AcceptsReturn = True
        Me.txtLoginHistory1.AcceptsTab = False
        Me.txtLoginHistory1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLoginHistory1.Location = New System.Drawing.Point(9, 24)
        Me.txtLoginHistory1.MultiLine = True
        Me.txtLoginHistory1.Name = "txtLoginHistory1"
        Me.txtLoginHistory1.Properties.ReadOnly = True
        Me.txtLoginHistory1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLoginHistory1.Size = New System.Drawing.Size(976, 76)
        Me.txtLoginHistory1.TabIndex = 40
        Me.txtLoginHistory1.TabStop = False
        Me.txtLoginHistory1.WordWrap = False
        '
        'lblLoginContact1
        '
        Me.lblLoginContact1.Location = New System.Drawing.Point(6, 6)
        Me.lblLoginContact1.Name = "lblLoginContact1"
        Me.lblLoginContact1.Size = New System.Drawing.Size(127, 13)
        Me.lblLoginContact1.TabIndex = 39
        Me.lblLoginContact1.Text = "Login History ([contact1]):"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.chkOwnerAllowLogIn)
        Me.Panel1.Controls.Add(Me.Label30)
        Me.Panel1.Controls.Add(Me.btnGenUIDPWD1)
        Me.Panel1.Controls.Add(Me.txtOwnerUserID)
        Me.Panel1.Controls.Add(Me.pbPWD1)
        Me.Panel1.Controls.Add(Me.Label31)
        Me.Panel1.Controls.Add(Me.txtOwnerPassword)
        Me.Panel1.Location = New System.Drawing.Point(116, 264)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(314, 85)
        Me.Panel1.TabIndex = 38
        Me.Panel1.Visible = False
        '
        'chkOwnerAllowLogIn
        '
        Me.chkOwnerAllowLogIn.Location = New System.Drawing.Point(3, 3)
        Me.chkOwnerAllowLogIn.Name = "chkOwnerAllowLogIn"
        Me.chkOwnerAllowLogIn.Properties.Caption = "Allow this contact to log in"
        Me.chkOwnerAllowLogIn.Size = New System.Drawing.Size(165, 19)
        Me.chkOwnerAllowLogIn.TabIndex = 4
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(10, 30)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(40, 13)
        Me.Label30.TabIndex = 0
        Me.Label30.Text = "User ID:"
        '
        'btnGenUIDPWD1
        '
        Me.btnGenUIDPWD1.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.btnGenUIDPWD1.Appearance.Options.UseFont = True
        Me.btnGenUIDPWD1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenUIDPWD1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenUIDPWD1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenUIDPWD1.ImageKey = ""
        Me.btnGenUIDPWD1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnGenUIDPWD1.Location = New System.Drawing.Point(245, 54)
        Me.btnGenUIDPWD1.Name = "btnGenUIDPWD1"
        Me.btnGenUIDPWD1.Size = New System.Drawing.Size(57, 20)
        Me.btnGenUIDPWD1.TabIndex = 12
        Me.btnGenUIDPWD1.Text = "GENERATE"
        Me.btnGenUIDPWD1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenUIDPWD1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenUIDPWD1.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnGenUIDPWD1.UseVisualStyleBackColor = False
        '
        'txtOwnerUserID
        '
        Me.txtOwnerUserID.Location = New System.Drawing.Point(72, 27)
        Me.txtOwnerUserID.Name = "txtOwnerUserID"
        Me.txtOwnerUserID.Size = New System.Drawing.Size(145, 20)
        Me.txtOwnerUserID.TabIndex = 1
        '
        'pbPWD1
        '
        Me.pbPWD1.Image = CType(resources.GetObject("pbPWD1.Image"), System.Drawing.Image)
        Me.pbPWD1.Location = New System.Drawing.Point(223, 56)
        Me.pbPWD1.Name = "pbPWD1"
        Me.pbPWD1.Size = New System.Drawing.Size(16, 16)
        Me.pbPWD1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbPWD1.TabIndex = 11
        Me.pbPWD1.TabStop = False
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(10, 56)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(50, 13)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "Password:"
        '
        'txtOwnerPassword
        '
        Me.txtOwnerPassword.Location = New System.Drawing.Point(72, 53)
        Me.txtOwnerPassword.Name = "txtOwnerPassword"
        Me.txtOwnerPassword.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOwnerPassword.Properties.Appearance.Options.UseFont = True
        Me.txtOwnerPassword.Properties.UseSystemPasswordChar = True
        Me.txtOwnerPassword.Size = New System.Drawing.Size(145, 22)
        Me.txtOwnerPassword.TabIndex = 3
        '
        'pnlSecondLogin
        '
        Me.pnlSecondLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlSecondLogin.BackColor = System.Drawing.Color.Transparent
        Me.pnlSecondLogin.Controls.Add(Me.btnGenUIDPWD2)
        Me.pnlSecondLogin.Controls.Add(Me.pbPWD2)
        Me.pnlSecondLogin.Controls.Add(Me.chkAllowSecondLogin)
        Me.pnlSecondLogin.Controls.Add(Me.txtPassword2)
        Me.pnlSecondLogin.Controls.Add(Me.Label33)
        Me.pnlSecondLogin.Controls.Add(Me.txtUserID2)
        Me.pnlSecondLogin.Controls.Add(Me.Label34)
        Me.pnlSecondLogin.Location = New System.Drawing.Point(116, 349)
        Me.pnlSecondLogin.Name = "pnlSecondLogin"
        Me.pnlSecondLogin.Size = New System.Drawing.Size(314, 85)
        Me.pnlSecondLogin.TabIndex = 37
        Me.pnlSecondLogin.Visible = False
        '
        'btnGenUIDPWD2
        '
        Me.btnGenUIDPWD2.Appearance.Font = New System.Drawing.Font("Segoe UI", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        Me.btnGenUIDPWD2.Appearance.Options.UseFont = True
        Me.btnGenUIDPWD2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenUIDPWD2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenUIDPWD2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenUIDPWD2.ImageKey = ""
        Me.btnGenUIDPWD2.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnGenUIDPWD2.Location = New System.Drawing.Point(245, 55)
        Me.btnGenUIDPWD2.Name = "btnGenUIDPWD2"
        Me.btnGenUIDPWD2.Size = New System.Drawing.Size(57, 20)
        Me.btnGenUIDPWD2.TabIndex = 13
        Me.btnGenUIDPWD2.Text = "GENERATE"
        Me.btnGenUIDPWD2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenUIDPWD2.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenUIDPWD2.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnGenUIDPWD2.UseVisualStyleBackColor = False
        '
        'pbPWD2
        '
        Me.pbPWD2.Image = CType(resources.GetObject("pbPWD2.Image"), System.Drawing.Image)
        Me.pbPWD2.Location = New System.Drawing.Point(223, 57)
        Me.pbPWD2.Name = "pbPWD2"
        Me.pbPWD2.Size = New System.Drawing.Size(16, 16)
        Me.pbPWD2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbPWD2.TabIndex = 12
        Me.pbPWD2.TabStop = False
        '
        'chkAllowSecondLogin
        '
        Me.chkAllowSecondLogin.Location = New System.Drawing.Point(3, 3)
        Me.chkAllowSecondLogin.Name = "chkAllowSecondLogin"
        Me.chkAllowSecondLogin.Properties.Caption = "Create separate login for second contact"
        Me.chkAllowSecondLogin.Size = New System.Drawing.Size(235, 19)
        Me.chkAllowSecondLogin.TabIndex = 9
        '
        'txtPassword2
        '
        Me.txtPassword2.Location = New System.Drawing.Point(72, 53)
        Me.txtPassword2.Name = "txtPassword2"
        Me.txtPassword2.Properties.Appearance.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword2.Properties.Appearance.Options.UseFont = True
        Me.txtPassword2.Properties.UseSystemPasswordChar = True
        Me.txtPassword2.Size = New System.Drawing.Size(145, 22)
        Me.txtPassword2.TabIndex = 8
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(10, 56)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(50, 13)
        Me.Label33.TabIndex = 7
        Me.Label33.Text = "Password:"
        '
        'txtUserID2
        '
        Me.txtUserID2.Location = New System.Drawing.Point(72, 27)
        Me.txtUserID2.Name = "txtUserID2"
        Me.txtUserID2.Size = New System.Drawing.Size(145, 20)
        Me.txtUserID2.TabIndex = 6
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(10, 30)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(40, 13)
        Me.Label34.TabIndex = 5
        Me.Label34.Text = "User ID:"
        '
        'pOtherInfo
        '
        Me.pOtherInfo.Controls.Add(Me.lblContactID)
        Me.pOtherInfo.Controls.Add(Me.Label40)
        Me.pOtherInfo.Controls.Add(Me.GroupBox1)
        Me.pOtherInfo.Controls.Add(Me.grpRenter)
        Me.pOtherInfo.Controls.Add(Me.chkOptOut)
        Me.pOtherInfo.Controls.Add(Me.Label39)
        Me.pOtherInfo.Name = "pOtherInfo"
        Me.pOtherInfo.Size = New System.Drawing.Size(994, 463)
        Me.pOtherInfo.Text = "Other Info"
        '
        'lblContactID
        '
        Me.lblContactID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblContactID.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblContactID.Appearance.Options.UseBackColor = True
        Me.lblContactID.Location = New System.Drawing.Point(5, 441)
        Me.lblContactID.Name = "lblContactID"
        Me.lblContactID.Size = New System.Drawing.Size(53, 13)
        Me.lblContactID.TabIndex = 21
        Me.lblContactID.Text = "ContactID:"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(83, 304)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(114, 13)
        Me.Label40.TabIndex = 20
        Me.Label40.Text = "*California Legal Option"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.lblDOB1)
        Me.GroupBox1.Controls.Add(Me.dtpDOB2)
        Me.GroupBox1.Controls.Add(Me.dtpDOB1)
        Me.GroupBox1.Controls.Add(Me.lblDOB2)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(174, 125)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Date of Birth"
        '
        'lblDOB1
        '
        Me.lblDOB1.Location = New System.Drawing.Point(15, 22)
        Me.lblDOB1.Name = "lblDOB1"
        Me.lblDOB1.Size = New System.Drawing.Size(65, 13)
        Me.lblDOB1.TabIndex = 0
        Me.lblDOB1.Text = "Date of Birth:"
        '
        'dtpDOB2
        '
        Me.dtpDOB2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpDOB2.Checked = False
        Me.dtpDOB2.CustomFormat = "d"
        Me.dtpDOB2.DisplayWhenDisabled = False
        Me.dtpDOB2.EditValue = New Date(2022, 9, 26, 0, 0, 0, 0)
        Me.dtpDOB2.Format = Nothing
        Me.dtpDOB2.Location = New System.Drawing.Point(18, 87)
        Me.dtpDOB2.Name = "dtpDOB2"
        Me.dtpDOB2.OverrideParentEnabledCheck = False
        Me.dtpDOB2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, EditorButtonImageOptions5, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject13, SerializableAppearanceObject14, SerializableAppearanceObject15, SerializableAppearanceObject16, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.dtpDOB2.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpDOB2.Properties.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpDOB2.Properties.NullText = " "
        Me.dtpDOB2.ShowCheckBox = True
        Me.dtpDOB2.Size = New System.Drawing.Size(115, 20)
        Me.dtpDOB2.TabIndex = 3
        Me.dtpDOB2.Value = New Date(2022, 9, 26, 0, 0, 0, 0)
        '
        'dtpDOB1
        '
        Me.dtpDOB1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpDOB1.Checked = False
        Me.dtpDOB1.CustomFormat = "d"
        Me.dtpDOB1.DisplayWhenDisabled = False
        Me.dtpDOB1.EditValue = New Date(2022, 9, 26, 0, 0, 0, 0)
        Me.dtpDOB1.Format = Nothing
        Me.dtpDOB1.Location = New System.Drawing.Point(18, 38)
        Me.dtpDOB1.Name = "dtpDOB1"
        Me.dtpDOB1.OverrideParentEnabledCheck = False
        Me.dtpDOB1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, EditorButtonImageOptions6, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject17, SerializableAppearanceObject18, SerializableAppearanceObject19, SerializableAppearanceObject20, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.dtpDOB1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpDOB1.Properties.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpDOB1.Properties.NullText = " "
        Me.dtpDOB1.ShowCheckBox = True
        Me.dtpDOB1.Size = New System.Drawing.Size(115, 20)
        Me.dtpDOB1.TabIndex = 1
        Me.dtpDOB1.Value = New Date(2022, 9, 26, 0, 0, 0, 0)
        '
        'lblDOB2
        '
        Me.lblDOB2.Location = New System.Drawing.Point(15, 71)
        Me.lblDOB2.Name = "lblDOB2"
        Me.lblDOB2.Size = New System.Drawing.Size(65, 13)
        Me.lblDOB2.TabIndex = 2
        Me.lblDOB2.Text = "Date of Birth:"
        '
        'grpRenter
        '
        Me.grpRenter.Controls.Add(Me.pnlRenter)
        Me.grpRenter.Controls.Add(Me.chkRenter)
        Me.grpRenter.Enabled = False
        Me.grpRenter.Location = New System.Drawing.Point(8, 163)
        Me.grpRenter.Name = "grpRenter"
        Me.grpRenter.Size = New System.Drawing.Size(234, 122)
        Me.grpRenter.TabIndex = 17
        Me.grpRenter.TabStop = False
        Me.grpRenter.Text = "Rental Info"
        '
        'pnlRenter
        '
        Me.pnlRenter.Controls.Add(Me.Label32)
        Me.pnlRenter.Controls.Add(Me.dtpRentalEnd)
        Me.pnlRenter.Controls.Add(Me.dtpRentalStart)
        Me.pnlRenter.Controls.Add(Me.Label35)
        Me.pnlRenter.Enabled = False
        Me.pnlRenter.Location = New System.Drawing.Point(15, 41)
        Me.pnlRenter.Name = "pnlRenter"
        Me.pnlRenter.Size = New System.Drawing.Size(213, 75)
        Me.pnlRenter.TabIndex = 8
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(15, 14)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(54, 13)
        Me.Label32.TabIndex = 4
        Me.Label32.Text = "Start Date:"
        '
        'dtpRentalEnd
        '
        Me.dtpRentalEnd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpRentalEnd.Checked = False
        Me.dtpRentalEnd.CustomFormat = "d"
        Me.dtpRentalEnd.DisplayWhenDisabled = False
        Me.dtpRentalEnd.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpRentalEnd.Format = Nothing
        Me.dtpRentalEnd.Location = New System.Drawing.Point(82, 41)
        Me.dtpRentalEnd.Name = "dtpRentalEnd"
        Me.dtpRentalEnd.OverrideParentEnabledCheck = False
        Me.dtpRentalEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, EditorButtonImageOptions7, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject21, SerializableAppearanceObject22, SerializableAppearanceObject23, SerializableAppearanceObject24, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.dtpRentalEnd.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpRentalEnd.Properties.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpRentalEnd.Properties.NullText = " "
        Me.dtpRentalEnd.ShowCheckBox = True
        Me.dtpRentalEnd.Size = New System.Drawing.Size(119, 20)
        Me.dtpRentalEnd.TabIndex = 7
        Me.dtpRentalEnd.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'dtpRentalStart
        '
        Me.dtpRentalStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpRentalStart.Checked = False
        Me.dtpRentalStart.CustomFormat = "d"
        Me.dtpRentalStart.DisplayWhenDisabled = False
        Me.dtpRentalStart.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpRentalStart.Format = Nothing
        Me.dtpRentalStart.Location = New System.Drawing.Point(82, 10)
        Me.dtpRentalStart.Name = "dtpRentalStart"
        Me.dtpRentalStart.OverrideParentEnabledCheck = False
        Me.dtpRentalStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpRentalStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpRentalStart.Properties.MinValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpRentalStart.Properties.NullText = " "
        Me.dtpRentalStart.ShowCheckBox = False
        Me.dtpRentalStart.Size = New System.Drawing.Size(119, 20)
        Me.dtpRentalStart.TabIndex = 5
        Me.dtpRentalStart.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(19, 45)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(48, 13)
        Me.Label35.TabIndex = 6
        Me.Label35.Text = "End Date:"
        '
        'chkRenter
        '
        Me.chkRenter.Location = New System.Drawing.Point(18, 22)
        Me.chkRenter.Name = "chkRenter"
        Me.chkRenter.Properties.Caption = "This Contact is a Renter"
        Me.chkRenter.Size = New System.Drawing.Size(146, 19)
        Me.chkRenter.TabIndex = 0
        '
        'chkOptOut
        '
        Me.chkOptOut.Location = New System.Drawing.Point(8, 301)
        Me.chkOptOut.Name = "chkOptOut"
        Me.chkOptOut.Properties.Caption = "Opt Out"
        Me.chkOptOut.Size = New System.Drawing.Size(69, 19)
        Me.chkOptOut.TabIndex = 18
        '
        'Label39
        '
        Me.Label39.Appearance.Options.UseTextOptions = True
        Me.Label39.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.Label39.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.Label39.Location = New System.Drawing.Point(20, 323)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(459, 50)
        Me.Label39.TabIndex = 19
        Me.Label39.Text = resources.GetString("Label39.Text")
        '
        'XtraTabPage12
        '
        Me.XtraTabPage12.Controls.Add(Me.pnlCFBack)
        Me.XtraTabPage12.Name = "XtraTabPage12"
        Me.XtraTabPage12.Size = New System.Drawing.Size(994, 463)
        Me.XtraTabPage12.Text = "Custom Fields"
        '
        'pnlCFBack
        '
        Me.pnlCFBack.Controls.Add(Me.pnlCFData)
        Me.pnlCFBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCFBack.Location = New System.Drawing.Point(0, 0)
        Me.pnlCFBack.Name = "pnlCFBack"
        Me.pnlCFBack.Size = New System.Drawing.Size(994, 463)
        Me.pnlCFBack.TabIndex = 2
        '
        'pnlCFData
        '
        Me.pnlCFData.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlCFData.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCFData.Location = New System.Drawing.Point(0, 0)
        Me.pnlCFData.Name = "pnlCFData"
        Me.pnlCFData.Size = New System.Drawing.Size(994, 100)
        Me.pnlCFData.TabIndex = 0
        '
        'pAPIChangeLog
        '
        Me.pAPIChangeLog.Controls.Add(Me.uAPIChangeLog)
        Me.pAPIChangeLog.Name = "pAPIChangeLog"
        Me.pAPIChangeLog.Size = New System.Drawing.Size(994, 463)
        Me.pAPIChangeLog.Text = "API Change Log"
        '
        'uAPIChangeLog
        '
        Me.uAPIChangeLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uAPIChangeLog.Location = New System.Drawing.Point(0, 0)
        Me.uAPIChangeLog.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.uAPIChangeLog.Name = "uAPIChangeLog"
        Me.uAPIChangeLog.Size = New System.Drawing.Size(994, 463)
        Me.uAPIChangeLog.TabIndex = 0
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "EnvelopeHS.png")
        '
        'imgNoPicture
        '
        Me.imgNoPicture.ImageStream = CType(resources.GetObject("imgNoPicture.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgNoPicture.TransparentColor = System.Drawing.Color.Transparent
        Me.imgNoPicture.Images.SetKeyName(0, "ImageNotFound.gif")
        '
        'ofdSig
        '
        Me.ofdSig.Filter = "Image files (.gif, .jpg, .bmp)|*.gif;*.jpg;*.bmp"
        Me.ofdSig.Title = "Select Signature File"
        '
        'ucDXContact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tabMain)
        Me.Name = "ucDXContact"
        Me.Size = New System.Drawing.Size(1000, 491)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.pNames.ResumeLayout(False)
        Me.pNames.PerformLayout()
        Me.pnlDisplayName.ResumeLayout(False)
        Me.pnlDisplayName.PerformLayout()
        CType(Me.cmbPreferredLanguage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.txtOther.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNameOptions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbNameOptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDisplayName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOwnerOccupants.ResumeLayout(False)
        Me.pnlOwnerOccupants.PerformLayout()
        CType(Me.txt3rdPartyCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk3rdParty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrimaryOccupant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrimaryOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOccupant.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEntity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPerson.ResumeLayout(False)
        Me.pnlPerson.PerformLayout()
        CType(Me.txtLastName2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMI1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMI2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbiSuffix2nd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbiSuffix2nd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbiSuffix1st.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbiSuffix1st, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTitle2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTitle2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTitle1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTitle1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPrimaryRenter.ResumeLayout(False)
        CType(Me.chkPrimaryRenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pMailingAddress.ResumeLayout(False)
        Me.pMailingAddress.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.pbHelpAlternateAddresses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSameAsUnit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInCareOf.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnitNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pPhoneNumbers.ResumeLayout(False)
        Me.pEmail.ResumeLayout(False)
        Me.pMailMatrix.ResumeLayout(False)
        Me.pMailMatrix.PerformLayout()
        CType(Me.gcMailMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMailMatrix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pDirectory.ResumeLayout(False)
        Me.pDirectory.PerformLayout()
        Me.pnlOptOut.ResumeLayout(False)
        CType(Me.chkDOOOptOutName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDOOEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDOOPhone.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDOOMailingAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDOOUnitAddress.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pPictures.ResumeLayout(False)
        Me.pPictures.PerformLayout()
        CType(Me.pb2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuPhoto.ResumeLayout(False)
        CType(Me.pb1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pFamily.ResumeLayout(False)
        Me.pPets.ResumeLayout(False)
        Me.pSecurity.ResumeLayout(False)
        Me.pSecurity.PerformLayout()
        Me.pnlLoginContact2.ResumeLayout(False)
        Me.pnlLoginContact2.PerformLayout()
        CType(Me.txtLoginHistory2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLoginHistory1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkOwnerAllowLogIn.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenUIDPWD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOwnerUserID.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPWD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOwnerPassword.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSecondLogin.ResumeLayout(False)
        Me.pnlSecondLogin.PerformLayout()
        CType(Me.btnGenUIDPWD2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPWD2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowSecondLogin.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPassword2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserID2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pOtherInfo.ResumeLayout(False)
        Me.pOtherInfo.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dtpDOB2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDOB2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDOB2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDOB1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDOB1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDOB1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpRenter.ResumeLayout(False)
        Me.pnlRenter.ResumeLayout(False)
        Me.pnlRenter.PerformLayout()
        CType(Me.dtpRentalEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpRentalEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpRentalEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpRentalStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpRentalStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpRentalStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOptOut.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage12.ResumeLayout(False)
        Me.pnlCFBack.ResumeLayout(False)
        CType(Me.pnlCFData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pAPIChangeLog.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
