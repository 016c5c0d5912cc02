<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDXUnitAccountEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXUnitAccountEntry))
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.txtOfficialDeedNames = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.txtPriorAccountNumber = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.chkHold = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbAlternateStatus = New ControlsLib.BMComboBox()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.txtSecurityCode = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.dtpStart = New ControlsLib.BMDatePickerDOB()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtAccountNumber = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.dtpEnd = New ControlsLib.BMDatePickerDOB()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.tabMain = New DevExpress.XtraBars.Ribbon.BackstageViewControl()
        Me.BackstageViewClientControl1 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.uCnt = New Caliber.ucDXContact()
        Me.BackstageViewClientControl2 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.uEmergContacts = New Caliber.ucEmergencyContacts()
        Me.BackstageViewClientControl3 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.uDocs = New CaliberDocuments.ucDXDocuments()
        Me.BackstageViewClientControl4 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.uExceptions = New Caliber.ucExceptions()
        Me.BackstageViewClientControl5 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.uNotes = New Notes.ucNotes()
        Me.BackstageViewClientControl6 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.pnlCFBack = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.pnlCFData = New DevExpress.XtraEditors.PanelControl()
        Me.BackstageViewClientControl7 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.chkWebLoginEnabled = New DevExpress.XtraEditors.CheckEdit()
        Me.chkSetWebLoginManually = New DevExpress.XtraEditors.CheckEdit()
        Me.lblLoginStatus = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.BackstageViewClientControl8 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.btnUpdateNextDues = New DevExpress.XtraEditors.SimpleButton()
        Me.txtNextDuesAmount = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.BackstageViewClientControl9 = New DevExpress.XtraBars.Ribbon.BackstageViewClientControl()
        Me.tbPrimaryOwner = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbEmergencyContacts = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbDocuments = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbExceptions = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbNotes = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbCustomFields = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbWebAccess = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbMiscellaneous = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.tbCollections = New DevExpress.XtraBars.Ribbon.BackstageViewTabItem()
        Me.ImageCollection1 = New DevExpress.Utils.ImageCollection(Me.components)
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.txtOfficialDeedNames.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPriorAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHold.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlternateStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbAlternateStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSecurityCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMain.SuspendLayout()
        Me.BackstageViewClientControl1.SuspendLayout()
        Me.BackstageViewClientControl2.SuspendLayout()
        Me.BackstageViewClientControl3.SuspendLayout()
        Me.BackstageViewClientControl4.SuspendLayout()
        Me.BackstageViewClientControl5.SuspendLayout()
        Me.BackstageViewClientControl6.SuspendLayout()
        Me.pnlCFBack.SuspendLayout()
        CType(Me.pnlCFData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackstageViewClientControl7.SuspendLayout()
        CType(Me.chkWebLoginEnabled.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSetWebLoginManually.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BackstageViewClientControl8.SuspendLayout()
        CType(Me.txtNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.txtOfficialDeedNames)
        Me.PanelControl1.Controls.Add(Me.LabelControl7)
        Me.PanelControl1.Controls.Add(Me.txtPriorAccountNumber)
        Me.PanelControl1.Controls.Add(Me.LabelControl6)
        Me.PanelControl1.Controls.Add(Me.chkHold)
        Me.PanelControl1.Controls.Add(Me.cmbAlternateStatus)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.txtSecurityCode)
        Me.PanelControl1.Controls.Add(Me.LabelControl4)
        Me.PanelControl1.Controls.Add(Me.dtpStart)
        Me.PanelControl1.Controls.Add(Me.LabelControl3)
        Me.PanelControl1.Controls.Add(Me.LabelControl2)
        Me.PanelControl1.Controls.Add(Me.txtAccountNumber)
        Me.PanelControl1.Controls.Add(Me.LabelControl1)
        Me.PanelControl1.Controls.Add(Me.dtpEnd)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1161, 110)
        Me.PanelControl1.TabIndex = 0
        '
        'txtOfficialDeedNames
        '
        Me.txtOfficialDeedNames.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOfficialDeedNames.Location = New System.Drawing.Point(187, 73)
        Me.txtOfficialDeedNames.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOfficialDeedNames.Name = "txtOfficialDeedNames"
        Me.txtOfficialDeedNames.Size = New System.Drawing.Size(849, 22)
        Me.txtOfficialDeedNames.TabIndex = 14
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(187, 54)
        Me.LabelControl7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(148, 16)
        Me.LabelControl7.TabIndex = 13
        Me.LabelControl7.Text = "Official Name(s) on Deed:"
        '
        'txtPriorAccountNumber
        '
        Me.txtPriorAccountNumber.Location = New System.Drawing.Point(8, 73)
        Me.txtPriorAccountNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPriorAccountNumber.Name = "txtPriorAccountNumber"
        Me.txtPriorAccountNumber.Size = New System.Drawing.Size(171, 22)
        Me.txtPriorAccountNumber.TabIndex = 12
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(8, 54)
        Me.LabelControl6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(130, 16)
        Me.LabelControl6.TabIndex = 11
        Me.LabelControl6.Text = "Prior Account Number:"
        '
        'chkHold
        '
        Me.chkHold.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkHold.Location = New System.Drawing.Point(1043, 21)
        Me.chkHold.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkHold.Name = "chkHold"
        Me.chkHold.Properties.Caption = "Account Hold"
        Me.chkHold.Size = New System.Drawing.Size(104, 20)
        Me.chkHold.TabIndex = 10
        '
        'cmbAlternateStatus
        '
        Me.cmbAlternateStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAlternateStatus.AutoCompleteCustomSource = CType(resources.GetObject("cmbAlternateStatus.AutoCompleteCustomSource"), Object)
        Me.cmbAlternateStatus.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbAlternateStatus.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbAlternateStatus.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbAlternateStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbAlternateStatus.DropDownWidth = 0
        Me.cmbAlternateStatus.DroppedDown = False
        Me.cmbAlternateStatus.FormattingEnabled = False
        Me.cmbAlternateStatus.Location = New System.Drawing.Point(751, 21)
        Me.cmbAlternateStatus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbAlternateStatus.MaxDropDownItems = 7
        Me.cmbAlternateStatus.Name = "cmbAlternateStatus"
        Me.cmbAlternateStatus.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAlternateStatus.Size = New System.Drawing.Size(285, 22)
        Me.cmbAlternateStatus.Sorted = False
        Me.cmbAlternateStatus.TabIndex = 9
        '
        'LabelControl5
        '
        Me.LabelControl5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl5.Location = New System.Drawing.Point(751, 2)
        Me.LabelControl5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(97, 16)
        Me.LabelControl5.TabIndex = 8
        Me.LabelControl5.Text = "Alternate Status:"
        '
        'txtSecurityCode
        '
        Me.txtSecurityCode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSecurityCode.Location = New System.Drawing.Point(659, 21)
        Me.txtSecurityCode.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtSecurityCode.Name = "txtSecurityCode"
        Me.txtSecurityCode.Size = New System.Drawing.Size(85, 22)
        Me.txtSecurityCode.TabIndex = 7
        '
        'LabelControl4
        '
        Me.LabelControl4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl4.Location = New System.Drawing.Point(659, 2)
        Me.LabelControl4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(84, 16)
        Me.LabelControl4.TabIndex = 6
        Me.LabelControl4.Text = "Security Code:"
        '
        'dtpStart
        '
        Me.dtpStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpStart.Checked = False
        Me.dtpStart.CustomFormat = "d"
        Me.dtpStart.DisplayWhenDisabled = False
        Me.dtpStart.EditValue = New Date(2020, 11, 1, 0, 0, 0, 0)
        Me.dtpStart.Format = Nothing
        Me.dtpStart.Location = New System.Drawing.Point(187, 21)
        Me.dtpStart.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.OverrideParentEnabledCheck = False
        Me.dtpStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStart.Properties.NullText = " "
        Me.dtpStart.ShowCheckBox = False
        Me.dtpStart.Size = New System.Drawing.Size(119, 22)
        Me.dtpStart.TabIndex = 4
        Me.dtpStart.Value = New Date(2020, 11, 1, 0, 0, 0, 0)
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(313, 2)
        Me.LabelControl3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(56, 16)
        Me.LabelControl3.TabIndex = 3
        Me.LabelControl3.Text = "End Date:"
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(187, 2)
        Me.LabelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(63, 16)
        Me.LabelControl2.TabIndex = 2
        Me.LabelControl2.Text = "Start Date:"
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.Location = New System.Drawing.Point(8, 21)
        Me.txtAccountNumber.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.Size = New System.Drawing.Size(171, 22)
        Me.txtAccountNumber.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(8, 2)
        Me.LabelControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(99, 16)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Account Number:"
        '
        'dtpEnd
        '
        Me.dtpEnd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpEnd.Checked = False
        Me.dtpEnd.CustomFormat = "d"
        Me.dtpEnd.DisplayWhenDisabled = False
        Me.dtpEnd.EditValue = New Date(2020, 11, 1, 0, 0, 0, 0)
        Me.dtpEnd.Format = Nothing
        Me.dtpEnd.Location = New System.Drawing.Point(313, 21)
        Me.dtpEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.OverrideParentEnabledCheck = False
        Me.dtpEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Glyph, "", -1, True, True, True, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.dtpEnd.Properties.CalendarTimeEditing = DevExpress.Utils.DefaultBoolean.[False]
        Me.dtpEnd.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.dtpEnd.Properties.NullText = " "
        Me.dtpEnd.ShowCheckBox = True
        Me.dtpEnd.Size = New System.Drawing.Size(142, 22)
        Me.dtpEnd.TabIndex = 5
        Me.dtpEnd.Tag = False
        Me.dtpEnd.Value = New Date(2020, 11, 1, 0, 0, 0, 0)
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.btnCancel)
        Me.PanelControl2.Controls.Add(Me.btnSave)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelControl2.Location = New System.Drawing.Point(0, 724)
        Me.PanelControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(1161, 44)
        Me.PanelControl2.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(1067, 5)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(86, 33)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(973, 5)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(86, 33)
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = "Save"
        '
        'tabMain
        '
        Me.tabMain.ColorScheme = DevExpress.XtraBars.Ribbon.RibbonControlColorScheme.[Default]
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl1)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl2)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl3)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl4)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl5)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl6)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl7)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl8)
        Me.tabMain.Controls.Add(Me.BackstageViewClientControl9)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Items.Add(Me.tbPrimaryOwner)
        Me.tabMain.Items.Add(Me.tbEmergencyContacts)
        Me.tabMain.Items.Add(Me.tbDocuments)
        Me.tabMain.Items.Add(Me.tbExceptions)
        Me.tabMain.Items.Add(Me.tbNotes)
        Me.tabMain.Items.Add(Me.tbCustomFields)
        Me.tabMain.Items.Add(Me.tbWebAccess)
        Me.tabMain.Items.Add(Me.tbMiscellaneous)
        Me.tabMain.Items.Add(Me.tbCollections)
        Me.tabMain.Location = New System.Drawing.Point(0, 110)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedTab = Me.tbPrimaryOwner
        Me.tabMain.SelectedTabIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1161, 614)
        Me.tabMain.TabIndex = 1
        Me.tabMain.Text = "BackstageViewControl1"
        '
        'BackstageViewClientControl1
        '
        Me.BackstageViewClientControl1.Controls.Add(Me.uCnt)
        Me.BackstageViewClientControl1.Location = New System.Drawing.Point(197, 0)
        Me.BackstageViewClientControl1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BackstageViewClientControl1.Name = "BackstageViewClientControl1"
        Me.BackstageViewClientControl1.Size = New System.Drawing.Size(964, 614)
        Me.BackstageViewClientControl1.TabIndex = 1
        '
        'uCnt
        '
        Me.uCnt.AddressSameAsUnit = False
        Me.uCnt.CurrentUnit = Nothing
        Me.uCnt.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uCnt.ForceMM = False
        Me.uCnt.IsEntity = False
        Me.uCnt.IsPerson = True
        Me.uCnt.Location = New System.Drawing.Point(0, 0)
        Me.uCnt.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.uCnt.Name = "uCnt"
        Me.uCnt.ReadOnly = False
        Me.uCnt.Size = New System.Drawing.Size(964, 614)
        Me.uCnt.Suffix1 = ""
        Me.uCnt.Suffix2 = ""
        Me.uCnt.TabIndex = 0
        '
        'BackstageViewClientControl2
        '
        Me.BackstageViewClientControl2.Controls.Add(Me.uEmergContacts)
        Me.BackstageViewClientControl2.Location = New System.Drawing.Point(197, 0)
        Me.BackstageViewClientControl2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BackstageViewClientControl2.Name = "BackstageViewClientControl2"
        Me.BackstageViewClientControl2.Size = New System.Drawing.Size(964, 614)
        Me.BackstageViewClientControl2.TabIndex = 2
        '
        'uEmergContacts
        '
        Me.uEmergContacts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uEmergContacts.Location = New System.Drawing.Point(0, 0)
        Me.uEmergContacts.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.uEmergContacts.Name = "uEmergContacts"
        Me.uEmergContacts.Size = New System.Drawing.Size(964, 614)
        Me.uEmergContacts.TabIndex = 0
        '
        'BackstageViewClientControl3
        '
        Me.BackstageViewClientControl3.Controls.Add(Me.uDocs)
        Me.BackstageViewClientControl3.Location = New System.Drawing.Point(197, 0)
        Me.BackstageViewClientControl3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BackstageViewClientControl3.Name = "BackstageViewClientControl3"
        Me.BackstageViewClientControl3.Size = New System.Drawing.Size(964, 614)
        Me.BackstageViewClientControl3.TabIndex = 3
        '
        'uDocs
        '
        Me.uDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocs.Location = New System.Drawing.Point(0, 0)
        Me.uDocs.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.uDocs.Name = "uDocs"
        Me.uDocs.Size = New System.Drawing.Size(964, 614)
        Me.uDocs.TabIndex = 0
        '
        'BackstageViewClientControl4
        '
        Me.BackstageViewClientControl4.Controls.Add(Me.uExceptions)
        Me.BackstageViewClientControl4.Location = New System.Drawing.Point(197, 0)
        Me.BackstageViewClientControl4.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BackstageViewClientControl4.Name = "BackstageViewClientControl4"
        Me.BackstageViewClientControl4.Size = New System.Drawing.Size(964, 614)
        Me.BackstageViewClientControl4.TabIndex = 4
        '
        'uExceptions
        '
        Me.uExceptions.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uExceptions.Location = New System.Drawing.Point(0, 0)
        Me.uExceptions.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.uExceptions.Name = "uExceptions"
        Me.uExceptions.Size = New System.Drawing.Size(964, 614)
        Me.uExceptions.TabIndex = 0
        '
        'BackstageViewClientControl5
        '
        Me.BackstageViewClientControl5.Controls.Add(Me.uNotes)
        Me.BackstageViewClientControl5.Location = New System.Drawing.Point(197, 0)
        Me.BackstageViewClientControl5.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BackstageViewClientControl5.Name = "BackstageViewClientControl5"
        Me.BackstageViewClientControl5.Size = New System.Drawing.Size(964, 614)
        Me.BackstageViewClientControl5.TabIndex = 5
        '
        'uNotes
        '
        Me.uNotes.AutoSave = False
        Me.uNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uNotes.Location = New System.Drawing.Point(0, 0)
        Me.uNotes.Margin = New System.Windows.Forms.Padding(3, 5, 3, 5)
        Me.uNotes.Name = "uNotes"
        Me.uNotes.Size = New System.Drawing.Size(964, 614)
        Me.uNotes.TabIndex = 2
        '
        'BackstageViewClientControl6
        '
        Me.BackstageViewClientControl6.Controls.Add(Me.pnlCFBack)
        Me.BackstageViewClientControl6.Location = New System.Drawing.Point(197, 0)
        Me.BackstageViewClientControl6.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BackstageViewClientControl6.Name = "BackstageViewClientControl6"
        Me.BackstageViewClientControl6.Size = New System.Drawing.Size(964, 614)
        Me.BackstageViewClientControl6.TabIndex = 6
        '
        'pnlCFBack
        '
        Me.pnlCFBack.Controls.Add(Me.pnlCFData)
        Me.pnlCFBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlCFBack.Location = New System.Drawing.Point(0, 0)
        Me.pnlCFBack.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlCFBack.Name = "pnlCFBack"
        Me.pnlCFBack.Size = New System.Drawing.Size(964, 614)
        Me.pnlCFBack.TabIndex = 1
        '
        'pnlCFData
        '
        Me.pnlCFData.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlCFData.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlCFData.Location = New System.Drawing.Point(0, 0)
        Me.pnlCFData.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pnlCFData.Name = "pnlCFData"
        Me.pnlCFData.Size = New System.Drawing.Size(964, 123)
        Me.pnlCFData.TabIndex = 0
        '
        'BackstageViewClientControl7
        '
        Me.BackstageViewClientControl7.Controls.Add(Me.chkWebLoginEnabled)
        Me.BackstageViewClientControl7.Controls.Add(Me.chkSetWebLoginManually)
        Me.BackstageViewClientControl7.Controls.Add(Me.lblLoginStatus)
        Me.BackstageViewClientControl7.Controls.Add(Me.LabelControl9)
        Me.BackstageViewClientControl7.Controls.Add(Me.LabelControl8)
        Me.BackstageViewClientControl7.Location = New System.Drawing.Point(197, 0)
        Me.BackstageViewClientControl7.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BackstageViewClientControl7.Name = "BackstageViewClientControl7"
        Me.BackstageViewClientControl7.Size = New System.Drawing.Size(964, 614)
        Me.BackstageViewClientControl7.TabIndex = 7
        '
        'chkWebLoginEnabled
        '
        Me.chkWebLoginEnabled.Enabled = False
        Me.chkWebLoginEnabled.Location = New System.Drawing.Point(31, 160)
        Me.chkWebLoginEnabled.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkWebLoginEnabled.Name = "chkWebLoginEnabled"
        Me.chkWebLoginEnabled.Properties.Caption = "Disable Caliber Portal access."
        Me.chkWebLoginEnabled.Size = New System.Drawing.Size(252, 20)
        Me.chkWebLoginEnabled.TabIndex = 4
        '
        'chkSetWebLoginManually
        '
        Me.chkSetWebLoginManually.Location = New System.Drawing.Point(7, 129)
        Me.chkSetWebLoginManually.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.chkSetWebLoginManually.Name = "chkSetWebLoginManually"
        Me.chkSetWebLoginManually.Properties.Caption = "Override automated Caliber Portal access based on delinquency process"
        Me.chkSetWebLoginManually.Size = New System.Drawing.Size(437, 20)
        Me.chkSetWebLoginManually.TabIndex = 3
        '
        'lblLoginStatus
        '
        Me.lblLoginStatus.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLoginStatus.Appearance.Options.UseFont = True
        Me.lblLoginStatus.Location = New System.Drawing.Point(220, 79)
        Me.lblLoginStatus.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.lblLoginStatus.Name = "lblLoginStatus"
        Me.lblLoginStatus.Size = New System.Drawing.Size(160, 17)
        Me.lblLoginStatus.TabIndex = 2
        Me.lblLoginStatus.Text = "Web login is authorized"
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(7, 79)
        Me.LabelControl9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(209, 16)
        Me.LabelControl9.TabIndex = 1
        Me.LabelControl9.Text = "Current status (automated process):"
        '
        'LabelControl8
        '
        Me.LabelControl8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelControl8.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.Vertical
        Me.LabelControl8.Location = New System.Drawing.Point(7, 5)
        Me.LabelControl8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(954, 32)
        Me.LabelControl8.TabIndex = 0
        Me.LabelControl8.Text = resources.GetString("LabelControl8.Text")
        '
        'BackstageViewClientControl8
        '
        Me.BackstageViewClientControl8.Controls.Add(Me.btnUpdateNextDues)
        Me.BackstageViewClientControl8.Controls.Add(Me.txtNextDuesAmount)
        Me.BackstageViewClientControl8.Controls.Add(Me.LabelControl11)
        Me.BackstageViewClientControl8.Location = New System.Drawing.Point(197, 0)
        Me.BackstageViewClientControl8.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BackstageViewClientControl8.Name = "BackstageViewClientControl8"
        Me.BackstageViewClientControl8.Size = New System.Drawing.Size(964, 614)
        Me.BackstageViewClientControl8.TabIndex = 8
        '
        'btnUpdateNextDues
        '
        Me.btnUpdateNextDues.Location = New System.Drawing.Point(318, 7)
        Me.btnUpdateNextDues.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnUpdateNextDues.Name = "btnUpdateNextDues"
        Me.btnUpdateNextDues.Size = New System.Drawing.Size(87, 28)
        Me.btnUpdateNextDues.TabIndex = 4
        Me.btnUpdateNextDues.Text = "Update..."
        '
        'txtNextDuesAmount
        '
        Me.txtNextDuesAmount.Location = New System.Drawing.Point(195, 10)
        Me.txtNextDuesAmount.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtNextDuesAmount.Name = "txtNextDuesAmount"
        Me.txtNextDuesAmount.Size = New System.Drawing.Size(117, 22)
        Me.txtNextDuesAmount.TabIndex = 3
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(10, 14)
        Me.LabelControl11.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(180, 16)
        Me.LabelControl11.TabIndex = 2
        Me.LabelControl11.Text = "Next assessment/dues amount:"
        '
        'BackstageViewClientControl9
        '
        Me.BackstageViewClientControl9.Location = New System.Drawing.Point(197, 0)
        Me.BackstageViewClientControl9.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.BackstageViewClientControl9.Name = "BackstageViewClientControl9"
        Me.BackstageViewClientControl9.Size = New System.Drawing.Size(964, 614)
        Me.BackstageViewClientControl9.TabIndex = 9
        '
        'tbPrimaryOwner
        '
        Me.tbPrimaryOwner.Caption = "Primary Owner"
        Me.tbPrimaryOwner.ContentControl = Me.BackstageViewClientControl1
        Me.tbPrimaryOwner.Name = "tbPrimaryOwner"
        Me.tbPrimaryOwner.Selected = True
        '
        'tbEmergencyContacts
        '
        Me.tbEmergencyContacts.Caption = "Emergency Contacts"
        Me.tbEmergencyContacts.ContentControl = Me.BackstageViewClientControl2
        Me.tbEmergencyContacts.Name = "tbEmergencyContacts"
        '
        'tbDocuments
        '
        Me.tbDocuments.Caption = "Documents"
        Me.tbDocuments.ContentControl = Me.BackstageViewClientControl3
        Me.tbDocuments.Name = "tbDocuments"
        '
        'tbExceptions
        '
        Me.tbExceptions.Caption = "Exceptions"
        Me.tbExceptions.ContentControl = Me.BackstageViewClientControl4
        Me.tbExceptions.Name = "tbExceptions"
        '
        'tbNotes
        '
        Me.tbNotes.Caption = "Notes"
        Me.tbNotes.ContentControl = Me.BackstageViewClientControl5
        Me.tbNotes.Name = "tbNotes"
        '
        'tbCustomFields
        '
        Me.tbCustomFields.Caption = "Custom Fields"
        Me.tbCustomFields.ContentControl = Me.BackstageViewClientControl6
        Me.tbCustomFields.Name = "tbCustomFields"
        '
        'tbWebAccess
        '
        Me.tbWebAccess.Caption = "Web Access"
        Me.tbWebAccess.ContentControl = Me.BackstageViewClientControl7
        Me.tbWebAccess.Name = "tbWebAccess"
        '
        'tbMiscellaneous
        '
        Me.tbMiscellaneous.Caption = "Miscellaneous"
        Me.tbMiscellaneous.ContentControl = Me.BackstageViewClientControl8
        Me.tbMiscellaneous.Name = "tbMiscellaneous"
        '
        'tbCollections
        '
        Me.tbCollections.Caption = "Collections"
        Me.tbCollections.ContentControl = Me.BackstageViewClientControl9
        Me.tbCollections.Name = "tbCollections"
        Me.tbCollections.Visible = False
        '
        'ImageCollection1
        '
        Me.ImageCollection1.ImageStream = CType(resources.GetObject("ImageCollection1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
        Me.ImageCollection1.Images.SetKeyName(0, "Untitled1.png")
        Me.ImageCollection1.Images.SetKeyName(1, "Untitled2.png")
        '
        'frmDXUnitAccountEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1161, 768)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(836, 484)
        Me.Name = "frmDXUnitAccountEntry"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Owner Account Entry"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.txtOfficialDeedNames.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPriorAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHold.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlternateStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAlternateStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSecurityCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAccountNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.tabMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMain.ResumeLayout(False)
        Me.BackstageViewClientControl1.ResumeLayout(False)
        Me.BackstageViewClientControl2.ResumeLayout(False)
        Me.BackstageViewClientControl3.ResumeLayout(False)
        Me.BackstageViewClientControl4.ResumeLayout(False)
        Me.BackstageViewClientControl5.ResumeLayout(False)
        Me.BackstageViewClientControl6.ResumeLayout(False)
        Me.pnlCFBack.ResumeLayout(False)
        CType(Me.pnlCFData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackstageViewClientControl7.ResumeLayout(False)
        Me.BackstageViewClientControl7.PerformLayout()
        CType(Me.chkWebLoginEnabled.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSetWebLoginManually.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BackstageViewClientControl8.ResumeLayout(False)
        Me.BackstageViewClientControl8.PerformLayout()
        CType(Me.txtNextDuesAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ImageCollection1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents tabMain As DevExpress.XtraBars.Ribbon.BackstageViewControl
    Friend WithEvents txtAccountNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents dtpStart As ControlsLib.BMDatePickerDOB
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents cmbAlternateStatus As ControlsLib.BMComboBox
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSecurityCode As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkHold As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtPriorAccountNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtOfficialDeedNames As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BackstageViewClientControl1 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents tbPrimaryOwner As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewClientControl2 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents tbEmergencyContacts As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewClientControl3 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents tbDocuments As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewClientControl4 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents tbExceptions As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewClientControl5 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents tbNotes As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewClientControl6 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents tbCustomFields As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewClientControl7 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents tbWebAccess As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewClientControl8 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents tbMiscellaneous As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents BackstageViewClientControl9 As DevExpress.XtraBars.Ribbon.BackstageViewClientControl
    Friend WithEvents tbCollections As DevExpress.XtraBars.Ribbon.BackstageViewTabItem
    Friend WithEvents dtpEnd As ControlsLib.BMDatePickerDOB
    Friend WithEvents uNotes As Notes.ucNotes
    Friend WithEvents pnlCFData As DevExpress.XtraEditors.PanelControl
    Friend WithEvents pnlCFBack As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents chkWebLoginEnabled As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkSetWebLoginManually As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblLoginStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnUpdateNextDues As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtNextDuesAmount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Private WithEvents ImageCollection1 As DevExpress.Utils.ImageCollection
    Private WithEvents uCnt As ucDXContact
    Friend WithEvents uEmergContacts As ucEmergencyContacts
    Friend WithEvents uExceptions As ucExceptions
    Friend WithEvents uDocs As CaliberDocuments.ucDXDocuments
End Class
