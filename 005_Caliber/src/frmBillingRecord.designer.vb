Partial Class frmBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBillingRecord))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtName = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPostingCodes = New ControlsLib.BMComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtAmount = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkACH = New ControlsLib.TGCheckBox()
        Me.cboCalcTypes = New ControlsLib.BMComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dtpStart = New ControlsLib.BMDatePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dtpEnd = New ControlsLib.BMDatePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboFrequencies = New ControlsLib.BMComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboPostingDays = New ControlsLib.BMComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cboCostCenters = New ControlsLib.BMComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboBilledItemTypes = New ControlsLib.BMComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.rAuto = New System.Windows.Forms.RadioButton()
        Me.rFixed = New System.Windows.Forms.RadioButton()
        Me.txtFixed = New ControlsLib.DJTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSQFT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBillingValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRentalAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiEditSelections = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSelectAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiClearAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiRecordCountLabel = New DevExpress.XtraBars.BarStaticItem()
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.bbiCopy = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiSave = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPreview = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.cboAssets = New ControlsLib.BMComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkAppend = New ControlsLib.TGCheckBox()
        Me.cboTransactionAccounts = New ControlsLib.BMComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblNPDLabel = New System.Windows.Forms.Label()
        Me.lblNextPostingDate = New System.Windows.Forms.Label()
        Me.pnlBR1 = New System.Windows.Forms.Panel()
        Me.pnlBR2 = New System.Windows.Forms.Panel()
        Me.pnlPostingDate = New System.Windows.Forms.Panel()
        Me.txtRefNum = New ControlsLib.DJTextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.dtpPostingDate = New ControlsLib.BMDatePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.btnChangePostDate = New ControlsLib.DJButton()
        Me.chkAssessment = New ControlsLib.TGCheckBox()
        Me.cboRounding = New ControlsLib.BMComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.pnlRounding = New System.Windows.Forms.Panel()
        Me.bwLoadUnits = New System.ComponentModel.BackgroundWorker()
        Me.rRegularAssessments = New System.Windows.Forms.RadioButton()
        Me.rSpecialAssessments = New System.Windows.Forms.RadioButton()
        Me.pnlAssessments = New System.Windows.Forms.Panel()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlRental = New System.Windows.Forms.Panel()
        Me.rdoRentalGroups = New System.Windows.Forms.RadioButton()
        Me.rdoRentalUnits = New System.Windows.Forms.RadioButton()
        Me.pbHelpBillingRecord = New System.Windows.Forms.PictureBox()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCalcTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCalcTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFrequencies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboFrequencies.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPostingDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBilledItemTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBilledItemTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFixed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAssets.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAppend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAppend.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTransactionAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTransactionAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBR1.SuspendLayout()
        Me.pnlBR2.SuspendLayout()
        Me.pnlPostingDate.SuspendLayout()
        CType(Me.txtRefNum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnChangePostDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessment.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRounding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRounding.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRounding.SuspendLayout()
        Me.pnlAssessments.SuspendLayout()
        Me.pnlRental.SuspendLayout()
        CType(Me.pbHelpBillingRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(11, 60)
        Me.txtName.Margin = New System.Windows.Forms.Padding(4)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(212, 22)
        Me.txtName.TabIndex = 1
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(240, 40)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 17)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Posting Code:"
        '
        'cboPostingCodes
        '
        Me.cboPostingCodes.AutoCompleteCustomSource = CType(resources.GetObject("cboPostingCodes.AutoCompleteCustomSource"), Object)
        Me.cboPostingCodes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPostingCodes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboPostingCodes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPostingCodes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboPostingCodes.DropDownWidth = 0
        Me.cboPostingCodes.DroppedDown = False
        Me.cboPostingCodes.FormattingEnabled = False
        Me.cboPostingCodes.Location = New System.Drawing.Point(244, 60)
        Me.cboPostingCodes.Margin = New System.Windows.Forms.Padding(4)
        Me.cboPostingCodes.MaxDropDownItems = 7
        Me.cboPostingCodes.Name = "cboPostingCodes"
        Me.cboPostingCodes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPostingCodes.Size = New System.Drawing.Size(191, 22)
        Me.cboPostingCodes.Sorted = False
        Me.cboPostingCodes.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(785, 64)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(16, 17)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "$"
        '
        'txtAmount
        '
        Me.txtAmount.AcceptsReturn = False
        Me.txtAmount.AutoCompleteCustomSource = Nothing
        Me.txtAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtAmount.Location = New System.Drawing.Point(805, 60)
        Me.txtAmount.Margin = New System.Windows.Forms.Padding(4)
        Me.txtAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.PasswordChar = ""
        Me.txtAmount.ShortCutsEnabled = False
        Me.txtAmount.Size = New System.Drawing.Size(75, 22)
        Me.txtAmount.TabIndex = 4
        Me.txtAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(801, 40)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Amount:"
        '
        'chkACH
        '
        Me.chkACH.AutoCheck = False
        Me.chkACH.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACH.Enabled = False
        Me.chkACH.Location = New System.Drawing.Point(442, 64)
        Me.chkACH.Margin = New System.Windows.Forms.Padding(4)
        Me.chkACH.Name = "chkACH"
        Me.chkACH.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkACH.Properties.Appearance.Options.UseBackColor = True
        Me.chkACH.Properties.Appearance.Options.UseTextOptions = True
        Me.chkACH.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACH.Properties.Caption = "ACH"
        Me.chkACH.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkACH.Size = New System.Drawing.Size(60, 20)
        Me.chkACH.TabIndex = 8
        Me.chkACH.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkACH.UseVisualStyleBackColor = False
        '
        'cboCalcTypes
        '
        Me.cboCalcTypes.AutoCompleteCustomSource = CType(resources.GetObject("cboCalcTypes.AutoCompleteCustomSource"), Object)
        Me.cboCalcTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCalcTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCalcTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCalcTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboCalcTypes.DropDownWidth = 0
        Me.cboCalcTypes.DroppedDown = False
        Me.cboCalcTypes.FormattingEnabled = False
        Me.cboCalcTypes.Location = New System.Drawing.Point(519, 121)
        Me.cboCalcTypes.Margin = New System.Windows.Forms.Padding(4)
        Me.cboCalcTypes.MaxDropDownItems = 7
        Me.cboCalcTypes.Name = "cboCalcTypes"
        Me.cboCalcTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCalcTypes.Size = New System.Drawing.Size(158, 22)
        Me.cboCalcTypes.Sorted = False
        Me.cboCalcTypes.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(519, 101)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 17)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "Calculation Type:"
        '
        'dtpStart
        '
        Me.dtpStart.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpStart.Checked = False
        Me.dtpStart.CustomFormat = "d"
        Me.dtpStart.DisplayWhenDisabled = False
        Me.dtpStart.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpStart.Format = Nothing
        Me.dtpStart.Location = New System.Drawing.Point(10, 25)
        Me.dtpStart.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.OverrideParentEnabledCheck = False
        Me.dtpStart.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStart.Properties.NullText = " "
        Me.dtpStart.ShowCheckBox = False
        Me.dtpStart.Size = New System.Drawing.Size(122, 22)
        Me.dtpStart.TabIndex = 0
        Me.dtpStart.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(6, 5)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(76, 17)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Start Date:"
        '
        'dtpEnd
        '
        Me.dtpEnd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpEnd.Checked = False
        Me.dtpEnd.CustomFormat = "d"
        Me.dtpEnd.DisplayWhenDisabled = False
        Me.dtpEnd.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpEnd.Format = Nothing
        Me.dtpEnd.Location = New System.Drawing.Point(145, 25)
        Me.dtpEnd.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.OverrideParentEnabledCheck = False
        Me.dtpEnd.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpEnd.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpEnd.Properties.NullText = " "
        Me.dtpEnd.ShowCheckBox = False
        Me.dtpEnd.Size = New System.Drawing.Size(122, 22)
        Me.dtpEnd.TabIndex = 1
        Me.dtpEnd.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(141, 5)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(84, 17)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Expire Date:"
        '
        'cboFrequencies
        '
        Me.cboFrequencies.AutoCompleteCustomSource = CType(resources.GetObject("cboFrequencies.AutoCompleteCustomSource"), Object)
        Me.cboFrequencies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboFrequencies.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFrequencies.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboFrequencies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboFrequencies.DropDownWidth = 0
        Me.cboFrequencies.DroppedDown = False
        Me.cboFrequencies.FormattingEnabled = False
        CType(Me.cboFrequencies.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Monthly")
        CType(Me.cboFrequencies.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Quarterly")
        CType(Me.cboFrequencies.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Semi-Annually")
        CType(Me.cboFrequencies.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Annually")
        Me.cboFrequencies.Location = New System.Drawing.Point(10, 88)
        Me.cboFrequencies.Margin = New System.Windows.Forms.Padding(4)
        Me.cboFrequencies.MaxDropDownItems = 7
        Me.cboFrequencies.Name = "cboFrequencies"
        Me.cboFrequencies.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboFrequencies.Size = New System.Drawing.Size(122, 22)
        Me.cboFrequencies.Sorted = False
        Me.cboFrequencies.TabIndex = 2
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(6, 68)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(78, 17)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Frequency:"
        '
        'cboPostingDays
        '
        Me.cboPostingDays.AutoCompleteCustomSource = CType(resources.GetObject("cboPostingDays.AutoCompleteCustomSource"), Object)
        Me.cboPostingDays.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPostingDays.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboPostingDays.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPostingDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboPostingDays.DropDownWidth = 0
        Me.cboPostingDays.DroppedDown = False
        Me.cboPostingDays.FormattingEnabled = False
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("1")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("2")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("3")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("4")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("5")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("6")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("7")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("8")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("9")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("10")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("11")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("12")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("13")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("14")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("15")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("16")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("17")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("18")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("19")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("20")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("21")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("22")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("23")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("24")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("25")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("26")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("27")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("28")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("29")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("30")
        CType(Me.cboPostingDays.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("31")
        Me.cboPostingDays.Location = New System.Drawing.Point(145, 88)
        Me.cboPostingDays.Margin = New System.Windows.Forms.Padding(4)
        Me.cboPostingDays.MaxDropDownItems = 7
        Me.cboPostingDays.Name = "cboPostingDays"
        Me.cboPostingDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPostingDays.Size = New System.Drawing.Size(122, 22)
        Me.cboPostingDays.Sorted = False
        Me.cboPostingDays.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(141, 68)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(87, 17)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Posting Day:"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Location = New System.Drawing.Point(11, 121)
        Me.txtDescription.Margin = New System.Windows.Forms.Padding(4)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(212, 89)
        Me.txtDescription.TabIndex = 5
        Me.txtDescription.WordWrap = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(8, 101)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(81, 17)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "Description:"
        '
        'cboCostCenters
        '
        Me.cboCostCenters.AutoCompleteCustomSource = CType(resources.GetObject("cboCostCenters.AutoCompleteCustomSource"), Object)
        Me.cboCostCenters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboCostCenters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboCostCenters.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboCostCenters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboCostCenters.DropDownWidth = 0
        Me.cboCostCenters.DroppedDown = False
        Me.cboCostCenters.FormattingEnabled = False
        Me.cboCostCenters.Location = New System.Drawing.Point(519, 184)
        Me.cboCostCenters.Margin = New System.Windows.Forms.Padding(4)
        Me.cboCostCenters.MaxDropDownItems = 7
        Me.cboCostCenters.Name = "cboCostCenters"
        Me.cboCostCenters.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboCostCenters.Size = New System.Drawing.Size(158, 22)
        Me.cboCostCenters.Sorted = False
        Me.cboCostCenters.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(519, 164)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(86, 17)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Cost Center:"
        '
        'cboBilledItemTypes
        '
        Me.cboBilledItemTypes.AutoCompleteCustomSource = CType(resources.GetObject("cboBilledItemTypes.AutoCompleteCustomSource"), Object)
        Me.cboBilledItemTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboBilledItemTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboBilledItemTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboBilledItemTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboBilledItemTypes.DropDownWidth = 0
        Me.cboBilledItemTypes.DroppedDown = False
        Me.cboBilledItemTypes.FormattingEnabled = False
        CType(Me.cboBilledItemTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Units")
        CType(Me.cboBilledItemTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Billable Asset")
        CType(Me.cboBilledItemTypes.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Other")
        Me.cboBilledItemTypes.Location = New System.Drawing.Point(11, 249)
        Me.cboBilledItemTypes.Margin = New System.Windows.Forms.Padding(4)
        Me.cboBilledItemTypes.MaxDropDownItems = 7
        Me.cboBilledItemTypes.Name = "cboBilledItemTypes"
        Me.cboBilledItemTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboBilledItemTypes.Size = New System.Drawing.Size(212, 22)
        Me.cboBilledItemTypes.Sorted = False
        Me.cboBilledItemTypes.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(8, 229)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 17)
        Me.Label12.TabIndex = 27
        Me.Label12.Text = "Billed Item Type:"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Location = New System.Drawing.Point(6, 8)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(132, 17)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "Number of Records:"
        '
        'rAuto
        '
        Me.rAuto.AutoSize = True
        Me.rAuto.BackColor = System.Drawing.Color.Transparent
        Me.rAuto.Checked = True
        Me.rAuto.Location = New System.Drawing.Point(21, 30)
        Me.rAuto.Margin = New System.Windows.Forms.Padding(4)
        Me.rAuto.Name = "rAuto"
        Me.rAuto.Size = New System.Drawing.Size(179, 21)
        Me.rAuto.TabIndex = 1
        Me.rAuto.TabStop = True
        Me.rAuto.Text = "Automatically Computed"
        Me.rAuto.UseVisualStyleBackColor = False
        '
        'rFixed
        '
        Me.rFixed.AutoSize = True
        Me.rFixed.BackColor = System.Drawing.Color.Transparent
        Me.rFixed.Location = New System.Drawing.Point(21, 59)
        Me.rFixed.Margin = New System.Windows.Forms.Padding(4)
        Me.rFixed.Name = "rFixed"
        Me.rFixed.Size = New System.Drawing.Size(65, 21)
        Me.rFixed.TabIndex = 2
        Me.rFixed.Text = "Fixed "
        Me.rFixed.UseVisualStyleBackColor = False
        '
        'txtFixed
        '
        Me.txtFixed.AcceptsReturn = False
        Me.txtFixed.AutoCompleteCustomSource = Nothing
        Me.txtFixed.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFixed.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFixed.Enabled = False
        Me.txtFixed.Location = New System.Drawing.Point(99, 58)
        Me.txtFixed.Margin = New System.Windows.Forms.Padding(4)
        Me.txtFixed.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFixed.Name = "txtFixed"
        Me.txtFixed.PasswordChar = ""
        Me.txtFixed.ShortCutsEnabled = False
        Me.txtFixed.Size = New System.Drawing.Size(92, 22)
        Me.txtFixed.TabIndex = 3
        Me.txtFixed.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Location = New System.Drawing.Point(8, 360)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 17)
        Me.Label14.TabIndex = 33
        Me.Label14.Text = "Applies to:"
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 7.8!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.ColumnHeadersHeight = 22
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colGroup, Me.colUnitNum, Me.colAddress, Me.colUnitNumber, Me.colSQFT, Me.colBillingValue, Me.colRentalAmount, Me.colFill})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 7.8!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.Margin = New System.Windows.Forms.Padding(4)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidth = 51
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(909, 192)
        Me.dgMain.TabIndex = 19
        Me.dgMain.TabStop = False
        '
        'colGroup
        '
        Me.colGroup.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colGroup.HeaderText = "Group"
        Me.colGroup.MinimumWidth = 6
        Me.colGroup.Name = "colGroup"
        Me.colGroup.ReadOnly = True
        Me.colGroup.Width = 74
        '
        'colUnitNum
        '
        Me.colUnitNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUnitNum.HeaderText = "Lot #"
        Me.colUnitNum.MinimumWidth = 6
        Me.colUnitNum.Name = "colUnitNum"
        Me.colUnitNum.ReadOnly = True
        Me.colUnitNum.Width = 70
        '
        'colAddress
        '
        Me.colAddress.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAddress.HeaderText = "Address"
        Me.colAddress.MinimumWidth = 6
        Me.colAddress.Name = "colAddress"
        Me.colAddress.ReadOnly = True
        Me.colAddress.Width = 84
        '
        'colUnitNumber
        '
        Me.colUnitNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUnitNumber.HeaderText = "Unit #"
        Me.colUnitNumber.MinimumWidth = 65
        Me.colUnitNumber.Name = "colUnitNumber"
        Me.colUnitNumber.ReadOnly = True
        Me.colUnitNumber.Width = 74
        '
        'colSQFT
        '
        Me.colSQFT.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colSQFT.HeaderText = "SQ FT"
        Me.colSQFT.MinimumWidth = 6
        Me.colSQFT.Name = "colSQFT"
        Me.colSQFT.ReadOnly = True
        Me.colSQFT.Width = 73
        '
        'colBillingValue
        '
        Me.colBillingValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colBillingValue.HeaderText = "Billing Value"
        Me.colBillingValue.MinimumWidth = 6
        Me.colBillingValue.Name = "colBillingValue"
        Me.colBillingValue.ReadOnly = True
        Me.colBillingValue.Width = 104
        '
        'colRentalAmount
        '
        Me.colRentalAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colRentalAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.colRentalAmount.HeaderText = "Rental Amount"
        Me.colRentalAmount.MinimumWidth = 6
        Me.colRentalAmount.Name = "colRentalAmount"
        Me.colRentalAmount.ReadOnly = True
        Me.colRentalAmount.Width = 127
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.MinimumWidth = 6
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.StandaloneBarDockControl1)
        Me.Panel1.Controls.Add(Me.dgMain)
        Me.Panel1.Location = New System.Drawing.Point(11, 380)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(909, 229)
        Me.Panel1.TabIndex = 35
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 194)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Margin = New System.Windows.Forms.Padding(4)
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(909, 35)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiEditSelections, Me.bbiSelectAll, Me.bbiClearAll, Me.BarButtonItem1, Me.bbiRecordCountLabel, Me.bbiCopy, Me.bbiSave, Me.bbiPreview, Me.bbiPrint})
        Me.BarManager1.MaxItemId = 9
        '
        'Bar1
        '
        Me.Bar1.BarName = "Selections"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEditSelections), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSelectAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiClearAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRecordCountLabel)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar1.Text = "Selections"
        '
        'bbiEditSelections
        '
        Me.bbiEditSelections.Caption = "Edit Selections"
        Me.bbiEditSelections.Id = 0
        Me.bbiEditSelections.ImageOptions.Image = CType(resources.GetObject("bbiEditSelections.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiEditSelections.ImageOptions.LargeImage = CType(resources.GetObject("bbiEditSelections.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiEditSelections.Name = "bbiEditSelections"
        Me.bbiEditSelections.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiSelectAll
        '
        Me.bbiSelectAll.Caption = "Select All"
        Me.bbiSelectAll.Id = 1
        Me.bbiSelectAll.ImageOptions.Image = CType(resources.GetObject("bbiSelectAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiSelectAll.ImageOptions.LargeImage = CType(resources.GetObject("bbiSelectAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiSelectAll.Name = "bbiSelectAll"
        Me.bbiSelectAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiClearAll
        '
        Me.bbiClearAll.Caption = "Clear All"
        Me.bbiClearAll.Id = 2
        Me.bbiClearAll.ImageOptions.Image = CType(resources.GetObject("bbiClearAll.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiClearAll.ImageOptions.LargeImage = CType(resources.GetObject("bbiClearAll.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiClearAll.Name = "bbiClearAll"
        Me.bbiClearAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiRecordCountLabel
        '
        Me.bbiRecordCountLabel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbiRecordCountLabel.Caption = "Record Count: 0"
        Me.bbiRecordCountLabel.Id = 4
        Me.bbiRecordCountLabel.Name = "bbiRecordCountLabel"
        '
        'Bar2
        '
        Me.Bar2.BarName = "Custom 3"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCopy), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiSave), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPreview, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrint, True)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Custom 3"
        '
        'bbiCopy
        '
        Me.bbiCopy.AccessibleName = "tsbCopy"
        Me.bbiCopy.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiCopy.Caption = "Create Copy of this Billing Record"
        Me.bbiCopy.Hint = "Create Copy of this Billing Record"
        Me.bbiCopy.Id = 5
        Me.bbiCopy.ImageOptions.Image = CType(resources.GetObject("bbiCopy.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiCopy.Name = "bbiCopy"
        Me.bbiCopy.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiSave
        '
        Me.bbiSave.AccessibleName = "tsbSave"
        Me.bbiSave.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiSave.Caption = "Save Billing Record"
        Me.bbiSave.Enabled = False
        Me.bbiSave.Hint = "Save Billing Record"
        Me.bbiSave.Id = 6
        Me.bbiSave.ImageOptions.Image = CType(resources.GetObject("bbiSave.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiSave.Name = "bbiSave"
        Me.bbiSave.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiPreview
        '
        Me.bbiPreview.AccessibleName = "tsbPreview"
        Me.bbiPreview.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiPreview.Caption = "Preview Next Run"
        Me.bbiPreview.Hint = "Preview Next Run"
        Me.bbiPreview.Id = 7
        Me.bbiPreview.ImageOptions.Image = CType(resources.GetObject("bbiPreview.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiPreview.Name = "bbiPreview"
        Me.bbiPreview.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbiPrint
        '
        Me.bbiPrint.AccessibleName = "tsbPrintReport"
        Me.bbiPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiPrint.Caption = "Print Report"
        Me.bbiPrint.Hint = "Print Report"
        Me.bbiPrint.Id = 8
        Me.bbiPrint.ImageOptions.Image = CType(resources.GetObject("bbiPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiPrint.Name = "bbiPrint"
        Me.bbiPrint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlTop.Size = New System.Drawing.Size(931, 37)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 658)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(931, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 37)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 621)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(931, 37)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 621)
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Id = 3
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(828, 619)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(92, 34)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(728, 619)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(92, 34)
        Me.btnSave.TabIndex = 15
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'cboAssets
        '
        Me.cboAssets.AutoCompleteCustomSource = CType(resources.GetObject("cboAssets.AutoCompleteCustomSource"), Object)
        Me.cboAssets.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboAssets.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboAssets.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAssets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboAssets.DropDownWidth = 0
        Me.cboAssets.DroppedDown = False
        Me.cboAssets.Enabled = False
        Me.cboAssets.FormattingEnabled = False
        Me.cboAssets.Location = New System.Drawing.Point(244, 249)
        Me.cboAssets.Margin = New System.Windows.Forms.Padding(4)
        Me.cboAssets.MaxDropDownItems = 7
        Me.cboAssets.Name = "cboAssets"
        Me.cboAssets.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAssets.Size = New System.Drawing.Size(268, 22)
        Me.cboAssets.Sorted = False
        Me.cboAssets.TabIndex = 11
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Location = New System.Drawing.Point(240, 229)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(87, 17)
        Me.Label15.TabIndex = 39
        Me.Label15.Text = "Billable Asset:"
        '
        'chkAppend
        '
        Me.chkAppend.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkAppend.AutoCheck = False
        Me.chkAppend.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAppend.Location = New System.Drawing.Point(11, 282)
        Me.chkAppend.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAppend.Name = "chkAppend"
        Me.chkAppend.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAppend.Properties.Appearance.Options.UseBackColor = True
        Me.chkAppend.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAppend.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAppend.Properties.Caption = "Append Description/Name based on Frequency (e.g. 'July 2009 Dues', '2010 Special " &
    "Assessment')"
        Me.chkAppend.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAppend.Size = New System.Drawing.Size(685, 20)
        Me.chkAppend.TabIndex = 12
        Me.chkAppend.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAppend.UseVisualStyleBackColor = False
        '
        'cboTransactionAccounts
        '
        Me.cboTransactionAccounts.AutoCompleteCustomSource = CType(resources.GetObject("cboTransactionAccounts.AutoCompleteCustomSource"), Object)
        Me.cboTransactionAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboTransactionAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboTransactionAccounts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTransactionAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboTransactionAccounts.DropDownWidth = 0
        Me.cboTransactionAccounts.DroppedDown = False
        Me.cboTransactionAccounts.FormattingEnabled = False
        Me.cboTransactionAccounts.Location = New System.Drawing.Point(519, 60)
        Me.cboTransactionAccounts.Margin = New System.Windows.Forms.Padding(4)
        Me.cboTransactionAccounts.MaxDropDownItems = 7
        Me.cboTransactionAccounts.Name = "cboTransactionAccounts"
        Me.cboTransactionAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTransactionAccounts.Size = New System.Drawing.Size(258, 22)
        Me.cboTransactionAccounts.Sorted = False
        Me.cboTransactionAccounts.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Location = New System.Drawing.Point(515, 40)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(139, 17)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Transaction Account:"
        '
        'lblNPDLabel
        '
        Me.lblNPDLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNPDLabel.AutoSize = True
        Me.lblNPDLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblNPDLabel.Location = New System.Drawing.Point(8, 628)
        Me.lblNPDLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNPDLabel.Name = "lblNPDLabel"
        Me.lblNPDLabel.Size = New System.Drawing.Size(124, 17)
        Me.lblNPDLabel.TabIndex = 44
        Me.lblNPDLabel.Text = "Next Posting Date:"
        '
        'lblNextPostingDate
        '
        Me.lblNextPostingDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNextPostingDate.AutoSize = True
        Me.lblNextPostingDate.BackColor = System.Drawing.Color.Transparent
        Me.lblNextPostingDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNextPostingDate.Location = New System.Drawing.Point(126, 628)
        Me.lblNextPostingDate.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNextPostingDate.Name = "lblNextPostingDate"
        Me.lblNextPostingDate.Size = New System.Drawing.Size(145, 17)
        Me.lblNextPostingDate.TabIndex = 45
        Me.lblNextPostingDate.Text = "lblNextPostingDate"
        '
        'pnlBR1
        '
        Me.pnlBR1.BackColor = System.Drawing.Color.Transparent
        Me.pnlBR1.Controls.Add(Me.cboPostingDays)
        Me.pnlBR1.Controls.Add(Me.Label9)
        Me.pnlBR1.Controls.Add(Me.cboFrequencies)
        Me.pnlBR1.Controls.Add(Me.Label8)
        Me.pnlBR1.Controls.Add(Me.dtpEnd)
        Me.pnlBR1.Controls.Add(Me.Label7)
        Me.pnlBR1.Controls.Add(Me.dtpStart)
        Me.pnlBR1.Controls.Add(Me.Label6)
        Me.pnlBR1.Location = New System.Drawing.Point(234, 96)
        Me.pnlBR1.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBR1.Name = "pnlBR1"
        Me.pnlBR1.Size = New System.Drawing.Size(278, 129)
        Me.pnlBR1.TabIndex = 6
        '
        'pnlBR2
        '
        Me.pnlBR2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBR2.BackColor = System.Drawing.Color.Transparent
        Me.pnlBR2.Controls.Add(Me.txtFixed)
        Me.pnlBR2.Controls.Add(Me.rFixed)
        Me.pnlBR2.Controls.Add(Me.rAuto)
        Me.pnlBR2.Controls.Add(Me.Label13)
        Me.pnlBR2.Location = New System.Drawing.Point(704, 252)
        Me.pnlBR2.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlBR2.Name = "pnlBR2"
        Me.pnlBR2.Size = New System.Drawing.Size(216, 98)
        Me.pnlBR2.TabIndex = 14
        '
        'pnlPostingDate
        '
        Me.pnlPostingDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlPostingDate.BackColor = System.Drawing.Color.Transparent
        Me.pnlPostingDate.Controls.Add(Me.txtRefNum)
        Me.pnlPostingDate.Controls.Add(Me.Label18)
        Me.pnlPostingDate.Controls.Add(Me.dtpPostingDate)
        Me.pnlPostingDate.Controls.Add(Me.Label17)
        Me.pnlPostingDate.Location = New System.Drawing.Point(15, 616)
        Me.pnlPostingDate.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlPostingDate.Name = "pnlPostingDate"
        Me.pnlPostingDate.Size = New System.Drawing.Size(48, 12)
        Me.pnlPostingDate.TabIndex = 17
        Me.pnlPostingDate.Visible = False
        '
        'txtRefNum
        '
        Me.txtRefNum.AcceptsReturn = False
        Me.txtRefNum.AutoCompleteCustomSource = Nothing
        Me.txtRefNum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRefNum.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRefNum.Location = New System.Drawing.Point(52, 6)
        Me.txtRefNum.Margin = New System.Windows.Forms.Padding(4)
        Me.txtRefNum.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRefNum.Name = "txtRefNum"
        Me.txtRefNum.PasswordChar = ""
        Me.txtRefNum.ShortCutsEnabled = False
        Me.txtRefNum.Size = New System.Drawing.Size(104, 22)
        Me.txtRefNum.TabIndex = 20
        Me.txtRefNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(4, 11)
        Me.Label18.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 17)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "Ref #:"
        '
        'dtpPostingDate
        '
        Me.dtpPostingDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpPostingDate.Checked = False
        Me.dtpPostingDate.CustomFormat = "d"
        Me.dtpPostingDate.DisplayWhenDisabled = False
        Me.dtpPostingDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpPostingDate.Format = Nothing
        Me.dtpPostingDate.Location = New System.Drawing.Point(374, 6)
        Me.dtpPostingDate.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpPostingDate.Name = "dtpPostingDate"
        Me.dtpPostingDate.OverrideParentEnabledCheck = False
        Me.dtpPostingDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPostingDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpPostingDate.Properties.NullText = " "
        Me.dtpPostingDate.ShowCheckBox = False
        Me.dtpPostingDate.Size = New System.Drawing.Size(122, 22)
        Me.dtpPostingDate.TabIndex = 21
        Me.dtpPostingDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(278, 11)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(91, 17)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Posting Date:"
        '
        'btnChangePostDate
        '
        Me.btnChangePostDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnChangePostDate.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangePostDate.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnChangePostDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChangePostDate.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangePostDate.ImageKey = ""
        Me.btnChangePostDate.ImageOptions.ImageIndex = 3
        Me.btnChangePostDate.ImageOptions.ImageList = Me.ImageList1
        Me.btnChangePostDate.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnChangePostDate.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnChangePostDate.Location = New System.Drawing.Point(429, 619)
        Me.btnChangePostDate.Margin = New System.Windows.Forms.Padding(4)
        Me.btnChangePostDate.Name = "btnChangePostDate"
        Me.btnChangePostDate.Size = New System.Drawing.Size(92, 29)
        Me.btnChangePostDate.TabIndex = 18
        Me.btnChangePostDate.TabStop = False
        Me.btnChangePostDate.Text = "Change"
        Me.btnChangePostDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangePostDate.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChangePostDate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnChangePostDate.UseVisualStyleBackColor = False
        '
        'chkAssessment
        '
        Me.chkAssessment.AutoCheck = False
        Me.chkAssessment.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessment.Location = New System.Drawing.Point(11, 329)
        Me.chkAssessment.Margin = New System.Windows.Forms.Padding(4)
        Me.chkAssessment.Name = "chkAssessment"
        Me.chkAssessment.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAssessment.Properties.Appearance.Options.UseBackColor = True
        Me.chkAssessment.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAssessment.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssessment.Properties.Caption = "This billing record represents"
        Me.chkAssessment.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssessment.Size = New System.Drawing.Size(219, 20)
        Me.chkAssessment.TabIndex = 13
        Me.chkAssessment.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessment.UseVisualStyleBackColor = False
        '
        'cboRounding
        '
        Me.cboRounding.AutoCompleteCustomSource = CType(resources.GetObject("cboRounding.AutoCompleteCustomSource"), Object)
        Me.cboRounding.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRounding.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRounding.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRounding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRounding.DropDownWidth = 0
        Me.cboRounding.DroppedDown = False
        Me.cboRounding.FormattingEnabled = False
        CType(Me.cboRounding.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Do Not Round")
        CType(Me.cboRounding.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Round to NEAREST dollar")
        CType(Me.cboRounding.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Round UP to whole dollar")
        CType(Me.cboRounding.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("Round DOWN to whole dollar")
        Me.cboRounding.Location = New System.Drawing.Point(8, 25)
        Me.cboRounding.Margin = New System.Windows.Forms.Padding(4)
        Me.cboRounding.MaxDropDownItems = 7
        Me.cboRounding.Name = "cboRounding"
        Me.cboRounding.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRounding.Size = New System.Drawing.Size(212, 22)
        Me.cboRounding.Sorted = False
        Me.cboRounding.TabIndex = 47
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Location = New System.Drawing.Point(8, 5)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(72, 17)
        Me.Label19.TabIndex = 48
        Me.Label19.Text = "Rounding:"
        '
        'pnlRounding
        '
        Me.pnlRounding.BackColor = System.Drawing.Color.Transparent
        Me.pnlRounding.Controls.Add(Me.cboRounding)
        Me.pnlRounding.Controls.Add(Me.Label19)
        Me.pnlRounding.Location = New System.Drawing.Point(694, 96)
        Me.pnlRounding.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlRounding.Name = "pnlRounding"
        Me.pnlRounding.Size = New System.Drawing.Size(226, 68)
        Me.pnlRounding.TabIndex = 49
        Me.pnlRounding.Visible = False
        '
        'bwLoadUnits
        '
        Me.bwLoadUnits.WorkerSupportsCancellation = True
        '
        'rRegularAssessments
        '
        Me.rRegularAssessments.AutoSize = True
        Me.rRegularAssessments.BackColor = System.Drawing.Color.Transparent
        Me.rRegularAssessments.Checked = True
        Me.rRegularAssessments.Location = New System.Drawing.Point(0, 0)
        Me.rRegularAssessments.Margin = New System.Windows.Forms.Padding(4)
        Me.rRegularAssessments.Name = "rRegularAssessments"
        Me.rRegularAssessments.Size = New System.Drawing.Size(192, 21)
        Me.rRegularAssessments.TabIndex = 50
        Me.rRegularAssessments.TabStop = True
        Me.rRegularAssessments.Text = "'Regular Assessment/Dues'"
        Me.rRegularAssessments.UseVisualStyleBackColor = False
        '
        'rSpecialAssessments
        '
        Me.rSpecialAssessments.AutoSize = True
        Me.rSpecialAssessments.BackColor = System.Drawing.Color.Transparent
        Me.rSpecialAssessments.Location = New System.Drawing.Point(211, 0)
        Me.rSpecialAssessments.Margin = New System.Windows.Forms.Padding(4)
        Me.rSpecialAssessments.Name = "rSpecialAssessments"
        Me.rSpecialAssessments.Size = New System.Drawing.Size(187, 21)
        Me.rSpecialAssessments.TabIndex = 51
        Me.rSpecialAssessments.Text = "'Special Assessment/Dues'"
        Me.rSpecialAssessments.UseVisualStyleBackColor = False
        '
        'pnlAssessments
        '
        Me.pnlAssessments.BackColor = System.Drawing.Color.Transparent
        Me.pnlAssessments.Controls.Add(Me.rSpecialAssessments)
        Me.pnlAssessments.Controls.Add(Me.rRegularAssessments)
        Me.pnlAssessments.Enabled = False
        Me.pnlAssessments.Location = New System.Drawing.Point(231, 328)
        Me.pnlAssessments.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlAssessments.Name = "pnlAssessments"
        Me.pnlAssessments.Size = New System.Drawing.Size(420, 22)
        Me.pnlAssessments.TabIndex = 52
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Group"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 125
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Lot #"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 125
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Address"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 125
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.HeaderText = "Unit #"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 65
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 125
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "SQ FT"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 125
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn6.HeaderText = "Billing Value"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 125
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn7.HeaderText = "Rental Amount"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Visible = False
        Me.DataGridViewTextBoxColumn7.Width = 125
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn8.HeaderText = ""
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        '
        'pnlRental
        '
        Me.pnlRental.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRental.BackColor = System.Drawing.Color.Transparent
        Me.pnlRental.Controls.Add(Me.rdoRentalGroups)
        Me.pnlRental.Controls.Add(Me.rdoRentalUnits)
        Me.pnlRental.Location = New System.Drawing.Point(702, 171)
        Me.pnlRental.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlRental.Name = "pnlRental"
        Me.pnlRental.Size = New System.Drawing.Size(216, 61)
        Me.pnlRental.TabIndex = 53
        Me.pnlRental.Visible = False
        '
        'rdoRentalGroups
        '
        Me.rdoRentalGroups.AutoSize = True
        Me.rdoRentalGroups.BackColor = System.Drawing.Color.Transparent
        Me.rdoRentalGroups.Location = New System.Drawing.Point(21, 38)
        Me.rdoRentalGroups.Margin = New System.Windows.Forms.Padding(4)
        Me.rdoRentalGroups.Name = "rdoRentalGroups"
        Me.rdoRentalGroups.Size = New System.Drawing.Size(115, 21)
        Me.rdoRentalGroups.TabIndex = 2
        Me.rdoRentalGroups.Text = "Rental Groups"
        Me.rdoRentalGroups.UseVisualStyleBackColor = False
        '
        'rdoRentalUnits
        '
        Me.rdoRentalUnits.AutoSize = True
        Me.rdoRentalUnits.BackColor = System.Drawing.Color.Transparent
        Me.rdoRentalUnits.Checked = True
        Me.rdoRentalUnits.Location = New System.Drawing.Point(21, 9)
        Me.rdoRentalUnits.Margin = New System.Windows.Forms.Padding(4)
        Me.rdoRentalUnits.Name = "rdoRentalUnits"
        Me.rdoRentalUnits.Size = New System.Drawing.Size(101, 21)
        Me.rdoRentalUnits.TabIndex = 1
        Me.rdoRentalUnits.TabStop = True
        Me.rdoRentalUnits.Text = "Rental Units"
        Me.rdoRentalUnits.UseVisualStyleBackColor = False
        '
        'pbHelpBillingRecord
        '
        Me.pbHelpBillingRecord.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelpBillingRecord.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpBillingRecord.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpBillingRecord.Image = CType(resources.GetObject("pbHelpBillingRecord.Image"), System.Drawing.Image)
        Me.pbHelpBillingRecord.Location = New System.Drawing.Point(529, 624)
        Me.pbHelpBillingRecord.Margin = New System.Windows.Forms.Padding(4)
        Me.pbHelpBillingRecord.Name = "pbHelpBillingRecord"
        Me.pbHelpBillingRecord.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpBillingRecord.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpBillingRecord.TabIndex = 125
        Me.pbHelpBillingRecord.TabStop = False
        Me.pbHelpBillingRecord.Tag = "77"
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = My.Resources.Resources.help
        Me.pbHelp.Location = New System.Drawing.Point(900, 8)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 130
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'frmBillingRecord
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(931, 658)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.pbHelpBillingRecord)
        Me.Controls.Add(Me.pnlRental)
        Me.Controls.Add(Me.chkAssessment)
        Me.Controls.Add(Me.pnlAssessments)
        Me.Controls.Add(Me.pnlRounding)
        Me.Controls.Add(Me.btnChangePostDate)
        Me.Controls.Add(Me.pnlBR2)
        Me.Controls.Add(Me.pnlBR1)
        Me.Controls.Add(Me.lblNextPostingDate)
        Me.Controls.Add(Me.lblNPDLabel)
        Me.Controls.Add(Me.cboTransactionAccounts)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.chkAppend)
        Me.Controls.Add(Me.cboAssets)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cboBilledItemTypes)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cboCostCenters)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cboCalcTypes)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkACH)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboPostingCodes)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlPostingDate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmBillingRecord"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Billing Record Details"
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingCodes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkACH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCalcTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCalcTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFrequencies.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboFrequencies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPostingDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBilledItemTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBilledItemTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFixed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAssets.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAssets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAppend.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAppend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTransactionAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTransactionAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBR1.ResumeLayout(False)
        Me.pnlBR1.PerformLayout()
        Me.pnlBR2.ResumeLayout(False)
        Me.pnlBR2.PerformLayout()
        Me.pnlPostingDate.ResumeLayout(False)
        Me.pnlPostingDate.PerformLayout()
        CType(Me.txtRefNum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpPostingDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnChangePostDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessment.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRounding.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRounding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRounding.ResumeLayout(False)
        Me.pnlRounding.PerformLayout()
        Me.pnlAssessments.ResumeLayout(False)
        Me.pnlAssessments.PerformLayout()
        Me.pnlRental.ResumeLayout(False)
        Me.pnlRental.PerformLayout()
        CType(Me.pbHelpBillingRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
