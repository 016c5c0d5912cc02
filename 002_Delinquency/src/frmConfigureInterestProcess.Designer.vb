<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigureInterestProcess
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigureInterestProcess))
        Me.clbPostingCodes = New ControlsLib.TGCheckedListBox()
        Me.cmbInterestPostingCode = New ControlsLib.BMComboBox()
        Me.ndDayCount = New ControlsLib.DJNumericUpDown()
        Me.lblChargeAfter = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtProcessName = New ControlsLib.DJTextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
        Me.txtMinBal = New ControlsLib.DJTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ndLag = New ControlsLib.DJNumericUpDown()
        Me.txtPercent = New ControlsLib.DJTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbInterestPeriods = New ControlsLib.BMComboBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.rdoByCharge = New System.Windows.Forms.RadioButton()
        Me.rdoSelected = New System.Windows.Forms.RadioButton()
        Me.cmbCostCenters = New ControlsLib.BMComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cboRunDays = New ControlsLib.BMComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.clstRunInterestProcesses = New ControlsLib.TGCheckedListBox()
        CType(Me.clbPostingCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInterestPostingCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInterestPostingCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndDayCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndDayCount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinBal.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndLag, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ndLag.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPercent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInterestPeriods, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbInterestPeriods.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRunDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRunDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstRunInterestProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'clbPostingCodes
        '
        Me.clbPostingCodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.clbPostingCodes.CheckOnClick = True
        Me.clbPostingCodes.FormattingEnabled = False
        Me.clbPostingCodes.IntegralHeight = False
        Me.clbPostingCodes.Location = New System.Drawing.Point(7, 363)
        Me.clbPostingCodes.Name = "clbPostingCodes"
        Me.clbPostingCodes.Size = New System.Drawing.Size(215, 148)
        Me.clbPostingCodes.Sorted = False
        Me.clbPostingCodes.TabIndex = 0
        Me.clbPostingCodes.ThreeDCheckBoxes = False
        '
        'cmbInterestPostingCode
        '
        Me.cmbInterestPostingCode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbInterestPostingCode.AutoCompleteCustomSource = CType(resources.GetObject("cmbInterestPostingCode.AutoCompleteCustomSource"), Object)
        Me.cmbInterestPostingCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbInterestPostingCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbInterestPostingCode.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbInterestPostingCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterestPostingCode.DropDownWidth = 0
        Me.cmbInterestPostingCode.DroppedDown = False
        Me.cmbInterestPostingCode.FormattingEnabled = False
        Me.cmbInterestPostingCode.Location = New System.Drawing.Point(7, 238)
        Me.cmbInterestPostingCode.MaxDropDownItems = 7
        Me.cmbInterestPostingCode.Name = "cmbInterestPostingCode"
        Me.cmbInterestPostingCode.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbInterestPostingCode.Size = New System.Drawing.Size(429, 20)
        Me.cmbInterestPostingCode.Sorted = False
        Me.cmbInterestPostingCode.TabIndex = 1
        '
        'ndDayCount
        '
        Me.ndDayCount.DecimalPlaces = 0
        Me.ndDayCount.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayCount.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayCount.Location = New System.Drawing.Point(116, 111)
        Me.ndDayCount.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndDayCount.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayCount.Name = "ndDayCount"
        Me.ndDayCount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ndDayCount.Properties.DisplayFormat.FormatString = "N0"
        Me.ndDayCount.Properties.EditFormat.FormatString = "N0"
        Me.ndDayCount.Properties.IsFloatValue = False
        Me.ndDayCount.Properties.Mask.EditMask = "N0"
        Me.ndDayCount.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndDayCount.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndDayCount.Size = New System.Drawing.Size(43, 20)
        Me.ndDayCount.TabIndex = 2
        Me.ndDayCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndDayCount.ThousandsSeparator = ","
        '
        'lblChargeAfter
        '
        Me.lblChargeAfter.AutoSize = True
        Me.lblChargeAfter.BackColor = System.Drawing.Color.Transparent
        Me.lblChargeAfter.Location = New System.Drawing.Point(4, 113)
        Me.lblChargeAfter.Name = "lblChargeAfter"
        Me.lblChargeAfter.Size = New System.Drawing.Size(104, 13)
        Me.lblChargeAfter.TabIndex = 3
        Me.lblChargeAfter.Text = "Interest Day Count:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(4, 333)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(175, 29)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Post Interest to charges under the following Posting Codes:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(4, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Interest Charge:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(4, 222)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(191, 13)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Post Interest Charge to Posting Code:"
        '
        'txtProcessName
        '
        Me.txtProcessName.AcceptsReturn = False
        Me.txtProcessName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProcessName.AutoCompleteCustomSource = Nothing
        Me.txtProcessName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProcessName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtProcessName.Location = New System.Drawing.Point(7, 22)
        Me.txtProcessName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProcessName.Name = "txtProcessName"
        Me.txtProcessName.PasswordChar = ""
        Me.txtProcessName.ShortCutsEnabled = False
        Me.txtProcessName.Size = New System.Drawing.Size(429, 20)
        Me.txtProcessName.TabIndex = 17
        Me.txtProcessName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Process Name"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(4, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 13)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "Description"
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(7, 65)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.txtDescription.Size = New System.Drawing.Size(429, 40)
        Me.txtDescription.TabIndex = 20
        Me.txtDescription.WordWrap = False
        '
        'txtMinBal
        '
        Me.txtMinBal.AcceptsReturn = False
        Me.txtMinBal.AutoCompleteCustomSource = Nothing
        Me.txtMinBal.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMinBal.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMinBal.Location = New System.Drawing.Point(187, 165)
        Me.txtMinBal.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtMinBal.Name = "txtMinBal"
        Me.txtMinBal.PasswordChar = ""
        Me.txtMinBal.ShortCutsEnabled = False
        Me.txtMinBal.Size = New System.Drawing.Size(54, 20)
        Me.txtMinBal.TabIndex = 23
        Me.txtMinBal.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(4, 168)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(169, 13)
        Me.Label3.TabIndex = 22
        Me.Label3.Text = "Charge on minimum balance of:  $"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(4, 139)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(82, 13)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "Lag Day Count:"
        '
        'ndLag
        '
        Me.ndLag.DecimalPlaces = 0
        Me.ndLag.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndLag.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndLag.Location = New System.Drawing.Point(116, 137)
        Me.ndLag.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndLag.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndLag.Name = "ndLag"
        Me.ndLag.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.ndLag.Properties.DisplayFormat.FormatString = "N0"
        Me.ndLag.Properties.EditFormat.FormatString = "N0"
        Me.ndLag.Properties.IsFloatValue = False
        Me.ndLag.Properties.Mask.EditMask = "N0"
        Me.ndLag.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.ndLag.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.ndLag.Size = New System.Drawing.Size(43, 20)
        Me.ndLag.TabIndex = 24
        Me.ndLag.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ndLag.ThousandsSeparator = ","
        '
        'txtPercent
        '
        Me.txtPercent.AcceptsReturn = False
        Me.txtPercent.AutoCompleteCustomSource = Nothing
        Me.txtPercent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPercent.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPercent.Location = New System.Drawing.Point(94, 190)
        Me.txtPercent.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPercent.Name = "txtPercent"
        Me.txtPercent.PasswordChar = ""
        Me.txtPercent.ShortCutsEnabled = False
        Me.txtPercent.Size = New System.Drawing.Size(52, 20)
        Me.txtPercent.TabIndex = 27
        Me.txtPercent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(184, 113)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(234, 13)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "Number of days after charge to assess interest"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(148, 193)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(37, 13)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "% per"
        '
        'cmbInterestPeriods
        '
        Me.cmbInterestPeriods.AutoCompleteCustomSource = CType(resources.GetObject("cmbInterestPeriods.AutoCompleteCustomSource"), Object)
        Me.cmbInterestPeriods.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbInterestPeriods.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbInterestPeriods.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbInterestPeriods.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterestPeriods.DropDownWidth = 0
        Me.cmbInterestPeriods.DroppedDown = False
        Me.cmbInterestPeriods.FormattingEnabled = False
        Me.cmbInterestPeriods.Location = New System.Drawing.Point(187, 190)
        Me.cmbInterestPeriods.MaxDropDownItems = 7
        Me.cmbInterestPeriods.Name = "cmbInterestPeriods"
        Me.cmbInterestPeriods.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbInterestPeriods.Size = New System.Drawing.Size(54, 20)
        Me.cmbInterestPeriods.Sorted = False
        Me.cmbInterestPeriods.TabIndex = 32
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(282, 531)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 34
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(362, 531)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 33
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'rdoByCharge
        '
        Me.rdoByCharge.AutoSize = True
        Me.rdoByCharge.BackColor = System.Drawing.Color.Transparent
        Me.rdoByCharge.Location = New System.Drawing.Point(15, 263)
        Me.rdoByCharge.Name = "rdoByCharge"
        Me.rdoByCharge.Size = New System.Drawing.Size(282, 17)
        Me.rdoByCharge.TabIndex = 35
        Me.rdoByCharge.TabStop = True
        Me.rdoByCharge.Text = "Use Charge Cost Center for Posting Interest Charges"
        Me.rdoByCharge.UseVisualStyleBackColor = False
        '
        'rdoSelected
        '
        Me.rdoSelected.AutoSize = True
        Me.rdoSelected.BackColor = System.Drawing.Color.Transparent
        Me.rdoSelected.Location = New System.Drawing.Point(15, 285)
        Me.rdoSelected.Name = "rdoSelected"
        Me.rdoSelected.Size = New System.Drawing.Size(292, 17)
        Me.rdoSelected.TabIndex = 36
        Me.rdoSelected.TabStop = True
        Me.rdoSelected.Text = "Use Alternate Cost Center for Posting Interest Charges"
        Me.rdoSelected.UseVisualStyleBackColor = False
        '
        'cmbCostCenters
        '
        Me.cmbCostCenters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbCostCenters.AutoCompleteCustomSource = CType(resources.GetObject("cmbCostCenters.AutoCompleteCustomSource"), Object)
        Me.cmbCostCenters.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbCostCenters.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbCostCenters.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCostCenters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCostCenters.DropDownWidth = 0
        Me.cmbCostCenters.DroppedDown = False
        Me.cmbCostCenters.Enabled = False
        Me.cmbCostCenters.FormattingEnabled = False
        Me.cmbCostCenters.Location = New System.Drawing.Point(35, 305)
        Me.cmbCostCenters.MaxDropDownItems = 7
        Me.cmbCostCenters.Name = "cmbCostCenters"
        Me.cmbCostCenters.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cmbCostCenters.Size = New System.Drawing.Size(401, 20)
        Me.cmbCostCenters.Sorted = False
        Me.cmbCostCenters.TabIndex = 37
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(172, 139)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(87, 13)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "Target Run Day:"
        '
        'cboRunDays
        '
        Me.cboRunDays.AutoCompleteCustomSource = CType(resources.GetObject("cboRunDays.AutoCompleteCustomSource"), Object)
        Me.cboRunDays.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRunDays.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRunDays.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRunDays.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRunDays.DropDownWidth = 0
        Me.cboRunDays.DroppedDown = False
        Me.cboRunDays.FormattingEnabled = False
        Me.cboRunDays.Items.Add("Never")
        Me.cboRunDays.Items.Add("1")
        Me.cboRunDays.Items.Add("2")
        Me.cboRunDays.Items.Add("3")
        Me.cboRunDays.Items.Add("4")
        Me.cboRunDays.Items.Add("5")
        Me.cboRunDays.Items.Add("6")
        Me.cboRunDays.Items.Add("7")
        Me.cboRunDays.Items.Add("8")
        Me.cboRunDays.Items.Add("9")
        Me.cboRunDays.Items.Add("10")
        Me.cboRunDays.Items.Add("11")
        Me.cboRunDays.Items.Add("12")
        Me.cboRunDays.Items.Add("13")
        Me.cboRunDays.Items.Add("14")
        Me.cboRunDays.Items.Add("15")
        Me.cboRunDays.Items.Add("16")
        Me.cboRunDays.Items.Add("17")
        Me.cboRunDays.Items.Add("18")
        Me.cboRunDays.Items.Add("19")
        Me.cboRunDays.Items.Add("20")
        Me.cboRunDays.Items.Add("21")
        Me.cboRunDays.Items.Add("22")
        Me.cboRunDays.Items.Add("23")
        Me.cboRunDays.Items.Add("24")
        Me.cboRunDays.Items.Add("25")
        Me.cboRunDays.Items.Add("26")
        Me.cboRunDays.Items.Add("27")
        Me.cboRunDays.Items.Add("28")
        Me.cboRunDays.Items.Add("29")
        Me.cboRunDays.Items.Add("30")
        Me.cboRunDays.Items.Add("31")
        Me.cboRunDays.Items.Add("Last")
        Me.cboRunDays.Location = New System.Drawing.Point(263, 136)
        Me.cboRunDays.MaxDropDownItems = 7
        Me.cboRunDays.Name = "cboRunDays"
        Me.cboRunDays.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboRunDays.Size = New System.Drawing.Size(70, 20)
        Me.cboRunDays.Sorted = False
        Me.cboRunDays.TabIndex = 39
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Location = New System.Drawing.Point(339, 139)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 13)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "(future use)"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label13.Location = New System.Drawing.Point(168, 115)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(15, 12)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "ï"
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(225, 333)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(175, 29)
        Me.Label8.TabIndex = 43
        Me.Label8.Text = "Link to the following global 'Run Interest' Processes:"
        '
        'clstRunInterestProcesses
        '
        Me.clstRunInterestProcesses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstRunInterestProcesses.CheckOnClick = True
        Me.clstRunInterestProcesses.FormattingEnabled = False
        Me.clstRunInterestProcesses.IntegralHeight = False
        Me.clstRunInterestProcesses.Location = New System.Drawing.Point(228, 363)
        Me.clstRunInterestProcesses.Name = "clstRunInterestProcesses"
        Me.clstRunInterestProcesses.Size = New System.Drawing.Size(208, 148)
        Me.clstRunInterestProcesses.Sorted = False
        Me.clstRunInterestProcesses.TabIndex = 42
        Me.clstRunInterestProcesses.ThreeDCheckBoxes = False
        '
        'frmConfigureInterestProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(443, 563)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.clstRunInterestProcesses)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cboRunDays)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmbCostCenters)
        Me.Controls.Add(Me.rdoSelected)
        Me.Controls.Add(Me.rdoByCharge)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cmbInterestPeriods)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPercent)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.ndLag)
        Me.Controls.Add(Me.txtMinBal)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtProcessName)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblChargeAfter)
        Me.Controls.Add(Me.ndDayCount)
        Me.Controls.Add(Me.cmbInterestPostingCode)
        Me.Controls.Add(Me.clbPostingCodes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigureInterestProcess"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " Interest Process"
        CType(Me.clbPostingCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInterestPostingCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInterestPostingCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndDayCount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndDayCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinBal.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndLag.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ndLag, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPercent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInterestPeriods.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbInterestPeriods, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRunDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRunDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstRunInterestProcesses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents clbPostingCodes As ControlsLib.TGCheckedListBox
    Friend WithEvents cmbInterestPostingCode As ControlsLib.BMComboBox
    Friend WithEvents ndDayCount As ControlsLib.DJNumericUpDown
    Friend WithEvents lblChargeAfter As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtProcessName As ControlsLib.DJTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents txtMinBal As ControlsLib.DJTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ndLag As ControlsLib.DJNumericUpDown
    Friend WithEvents txtPercent As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbInterestPeriods As ControlsLib.BMComboBox
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents rdoByCharge As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSelected As System.Windows.Forms.RadioButton
    Friend WithEvents cmbCostCenters As ControlsLib.BMComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboRunDays As ControlsLib.BMComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents clstRunInterestProcesses As ControlsLib.TGCheckedListBox
End Class
