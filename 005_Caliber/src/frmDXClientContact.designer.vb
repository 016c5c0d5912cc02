Partial Class frmDXClientContact
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXClientContact))
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.chkSendLetters = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSync = New DevExpress.XtraEditors.CheckEdit()
        Me.pnlPerson = New DevExpress.XtraEditors.PanelControl()
        Me.Label5 = New DevExpress.XtraEditors.LabelControl()
        Me.lstPerson = New ControlsLib.TGListBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rOther = New System.Windows.Forms.RadioButton()
        Me.rVendor = New System.Windows.Forms.RadioButton()
        Me.rOccupant = New System.Windows.Forms.RadioButton()
        Me.rOwner = New System.Windows.Forms.RadioButton()
        Me.txtCompany = New DevExpress.XtraEditors.TextEdit()
        Me.lblCompany = New DevExpress.XtraEditors.LabelControl()
        Me.lblName = New DevExpress.XtraEditors.LabelControl()
        Me.cboNames = New ControlsLib.BMComboBox()
        Me.cboCompanies = New SharedObjects.kwCombobox()
        Me.txtName = New DevExpress.XtraEditors.TextEdit()
        Me.pbView = New DevExpress.XtraEditors.PictureEdit()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.tabMain = New DevExpress.XtraBars.Ribbon.BackstageViewControl()
        Me.BackstageViewClientControl1 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.PanelControl4 = New DevExpress.XtraEditors.PanelControl()
        Me.uEmail = New Caliber.ucDXEmail()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.uPhone = New Caliber.ucDXPhone()
        Me.Label14 = New DevExpress.XtraEditors.LabelControl()
        Me.txtUnitNumber = New DevExpress.XtraEditors.TextEdit()
        Me.txtCountry = New DevExpress.XtraEditors.TextEdit()
        Me.txtZip = New DevExpress.XtraEditors.TextEdit()
        Me.Label26 = New DevExpress.XtraEditors.LabelControl()
        Me.txtState = New DevExpress.XtraEditors.TextEdit()
        Me.Label25 = New DevExpress.XtraEditors.LabelControl()
        Me.Label21 = New DevExpress.XtraEditors.LabelControl()
        Me.txtCity = New DevExpress.XtraEditors.TextEdit()
        Me.Label22 = New DevExpress.XtraEditors.LabelControl()
        Me.Label24 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAddress1 = New DevExpress.XtraEditors.TextEdit()
        Me.Label23 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAddress2 = New DevExpress.XtraEditors.TextEdit()
        Me.BackstageViewClientControl2 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.pnlMembership = New DevExpress.XtraEditors.PanelControl()
        Me.Label11 = New DevExpress.XtraEditors.LabelControl()
        Me.txtTitle = New DevExpress.XtraEditors.TextEdit()
        Me.dtEnd = New ControlsLib.BMDatePicker()
        Me.Label13 = New DevExpress.XtraEditors.LabelControl()
        Me.dtStart = New ControlsLib.BMDatePicker()
        Me.Label12 = New DevExpress.XtraEditors.LabelControl()
        Me.Label6 = New DevExpress.XtraEditors.LabelControl()
        Me.clstGroups = New ControlsLib.TGCheckedListBox()
        Me.BackstageViewClientControl3 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.llResetAccount = New System.Windows.Forms.LinkLabel()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.lblAccountNumber = New DevExpress.XtraEditors.LabelControl()
        Me.Label3 = New DevExpress.XtraEditors.LabelControl()
        Me.rgCredentials = New DevExpress.XtraEditors.RadioGroup()
        Me.chkAuthorizedInvoiceApprover = New DevExpress.XtraEditors.CheckEdit()
        Me.chkDefaultSigner = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAuthorizedSigner = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllowWebAccess = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllowMobileAccess = New DevExpress.XtraEditors.CheckEdit()
        Me.chkAllowDesktopAccess = New DevExpress.XtraEditors.CheckEdit()
        Me.BackstageViewClientControl4 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.btnDeleteSig = New DevExpress.XtraEditors.PictureEdit()
        Me.btnDeletePhoto = New DevExpress.XtraEditors.PictureEdit()
        Me.btnResizeSig = New DevExpress.XtraEditors.PictureEdit()
        Me.btnLoadPhoto = New DevExpress.XtraEditors.PictureEdit()
        Me.btnLoadSig = New DevExpress.XtraEditors.PictureEdit()
        Me.pnlPhoto = New DevExpress.XtraEditors.PanelControl()
        Me.pbPhoto = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New DevExpress.XtraEditors.PanelControl()
        Me.pbSig = New System.Windows.Forms.PictureBox()
        Me.Label15 = New DevExpress.XtraEditors.LabelControl()
        Me.Label49 = New DevExpress.XtraEditors.LabelControl()
        Me.BackstageViewClientControl5 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.uNotes = New Notes.ucNotes()
        Me.BackstageViewClientControl6 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.uDocs = New CaliberDocuments.ucDXDocuments()
        Me.BackstageViewClientControl7 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.uAPIChangeLog = New Caliber.ucDXAPIChangeLog()
        Me.tbContactInfo = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbMembership = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbPermissions = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbSignaturePhoto = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbNotes = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbDocuments = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbAPIChangeLog = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.ofdSig = New System.Windows.Forms.OpenFileDialog()
        Me.imageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.chkSendLetters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSync.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPerson, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPerson.SuspendLayout()
        CType(Me.lstPerson, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.txtCompany.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNames, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboNames.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCompanies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCompanies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbView.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.BackstageViewClientControl1.SuspendLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl4.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.txtUnitNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackstageViewClientControl2.SuspendLayout()
        CType(Me.pnlMembership, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMembership.SuspendLayout()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackstageViewClientControl3.SuspendLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rgCredentials.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAuthorizedInvoiceApprover.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultSigner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAuthorizedSigner.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowWebAccess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowMobileAccess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowDesktopAccess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackstageViewClientControl4.SuspendLayout()
        CType(Me.btnDeleteSig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDeletePhoto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnResizeSig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLoadPhoto.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLoadSig.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPhoto.SuspendLayout()
        CType(Me.pbPhoto, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.pbSig, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackstageViewClientControl5.SuspendLayout()
        Me.BackstageViewClientControl6.SuspendLayout()
        Me.BackstageViewClientControl7.SuspendLayout()
        CType(Me.imageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.chkSendLetters)
        Me.PanelControl1.Controls.Add(Me.chkSync)
        Me.PanelControl1.Controls.Add(Me.pnlPerson)
        Me.PanelControl1.Controls.Add(Me.GroupBox1)
        Me.PanelControl1.Controls.Add(Me.txtCompany)
        Me.PanelControl1.Controls.Add(Me.lblCompany)
        Me.PanelControl1.Controls.Add(Me.lblName)
        Me.PanelControl1.Controls.Add(Me.cboNames)
        Me.PanelControl1.Controls.Add(Me.cboCompanies)
        Me.PanelControl1.Controls.Add(Me.txtName)
        Me.PanelControl1.Controls.Add(Me.pbView)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(798, 122)
        Me.PanelControl1.TabIndex = 0
        '
        'chkSendLetters
        '
        Me.chkSendLetters.Location = New System.Drawing.Point(415, 97)
        Me.chkSendLetters.Name = "chkSendLetters"
        Me.chkSendLetters.Properties.Caption = "Send Copy of Violation Letters"
        Me.chkSendLetters.Size = New System.Drawing.Size(182, 19)
        Me.chkSendLetters.TabIndex = 136
        Me.chkSendLetters.Visible = False
        '
        'chkSync
        '
        Me.chkSync.Location = New System.Drawing.Point(128, 97)
        Me.chkSync.Name = "chkSync"
        Me.chkSync.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSync.Properties.Appearance.Options.UseBackColor = True
        Me.chkSync.Properties.Caption = "Keep changes in sync with main contact record"
        Me.chkSync.Size = New System.Drawing.Size(266, 19)
        Me.chkSync.TabIndex = 142
        '
        'pnlPerson
        '
        Me.pnlPerson.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPerson.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlPerson.Appearance.Options.UseBackColor = True
        Me.pnlPerson.Controls.Add(Me.Label5)
        Me.pnlPerson.Controls.Add(Me.lstPerson)
        Me.pnlPerson.Location = New System.Drawing.Point(604, 4)
        Me.pnlPerson.Name = "pnlPerson"
        Me.pnlPerson.Size = New System.Drawing.Size(179, 64)
        Me.pnlPerson.TabIndex = 140
        Me.pnlPerson.Visible = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Specific Person:"
        '
        'lstPerson
        '
        Me.lstPerson.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstPerson.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPerson.FormattingEnabled = False
        Me.lstPerson.Location = New System.Drawing.Point(0, 17)
        Me.lstPerson.Name = "lstPerson"
        Me.lstPerson.Size = New System.Drawing.Size(179, 45)
        Me.lstPerson.Sorted = False
        Me.lstPerson.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.rOther)
        Me.GroupBox1.Controls.Add(Me.rVendor)
        Me.GroupBox1.Controls.Add(Me.rOccupant)
        Me.GroupBox1.Controls.Add(Me.rOwner)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(104, 96)
        Me.GroupBox1.TabIndex = 137
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Type of Contact"
        '
        'rOther
        '
        Me.rOther.AutoSize = True
        Me.rOther.Location = New System.Drawing.Point(13, 70)
        Me.rOther.Name = "rOther"
        Me.rOther.Size = New System.Drawing.Size(53, 17)
        Me.rOther.TabIndex = 3
        Me.rOther.Text = "Other"
        Me.rOther.UseVisualStyleBackColor = False
        '
        'rVendor
        '
        Me.rVendor.AutoSize = True
        Me.rVendor.Location = New System.Drawing.Point(13, 53)
        Me.rVendor.Name = "rVendor"
        Me.rVendor.Size = New System.Drawing.Size(59, 17)
        Me.rVendor.TabIndex = 2
        Me.rVendor.Text = "Vendor"
        Me.rVendor.UseVisualStyleBackColor = False
        '
        'rOccupant
        '
        Me.rOccupant.AutoSize = True
        Me.rOccupant.Location = New System.Drawing.Point(13, 36)
        Me.rOccupant.Name = "rOccupant"
        Me.rOccupant.Size = New System.Drawing.Size(71, 17)
        Me.rOccupant.TabIndex = 1
        Me.rOccupant.Text = "Occupant"
        Me.rOccupant.UseVisualStyleBackColor = False
        '
        'rOwner
        '
        Me.rOwner.AutoSize = True
        Me.rOwner.Location = New System.Drawing.Point(13, 19)
        Me.rOwner.Name = "rOwner"
        Me.rOwner.Size = New System.Drawing.Size(57, 17)
        Me.rOwner.TabIndex = 0
        Me.rOwner.Text = "Owner"
        Me.rOwner.UseVisualStyleBackColor = False
        '
        'txtCompany
        '
        Me.txtCompany.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCompany.Location = New System.Drawing.Point(128, 66)
        Me.txtCompany.Name = "txtCompany"
        Me.txtCompany.Properties.MaxLength = 200
        Me.txtCompany.Size = New System.Drawing.Size(457, 20)
        Me.txtCompany.TabIndex = 135
        '
        'lblCompany
        '
        Me.lblCompany.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblCompany.Appearance.Options.UseBackColor = True
        Me.lblCompany.Location = New System.Drawing.Point(128, 50)
        Me.lblCompany.Name = "lblCompany"
        Me.lblCompany.Size = New System.Drawing.Size(49, 13)
        Me.lblCompany.TabIndex = 134
        Me.lblCompany.Text = "Company:"
        '
        'lblName
        '
        Me.lblName.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Appearance.Options.UseBackColor = True
        Me.lblName.Location = New System.Drawing.Point(128, 6)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(66, 13)
        Me.lblName.TabIndex = 132
        Me.lblName.Text = "Owner Name:"
        '
        'cboNames
        '
        Me.cboNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboNames.AutoCompleteCustomSource = CType(resources.GetObject("cboNames.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboNames.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboNames.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboNames.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboNames.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboNames.DropDownWidth = 0
        Me.cboNames.DroppedDown = False
        Me.cboNames.FormattingEnabled = False
        Me.cboNames.Location = New System.Drawing.Point(128, 22)
        Me.cboNames.MaxDropDownItems = 7
        Me.cboNames.Name = "cboNames"
        Me.cboNames.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboNames.Size = New System.Drawing.Size(457, 20)
        Me.cboNames.Sorted = False
        Me.cboNames.TabIndex = 138
        '
        'cboCompanies
        '
        Me.cboCompanies.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboCompanies.AutoCompleteCustomSource = CType(resources.GetObject("cboCompanies.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboCompanies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboCompanies.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboCompanies.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCompanies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboCompanies.DropDownWidth = 0
        Me.cboCompanies.DroppedDown = False
        Me.cboCompanies.FormattingEnabled = False
        Me.cboCompanies.Location = New System.Drawing.Point(128, 66)
        Me.cboCompanies.MaxDropDownItems = 7
        Me.cboCompanies.MustMatch = True
        Me.cboCompanies.Name = "cboCompanies"
        Me.cboCompanies.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCompanies.Size = New System.Drawing.Size(457, 20)
        Me.cboCompanies.Sorted = False
        Me.cboCompanies.TabIndex = 139
        Me.cboCompanies.Visible = False
        '
        'txtName
        '
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.Location = New System.Drawing.Point(128, 22)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(457, 20)
        Me.txtName.TabIndex = 133
        Me.txtName.Visible = False
        '
        'pbView
        '
        Me.pbView.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbView.EditValue = CType(resources.GetObject("pbView.EditValue"), Object)
        Me.pbView.Location = New System.Drawing.Point(210, 3)
        Me.pbView.Name = "pbView"
        Me.pbView.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbView.Properties.Appearance.Options.UseBackColor = True
        Me.pbView.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbView.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbView.Size = New System.Drawing.Size(20, 20)
        Me.pbView.TabIndex = 143
        Me.pbView.ToolTip = "View Contact Record"
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.btnCancel)
        Me.PanelControl2.Controls.Add(Me.btnSave)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl2.Location = New System.Drawing.Point(0, 541)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(798, 38)
        Me.PanelControl2.TabIndex = 1
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(718, 7)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(637, 7)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        '
        'tabMain
        '
        Me.tabMain.ColorScheme = DevExpress.XtraBars.Ribbon.RibbonControlColorScheme.Default
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl1)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl2)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl3)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl4)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl5)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl6)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl7)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Items.Add(Me.tbContactInfo)
        Me.tabMain.Items.Add(Me.tbMembership)
        Me.tabMain.Items.Add(Me.tbPermissions)
        Me.tabMain.Items.Add(Me.tbSignaturePhoto)
        Me.tabMain.Items.Add(Me.tbNotes)
        Me.tabMain.Items.Add(Me.tbDocuments)
        Me.tabMain.Items.Add(Me.tbAPIChangeLog)
        Me.tabMain.Location = New System.Drawing.Point(0, 122)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTab = Me.tbContactInfo
        Me.tabMain.SelectedTabIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(798, 419)
        Me.tabMain.TabIndex = 2
        Me.tabMain.Text = "BackstageViewControl1"
        '
        'BackstageViewClientControl1
        '
        Me.BackstageViewClientControl1.Controls.Add(Me.PanelControl4)
        Me.BackstageViewClientControl1.Controls.Add(Me.PanelControl3)
        Me.BackstageViewClientControl1.Controls.Add(Me.Label14)
        Me.BackstageViewClientControl1.Controls.Add(Me.txtUnitNumber)
        Me.BackstageViewClientControl1.Controls.Add(Me.txtCountry)
        Me.BackstageViewClientControl1.Controls.Add(Me.txtZip)
        Me.BackstageViewClientControl1.Controls.Add(Me.Label26)
        Me.BackstageViewClientControl1.Controls.Add(Me.txtState)
        Me.BackstageViewClientControl1.Controls.Add(Me.Label25)
        Me.BackstageViewClientControl1.Controls.Add(Me.Label21)
        Me.BackstageViewClientControl1.Controls.Add(Me.txtCity)
        Me.BackstageViewClientControl1.Controls.Add(Me.Label22)
        Me.BackstageViewClientControl1.Controls.Add(Me.Label24)
        Me.BackstageViewClientControl1.Controls.Add(Me.txtAddress1)
        Me.BackstageViewClientControl1.Controls.Add(Me.Label23)
        Me.BackstageViewClientControl1.Controls.Add(Me.txtAddress2)
        Me.BackstageViewClientControl1.Location = New System.Drawing.Point(150, 0)
        Me.BackstageViewClientControl1.Name = "BackstageViewClientControl1"
        Me.BackstageViewClientControl1.Size = New System.Drawing.Size(648, 419)
        Me.BackstageViewClientControl1.TabIndex = 1
        '
        'PanelControl4
        '
        Me.PanelControl4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelControl4.Controls.Add(Me.uEmail)
        Me.PanelControl4.Location = New System.Drawing.Point(8, 262)
        Me.PanelControl4.Name = "PanelControl4"
        Me.PanelControl4.Size = New System.Drawing.Size(632, 150)
        Me.PanelControl4.TabIndex = 127
        '
        'uEmail
        '
        Me.uEmail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uEmail.ListOfNames = Nothing
        Me.uEmail.Location = New System.Drawing.Point(2, 2)
        Me.uEmail.Name = "uEmail"
        Me.uEmail.Size = New System.Drawing.Size(628, 146)
        Me.uEmail.TabIndex = 0
        '
        'PanelControl3
        '
        Me.PanelControl3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelControl3.Controls.Add(Me.uPhone)
        Me.PanelControl3.Location = New System.Drawing.Point(8, 102)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(632, 153)
        Me.PanelControl3.TabIndex = 126
        '
        'uPhone
        '
        Me.uPhone.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uPhone.ListOfNames = Nothing
        Me.uPhone.Location = New System.Drawing.Point(2, 2)
        Me.uPhone.Name = "uPhone"
        Me.uPhone.Size = New System.Drawing.Size(628, 149)
        Me.uPhone.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Appearance.Options.UseBackColor = True
        Me.Label14.Location = New System.Drawing.Point(190, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(34, 13)
        Me.Label14.TabIndex = 125
        Me.Label14.Text = "Unit #:"
        '
        'txtUnitNumber
        '
        Me.txtUnitNumber.Location = New System.Drawing.Point(193, 25)
        Me.txtUnitNumber.Name = "txtUnitNumber"
        Me.txtUnitNumber.Properties.MaxLength = 50
        Me.txtUnitNumber.Size = New System.Drawing.Size(83, 20)
        Me.txtUnitNumber.TabIndex = 112
        '
        'txtCountry
        '
        Me.txtCountry.Location = New System.Drawing.Point(377, 71)
        Me.txtCountry.Name = "txtCountry"
        Me.txtCountry.Properties.MaxLength = 100
        Me.txtCountry.Size = New System.Drawing.Size(83, 20)
        Me.txtCountry.TabIndex = 118
        '
        'txtZip
        '
        Me.txtZip.Location = New System.Drawing.Point(285, 71)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Properties.MaxLength = 20
        Me.txtZip.Size = New System.Drawing.Size(83, 20)
        Me.txtZip.TabIndex = 117
        '
        'Label26
        '
        Me.Label26.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label26.Appearance.Options.UseBackColor = True
        Me.Label26.Location = New System.Drawing.Point(374, 55)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(43, 13)
        Me.Label26.TabIndex = 124
        Me.Label26.Text = "Country:"
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(193, 71)
        Me.txtState.Name = "txtState"
        Me.txtState.Properties.MaxLength = 50
        Me.txtState.Size = New System.Drawing.Size(83, 20)
        Me.txtState.TabIndex = 116
        '
        'Label25
        '
        Me.Label25.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Appearance.Options.UseBackColor = True
        Me.Label25.Location = New System.Drawing.Point(282, 55)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(46, 13)
        Me.Label25.TabIndex = 123
        Me.Label25.Text = "Zip Code:"
        '
        'Label21
        '
        Me.Label21.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Appearance.Options.UseBackColor = True
        Me.Label21.Location = New System.Drawing.Point(5, 9)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(52, 13)
        Me.Label21.TabIndex = 119
        Me.Label21.Text = "Address 1:"
        '
        'txtCity
        '
        Me.txtCity.Location = New System.Drawing.Point(8, 71)
        Me.txtCity.Name = "txtCity"
        Me.txtCity.Properties.MaxLength = 100
        Me.txtCity.Size = New System.Drawing.Size(175, 20)
        Me.txtCity.TabIndex = 115
        '
        'Label22
        '
        Me.Label22.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Appearance.Options.UseBackColor = True
        Me.Label22.Location = New System.Drawing.Point(282, 9)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(52, 13)
        Me.Label22.TabIndex = 120
        Me.Label22.Text = "Address 2:"
        '
        'Label24
        '
        Me.Label24.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Appearance.Options.UseBackColor = True
        Me.Label24.Location = New System.Drawing.Point(190, 55)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 13)
        Me.Label24.TabIndex = 122
        Me.Label24.Text = "State/Prov:"
        '
        'txtAddress1
        '
        Me.txtAddress1.Location = New System.Drawing.Point(8, 25)
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.Properties.MaxLength = 150
        Me.txtAddress1.Size = New System.Drawing.Size(175, 20)
        Me.txtAddress1.TabIndex = 113
        '
        'Label23
        '
        Me.Label23.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Appearance.Options.UseBackColor = True
        Me.Label23.Location = New System.Drawing.Point(5, 55)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(23, 13)
        Me.Label23.TabIndex = 121
        Me.Label23.Text = "City:"
        '
        'txtAddress2
        '
        Me.txtAddress2.Location = New System.Drawing.Point(285, 25)
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.Properties.MaxLength = 150
        Me.txtAddress2.Size = New System.Drawing.Size(175, 20)
        Me.txtAddress2.TabIndex = 114
        '
        'BackstageViewClientControl2
        '
        Me.BackstageViewClientControl2.Controls.Add(Me.pnlMembership)
        Me.BackstageViewClientControl2.Controls.Add(Me.Label6)
        Me.BackstageViewClientControl2.Controls.Add(Me.clstGroups)
        Me.BackstageViewClientControl2.Location = New System.Drawing.Point(150, 0)
        Me.BackstageViewClientControl2.Name = "BackstageViewClientControl2"
        Me.BackstageViewClientControl2.Size = New System.Drawing.Size(648, 419)
        Me.BackstageViewClientControl2.TabIndex = 2
        '
        'pnlMembership
        '
        Me.pnlMembership.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlMembership.Appearance.Options.UseBackColor = True
        Me.pnlMembership.Controls.Add(Me.Label11)
        Me.pnlMembership.Controls.Add(Me.txtTitle)
        Me.pnlMembership.Controls.Add(Me.dtEnd)
        Me.pnlMembership.Controls.Add(Me.Label13)
        Me.pnlMembership.Controls.Add(Me.dtStart)
        Me.pnlMembership.Controls.Add(Me.Label12)
        Me.pnlMembership.Enabled = False
        Me.pnlMembership.Location = New System.Drawing.Point(261, 22)
        Me.pnlMembership.Name = "pnlMembership"
        Me.pnlMembership.Size = New System.Drawing.Size(254, 125)
        Me.pnlMembership.TabIndex = 128
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(13, 12)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(24, 13)
        Me.Label11.TabIndex = 124
        Me.Label11.Text = "Title:"
        '
        'txtTitle
        '
        Me.txtTitle.Location = New System.Drawing.Point(13, 29)
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.Size = New System.Drawing.Size(228, 20)
        Me.txtTitle.TabIndex = 123
        '
        'dtEnd
        '
        Me.dtEnd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtEnd.Checked = False
        Me.dtEnd.CustomFormat = "d"
        Me.dtEnd.DisplayWhenDisabled = False
        Me.dtEnd.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtEnd.Format = Nothing
        Me.dtEnd.Location = New System.Drawing.Point(125, 82)
        Me.dtEnd.Name = "dtEnd"
        Me.dtEnd.OverrideParentEnabledCheck = False
        Me.dtEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.dtEnd.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtEnd.Properties.NullText = " "
        Me.dtEnd.ShowCheckBox = True
        Me.dtEnd.Size = New System.Drawing.Size(116, 20)
        Me.dtEnd.TabIndex = 2
        Me.dtEnd.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(125, 66)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 13)
        Me.Label13.TabIndex = 121
        Me.Label13.Text = "End Date:"
        '
        'dtStart
        '
        Me.dtStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtStart.Checked = False
        Me.dtStart.CustomFormat = "d"
        Me.dtStart.DisplayWhenDisabled = False
        Me.dtStart.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtStart.Format = Nothing
        Me.dtStart.Location = New System.Drawing.Point(13, 82)
        Me.dtStart.Name = "dtStart"
        Me.dtStart.OverrideParentEnabledCheck = False
        Me.dtStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtStart.Properties.NullText = " "
        Me.dtStart.ShowCheckBox = False
        Me.dtStart.Size = New System.Drawing.Size(100, 20)
        Me.dtStart.TabIndex = 120
        Me.dtStart.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(13, 66)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(54, 13)
        Me.Label12.TabIndex = 119
        Me.Label12.Text = "Start Date:"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(5, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(55, 13)
        Me.Label6.TabIndex = 126
        Me.Label6.Text = "Member of:"
        '
        'clstGroups
        '
        Me.clstGroups.FormattingEnabled = False
        Me.clstGroups.IntegralHeight = False
        Me.clstGroups.Location = New System.Drawing.Point(8, 25)
        Me.clstGroups.Name = "clstGroups"
        Me.clstGroups.Size = New System.Drawing.Size(234, 116)
        Me.clstGroups.Sorted = False
        Me.clstGroups.TabIndex = 127
        Me.clstGroups.ThreeDCheckBoxes = False
        '
        'BackstageViewClientControl3
        '
        Me.BackstageViewClientControl3.Controls.Add(Me.llResetAccount)
        Me.BackstageViewClientControl3.Controls.Add(Me.pbHelp)
        Me.BackstageViewClientControl3.Controls.Add(Me.lblAccountNumber)
        Me.BackstageViewClientControl3.Controls.Add(Me.Label3)
        Me.BackstageViewClientControl3.Controls.Add(Me.rgCredentials)
        Me.BackstageViewClientControl3.Controls.Add(Me.chkAuthorizedInvoiceApprover)
        Me.BackstageViewClientControl3.Controls.Add(Me.chkDefaultSigner)
        Me.BackstageViewClientControl3.Controls.Add(Me.chkAuthorizedSigner)
        Me.BackstageViewClientControl3.Controls.Add(Me.chkAllowWebAccess)
        Me.BackstageViewClientControl3.Controls.Add(Me.chkAllowMobileAccess)
        Me.BackstageViewClientControl3.Controls.Add(Me.chkAllowDesktopAccess)
        Me.BackstageViewClientControl3.Location = New System.Drawing.Point(150, 0)
        Me.BackstageViewClientControl3.Name = "BackstageViewClientControl3"
        Me.BackstageViewClientControl3.Size = New System.Drawing.Size(648, 419)
        Me.BackstageViewClientControl3.TabIndex = 3
        '
        'llResetAccount
        '
        Me.llResetAccount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llResetAccount.AutoSize = True
        Me.llResetAccount.BackColor = System.Drawing.Color.Transparent
        Me.llResetAccount.Location = New System.Drawing.Point(426, 79)
        Me.llResetAccount.Name = "llResetAccount"
        Me.llResetAccount.Size = New System.Drawing.Size(73, 13)
        Me.llResetAccount.TabIndex = 129
        Me.llResetAccount.TabStop = True
        Me.llResetAccount.Text = "reset account"
        '
        'pbHelp
        '
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Location = New System.Drawing.Point(550, 54)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 128
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "12"
        '
        'lblAccountNumber
        '
        Me.lblAccountNumber.Appearance.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAccountNumber.Appearance.Options.UseFont = True
        Me.lblAccountNumber.Location = New System.Drawing.Point(480, 55)
        Me.lblAccountNumber.Name = "lblAccountNumber"
        Me.lblAccountNumber.Size = New System.Drawing.Size(63, 14)
        Me.lblAccountNumber.TabIndex = 127
        Me.lblAccountNumber.Text = "C00010001"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(380, 55)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(83, 13)
        Me.Label3.TabIndex = 126
        Me.Label3.Text = "Account Number:"
        '
        'rgCredentials
        '
        Me.rgCredentials.Location = New System.Drawing.Point(350, 8)
        Me.rgCredentials.Name = "rgCredentials"
        Me.rgCredentials.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.rgCredentials.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.RadioGroupItem() {New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Use Owner Credentials"), New DevExpress.XtraEditors.Controls.RadioGroupItem(Nothing, "Use Separate Credentials")})
        Me.rgCredentials.Size = New System.Drawing.Size(184, 45)
        Me.rgCredentials.TabIndex = 130
        '
        'chkAuthorizedInvoiceApprover
        '
        Me.chkAuthorizedInvoiceApprover.Location = New System.Drawing.Point(7, 51)
        Me.chkAuthorizedInvoiceApprover.Name = "chkAuthorizedInvoiceApprover"
        Me.chkAuthorizedInvoiceApprover.Properties.Caption = "Authorized to Approve/Reject Invoices"
        Me.chkAuthorizedInvoiceApprover.Size = New System.Drawing.Size(222, 19)
        Me.chkAuthorizedInvoiceApprover.TabIndex = 142
        '
        'chkDefaultSigner
        '
        Me.chkDefaultSigner.Enabled = False
        Me.chkDefaultSigner.Location = New System.Drawing.Point(166, 28)
        Me.chkDefaultSigner.Name = "chkDefaultSigner"
        Me.chkDefaultSigner.Properties.Caption = "Default Signer"
        Me.chkDefaultSigner.Size = New System.Drawing.Size(100, 19)
        Me.chkDefaultSigner.TabIndex = 141
        Me.chkDefaultSigner.Visible = False
        '
        'chkAuthorizedSigner
        '
        Me.chkAuthorizedSigner.Location = New System.Drawing.Point(7, 28)
        Me.chkAuthorizedSigner.Name = "chkAuthorizedSigner"
        Me.chkAuthorizedSigner.Properties.Caption = "Authorized Board Signer"
        Me.chkAuthorizedSigner.Size = New System.Drawing.Size(153, 19)
        Me.chkAuthorizedSigner.TabIndex = 140
        '
        'chkAllowWebAccess
        '
        Me.chkAllowWebAccess.Location = New System.Drawing.Point(7, 5)
        Me.chkAllowWebAccess.Name = "chkAllowWebAccess"
        Me.chkAllowWebAccess.Properties.Caption = "Allow Access via Web"
        Me.chkAllowWebAccess.Size = New System.Drawing.Size(135, 19)
        Me.chkAllowWebAccess.TabIndex = 137
        '
        'chkAllowMobileAccess
        '
        Me.chkAllowMobileAccess.Location = New System.Drawing.Point(7, 97)
        Me.chkAllowMobileAccess.Name = "chkAllowMobileAccess"
        Me.chkAllowMobileAccess.Properties.Caption = "Allow Access via Caliber Mobile"
        Me.chkAllowMobileAccess.Size = New System.Drawing.Size(186, 19)
        Me.chkAllowMobileAccess.TabIndex = 139
        Me.chkAllowMobileAccess.Visible = False
        '
        'chkAllowDesktopAccess
        '
        Me.chkAllowDesktopAccess.Location = New System.Drawing.Point(7, 74)
        Me.chkAllowDesktopAccess.Name = "chkAllowDesktopAccess"
        Me.chkAllowDesktopAccess.Properties.Caption = "Allow Access via Caliber Desktop"
        Me.chkAllowDesktopAccess.Size = New System.Drawing.Size(193, 19)
        Me.chkAllowDesktopAccess.TabIndex = 138
        Me.chkAllowDesktopAccess.Visible = False
        '
        'BackstageViewClientControl4
        '
        Me.BackstageViewClientControl4.Controls.Add(Me.btnDeleteSig)
        Me.BackstageViewClientControl4.Controls.Add(Me.btnDeletePhoto)
        Me.BackstageViewClientControl4.Controls.Add(Me.btnResizeSig)
        Me.BackstageViewClientControl4.Controls.Add(Me.btnLoadPhoto)
        Me.BackstageViewClientControl4.Controls.Add(Me.btnLoadSig)
        Me.BackstageViewClientControl4.Controls.Add(Me.pnlPhoto)
        Me.BackstageViewClientControl4.Controls.Add(Me.Panel1)
        Me.BackstageViewClientControl4.Controls.Add(Me.Label15)
        Me.BackstageViewClientControl4.Controls.Add(Me.Label49)
        Me.BackstageViewClientControl4.Location = New System.Drawing.Point(150, 0)
        Me.BackstageViewClientControl4.Name = "BackstageViewClientControl4"
        Me.BackstageViewClientControl4.Size = New System.Drawing.Size(648, 419)
        Me.BackstageViewClientControl4.TabIndex = 4
        '
        'btnDeleteSig
        '
        Me.btnDeleteSig.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDeleteSig.EditValue = CType(resources.GetObject("btnDeleteSig.EditValue"), Object)
        Me.btnDeleteSig.Enabled = False
        Me.btnDeleteSig.Location = New System.Drawing.Point(234, 10)
        Me.btnDeleteSig.Name = "btnDeleteSig"
        Me.btnDeleteSig.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnDeleteSig.Properties.Appearance.Options.UseBackColor = True
        Me.btnDeleteSig.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnDeleteSig.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        Me.btnDeleteSig.Size = New System.Drawing.Size(20, 20)
        Me.btnDeleteSig.TabIndex = 140
        '
        'btnDeletePhoto
        '
        Me.btnDeletePhoto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeletePhoto.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnDeletePhoto.EditValue = CType(resources.GetObject("btnDeletePhoto.EditValue"), Object)
        Me.btnDeletePhoto.Enabled = False
        Me.btnDeletePhoto.Location = New System.Drawing.Point(622, 10)
        Me.btnDeletePhoto.Name = "btnDeletePhoto"
        Me.btnDeletePhoto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnDeletePhoto.Properties.Appearance.Options.UseBackColor = True
        Me.btnDeletePhoto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnDeletePhoto.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        Me.btnDeletePhoto.Size = New System.Drawing.Size(20, 20)
        Me.btnDeletePhoto.TabIndex = 139
        '
        'btnResizeSig
        '
        Me.btnResizeSig.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnResizeSig.EditValue = CType(resources.GetObject("btnResizeSig.EditValue"), Object)
        Me.btnResizeSig.Enabled = False
        Me.btnResizeSig.Location = New System.Drawing.Point(258, 10)
        Me.btnResizeSig.Name = "btnResizeSig"
        Me.btnResizeSig.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnResizeSig.Properties.Appearance.Options.UseBackColor = True
        Me.btnResizeSig.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnResizeSig.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        Me.btnResizeSig.Size = New System.Drawing.Size(20, 20)
        Me.btnResizeSig.TabIndex = 131
        '
        'btnLoadPhoto
        '
        Me.btnLoadPhoto.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadPhoto.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnLoadPhoto.EditValue = CType(resources.GetObject("btnLoadPhoto.EditValue"), Object)
        Me.btnLoadPhoto.Location = New System.Drawing.Point(598, 10)
        Me.btnLoadPhoto.Name = "btnLoadPhoto"
        Me.btnLoadPhoto.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnLoadPhoto.Properties.Appearance.Options.UseBackColor = True
        Me.btnLoadPhoto.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnLoadPhoto.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        Me.btnLoadPhoto.Size = New System.Drawing.Size(20, 20)
        Me.btnLoadPhoto.TabIndex = 138
        '
        'btnLoadSig
        '
        Me.btnLoadSig.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnLoadSig.EditValue = CType(resources.GetObject("btnLoadSig.EditValue"), Object)
        Me.btnLoadSig.Enabled = False
        Me.btnLoadSig.Location = New System.Drawing.Point(210, 10)
        Me.btnLoadSig.Name = "btnLoadSig"
        Me.btnLoadSig.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnLoadSig.Properties.Appearance.Options.UseBackColor = True
        Me.btnLoadSig.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnLoadSig.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.[Auto]
        Me.btnLoadSig.Size = New System.Drawing.Size(20, 20)
        Me.btnLoadSig.TabIndex = 130
        '
        'pnlPhoto
        '
        Me.pnlPhoto.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlPhoto.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlPhoto.Appearance.Options.UseBackColor = True
        Me.pnlPhoto.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.pnlPhoto.Controls.Add(Me.pbPhoto)
        Me.pnlPhoto.Location = New System.Drawing.Point(306, 30)
        Me.pnlPhoto.Name = "pnlPhoto"
        Me.pnlPhoto.Size = New System.Drawing.Size(336, 380)
        Me.pnlPhoto.TabIndex = 137
        '
        'pbPhoto
        '
        Me.pbPhoto.Location = New System.Drawing.Point(0, 0)
        Me.pbPhoto.Name = "pbPhoto"
        Me.pbPhoto.Size = New System.Drawing.Size(141, 135)
        Me.pbPhoto.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbPhoto.TabIndex = 132
        Me.pbPhoto.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.pbSig)
        Me.Panel1.Location = New System.Drawing.Point(15, 30)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(264, 112)
        Me.Panel1.TabIndex = 129
        '
        'pbSig
        '
        Me.pbSig.BackColor = System.Drawing.Color.White
        Me.pbSig.Location = New System.Drawing.Point(0, 0)
        Me.pbSig.Name = "pbSig"
        Me.pbSig.Size = New System.Drawing.Size(262, 110)
        Me.pbSig.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.pbSig.TabIndex = 125
        Me.pbSig.TabStop = False
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(303, 14)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(32, 13)
        Me.Label15.TabIndex = 136
        Me.Label15.Text = "Photo:"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(12, 14)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(82, 13)
        Me.Label49.TabIndex = 124
        Me.Label49.Text = "Digital Signature:"
        '
        'BackstageViewClientControl5
        '
        Me.BackstageViewClientControl5.Controls.Add(Me.uNotes)
        Me.BackstageViewClientControl5.Location = New System.Drawing.Point(150, 0)
        Me.BackstageViewClientControl5.Name = "BackstageViewClientControl5"
        Me.BackstageViewClientControl5.Size = New System.Drawing.Size(648, 419)
        Me.BackstageViewClientControl5.TabIndex = 5
        '
        'uNotes
        '
        Me.uNotes.AutoSave = False
        Me.uNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uNotes.Location = New System.Drawing.Point(0, 0)
        Me.uNotes.Name = "uNotes"
        Me.uNotes.Size = New System.Drawing.Size(648, 419)
        Me.uNotes.TabIndex = 0
        '
        'BackstageViewClientControl6
        '
        Me.BackstageViewClientControl6.Controls.Add(Me.uDocs)
        Me.BackstageViewClientControl6.Location = New System.Drawing.Point(150, 0)
        Me.BackstageViewClientControl6.Name = "BackstageViewClientControl6"
        Me.BackstageViewClientControl6.Size = New System.Drawing.Size(648, 419)
        Me.BackstageViewClientControl6.TabIndex = 6
        '
        'uDocs
        '
        Me.uDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocs.Location = New System.Drawing.Point(0, 0)
        Me.uDocs.Name = "uDocs"
        Me.uDocs.Size = New System.Drawing.Size(648, 419)
        Me.uDocs.TabIndex = 0
        '
        'BackstageViewClientControl7
        '
        Me.BackstageViewClientControl7.Controls.Add(Me.uAPIChangeLog)
        Me.BackstageViewClientControl7.Location = New System.Drawing.Point(150, 0)
        Me.BackstageViewClientControl7.Name = "BackstageViewClientControl7"
        Me.BackstageViewClientControl7.Size = New System.Drawing.Size(648, 419)
        Me.BackstageViewClientControl7.TabIndex = 7
        '
        'uAPIChangeLog
        '
        Me.uAPIChangeLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uAPIChangeLog.Location = New System.Drawing.Point(0, 0)
        Me.uAPIChangeLog.Name = "uAPIChangeLog"
        Me.uAPIChangeLog.Size = New System.Drawing.Size(648, 419)
        Me.uAPIChangeLog.TabIndex = 3
        '
        'tbContactInfo
        '
        Me.tbContactInfo.Caption = "Contact Info"
        Me.tbContactInfo.ContentControl = Me.BackstageViewClientControl1
        Me.tbContactInfo.Name = "tbContactInfo"
        Me.tbContactInfo.Selected = True
        '
        'tbMembership
        '
        Me.tbMembership.Caption = "Membership"
        Me.tbMembership.ContentControl = Me.BackstageViewClientControl2
        Me.tbMembership.Name = "tbMembership"
        '
        'tbPermissions
        '
        Me.tbPermissions.Caption = "Permissions"
        Me.tbPermissions.ContentControl = Me.BackstageViewClientControl3
        Me.tbPermissions.Name = "tbPermissions"
        '
        'tbSignaturePhoto
        '
        Me.tbSignaturePhoto.Caption = "Signature / Photo"
        Me.tbSignaturePhoto.ContentControl = Me.BackstageViewClientControl4
        Me.tbSignaturePhoto.Name = "tbSignaturePhoto"
        '
        'tbNotes
        '
        Me.tbNotes.Caption = "Notes"
        Me.tbNotes.ContentControl = Me.BackstageViewClientControl5
        Me.tbNotes.Name = "tbNotes"
        '
        'tbDocuments
        '
        Me.tbDocuments.Caption = "Documents"
        Me.tbDocuments.ContentControl = Me.BackstageViewClientControl6
        Me.tbDocuments.Name = "tbDocuments"
        '
        'tbAPIChangeLog
        '
        Me.tbAPIChangeLog.Caption = "API Change Log"
        Me.tbAPIChangeLog.ContentControl = Me.BackstageViewClientControl7
        Me.tbAPIChangeLog.Name = "tbAPIChangeLog"
        '
        'ofdSig
        '
        Me.ofdSig.Filter = "Image files (.gif, .jpg, .bmp)|*.gif;*.jpg;*.bmp"
        Me.ofdSig.Title = "Select Signature File"
        '
        'imageCollection1
        '
        Me.imageCollection1.ImageStream = CType(resources.GetObject("imageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.imageCollection1.Images.SetKeyName(0, "Untitled1.png")
        Me.imageCollection1.Images.SetKeyName(1, "Untitled2.png")
        '
        'frmDXClientContact
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 579)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDXClientContact"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Client Contact"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.chkSendLetters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSync.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPerson, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPerson.ResumeLayout(False)
        Me.pnlPerson.PerformLayout()
        CType(Me.lstPerson, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.txtCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNames.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboNames, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCompanies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCompanies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbView.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.BackstageViewClientControl1.ResumeLayout(False)
        Me.BackstageViewClientControl1.PerformLayout()
        CType(Me.PanelControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl4.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.txtUnitNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCountry.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtState.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCity.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAddress2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackstageViewClientControl2.ResumeLayout(False)
        Me.BackstageViewClientControl2.PerformLayout()
        CType(Me.pnlMembership, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMembership.ResumeLayout(False)
        Me.pnlMembership.PerformLayout()
        CType(Me.txtTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackstageViewClientControl3.ResumeLayout(False)
        Me.BackstageViewClientControl3.PerformLayout()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rgCredentials.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAuthorizedInvoiceApprover.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultSigner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAuthorizedSigner.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowWebAccess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowMobileAccess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowDesktopAccess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackstageViewClientControl4.ResumeLayout(False)
        Me.BackstageViewClientControl4.PerformLayout()
        CType(Me.btnDeleteSig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDeletePhoto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnResizeSig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLoadPhoto.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLoadSig.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPhoto.ResumeLayout(False)
        CType(Me.pbPhoto, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pbSig, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackstageViewClientControl5.ResumeLayout(False)
        Me.BackstageViewClientControl6.ResumeLayout(False)
        Me.BackstageViewClientControl7.ResumeLayout(False)
        CType(Me.imageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
