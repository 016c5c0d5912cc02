<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportOptions))
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.dtpTo = New ControlsLib.BMDatePicker()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.chkCostCenters = New ControlsLib.TGCheckBox()
        Me.lblCostCenters = New System.Windows.Forms.Label()
        Me.clbCostCenters = New ControlsLib.TGCheckedListBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.rEscrowDate = New System.Windows.Forms.RadioButton()
        Me.rProcessDate = New System.Windows.Forms.RadioButton()
        Me.chkShowCounts = New ControlsLib.TGCheckBox()
        Me.cmbStartingYear = New ControlsLib.BMComboBox()
        Me.lblStartingYEar = New System.Windows.Forms.Label()
        Me.chkShowPostingCodeSummary = New ControlsLib.TGCheckBox()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.pnlWithinDays = New System.Windows.Forms.Panel()
        Me.chkWithinDays = New ControlsLib.TGCheckBox()
        Me.nudWithinDays = New System.Windows.Forms.NumericUpDown()
        Me.chkUseCondensedCurrency = New ControlsLib.TGCheckBox()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStartingYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbStartingYear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPostingCodeSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlWithinDays.SuspendLayout()
        CType(Me.chkWithinDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkWithinDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudWithinDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCondensedCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCondensedCurrency.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpFrom
        '
        Me.dtpFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpFrom.Checked = False
        Me.dtpFrom.CustomFormat = "d"
        Me.dtpFrom.DisplayWhenDisabled = False
        Me.dtpFrom.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpFrom.Format = Nothing
        Me.dtpFrom.Location = New System.Drawing.Point(12, 20)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.OverrideParentEnabledCheck = False
        Me.dtpFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dtpFrom.Properties.NullText = " "
        Me.dtpFrom.ShowCheckBox = False
        Me.dtpFrom.Size = New System.Drawing.Size(442, 20)
        Me.dtpFrom.TabIndex = 0
        Me.dtpFrom.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'dtpTo
        '
        Me.dtpTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpTo.Checked = False
        Me.dtpTo.CustomFormat = "d"
        Me.dtpTo.DisplayWhenDisabled = False
        Me.dtpTo.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpTo.Format = Nothing
        Me.dtpTo.Location = New System.Drawing.Point(12, 64)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.OverrideParentEnabledCheck = False
        Me.dtpTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dtpTo.Properties.NullText = " "
        Me.dtpTo.ShowCheckBox = False
        Me.dtpTo.Size = New System.Drawing.Size(442, 20)
        Me.dtpTo.TabIndex = 1
        Me.dtpTo.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(12, 3)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(90, 13)
        Me.lblTop.TabIndex = 2
        Me.lblTop.Text = "Period Start Date"
        '
        'lblBottom
        '
        Me.lblBottom.AutoSize = True
        Me.lblBottom.BackColor = System.Drawing.Color.Transparent
        Me.lblBottom.Location = New System.Drawing.Point(9, 47)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(84, 13)
        Me.lblBottom.TabIndex = 3
        Me.lblBottom.Text = "Period End Date"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(405, 233)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(356, 233)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'chkCostCenters
        '
        Me.chkCostCenters.AutoCheck = False
        Me.chkCostCenters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCostCenters.Location = New System.Drawing.Point(12, 93)
        Me.chkCostCenters.Name = "chkCostCenters"
        Me.chkCostCenters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCostCenters.Properties.Appearance.Options.UseBackColor = True
        Me.chkCostCenters.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCostCenters.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCostCenters.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCostCenters.Properties.AutoHeight = False
        Me.chkCostCenters.Properties.Caption = "Split by Cost Centers"
        Me.chkCostCenters.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCostCenters.Size = New System.Drawing.Size(207, 19)
        Me.chkCostCenters.TabIndex = 2
        Me.chkCostCenters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCostCenters.UseVisualStyleBackColor = False
        Me.chkCostCenters.Visible = False
        '
        'lblCostCenters
        '
        Me.lblCostCenters.AutoSize = True
        Me.lblCostCenters.BackColor = System.Drawing.Color.Transparent
        Me.lblCostCenters.Location = New System.Drawing.Point(12, 46)
        Me.lblCostCenters.Name = "lblCostCenters"
        Me.lblCostCenters.Size = New System.Drawing.Size(114, 13)
        Me.lblCostCenters.TabIndex = 60
        Me.lblCostCenters.Text = "Included Cost Centers"
        Me.lblCostCenters.Visible = False
        '
        'clbCostCenters
        '
        Me.clbCostCenters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbCostCenters.CheckOnClick = True
        Me.clbCostCenters.FormattingEnabled = False
        Me.clbCostCenters.IntegralHeight = False
        Me.clbCostCenters.Location = New System.Drawing.Point(12, 64)
        Me.clbCostCenters.Name = "clbCostCenters"
        Me.clbCostCenters.Size = New System.Drawing.Size(443, 100)
        Me.clbCostCenters.Sorted = False
        Me.clbCostCenters.TabIndex = 59
        Me.clbCostCenters.ThreeDCheckBoxes = False
        Me.clbCostCenters.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'rEscrowDate
        '
        Me.rEscrowDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rEscrowDate.AutoSize = True
        Me.rEscrowDate.BackColor = System.Drawing.Color.Transparent
        Me.rEscrowDate.Checked = True
        Me.rEscrowDate.Location = New System.Drawing.Point(12, 176)
        Me.rEscrowDate.Name = "rEscrowDate"
        Me.rEscrowDate.Size = New System.Drawing.Size(85, 17)
        Me.rEscrowDate.TabIndex = 67
        Me.rEscrowDate.TabStop = True
        Me.rEscrowDate.Text = "Escrow Date"
        Me.rEscrowDate.UseVisualStyleBackColor = False
        Me.rEscrowDate.Visible = False
        '
        'rProcessDate
        '
        Me.rProcessDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rProcessDate.AutoSize = True
        Me.rProcessDate.BackColor = System.Drawing.Color.Transparent
        Me.rProcessDate.Location = New System.Drawing.Point(12, 194)
        Me.rProcessDate.Name = "rProcessDate"
        Me.rProcessDate.Size = New System.Drawing.Size(88, 17)
        Me.rProcessDate.TabIndex = 68
        Me.rProcessDate.Text = "Process Date"
        Me.rProcessDate.UseVisualStyleBackColor = False
        Me.rProcessDate.Visible = False
        '
        'chkShowCounts
        '
        Me.chkShowCounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowCounts.AutoCheck = False
        Me.chkShowCounts.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowCounts.Location = New System.Drawing.Point(12, 237)
        Me.chkShowCounts.Name = "chkShowCounts"
        Me.chkShowCounts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCounts.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowCounts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowCounts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowCounts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowCounts.Properties.AutoHeight = False
        Me.chkShowCounts.Properties.Caption = "Show Counts in Column Header"
        Me.chkShowCounts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowCounts.Size = New System.Drawing.Size(207, 19)
        Me.chkShowCounts.TabIndex = 69
        Me.chkShowCounts.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowCounts.UseVisualStyleBackColor = False
        '
        'cmbStartingYear
        '
        Me.cmbStartingYear.AutoCompleteCustomSource = resources.GetObject("cmbStartingYear.AutoCompleteCustomSource")
        Me.cmbStartingYear.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbStartingYear.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbStartingYear.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbStartingYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStartingYear.DropDownWidth = 0
        Me.cmbStartingYear.DroppedDown = False
        Me.cmbStartingYear.FormattingEnabled = False
        Me.cmbStartingYear.Location = New System.Drawing.Point(12, 64)
        Me.cmbStartingYear.MaxDropDownItems = 10
        Me.cmbStartingYear.Name = "cmbStartingYear"
        Me.cmbStartingYear.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbStartingYear.Properties.DropDownRows = 10
        Me.cmbStartingYear.Size = New System.Drawing.Size(335, 20)
        Me.cmbStartingYear.Sorted = False
        Me.cmbStartingYear.TabIndex = 70
        Me.cmbStartingYear.Visible = False
        '
        'lblStartingYEar
        '
        Me.lblStartingYEar.AutoSize = True
        Me.lblStartingYEar.BackColor = System.Drawing.Color.Transparent
        Me.lblStartingYEar.Location = New System.Drawing.Point(9, 47)
        Me.lblStartingYEar.Name = "lblStartingYEar"
        Me.lblStartingYEar.Size = New System.Drawing.Size(74, 13)
        Me.lblStartingYEar.TabIndex = 71
        Me.lblStartingYEar.Text = "Starting Year:"
        Me.lblStartingYEar.Visible = False
        '
        'chkShowPostingCodeSummary
        '
        Me.chkShowPostingCodeSummary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowPostingCodeSummary.AutoCheck = False
        Me.chkShowPostingCodeSummary.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowPostingCodeSummary.Location = New System.Drawing.Point(12, 217)
        Me.chkShowPostingCodeSummary.Name = "chkShowPostingCodeSummary"
        Me.chkShowPostingCodeSummary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowPostingCodeSummary.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowPostingCodeSummary.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowPostingCodeSummary.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowPostingCodeSummary.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowPostingCodeSummary.Properties.AutoHeight = False
        Me.chkShowPostingCodeSummary.Properties.Caption = "Show Posting Code Summary"
        Me.chkShowPostingCodeSummary.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowPostingCodeSummary.Size = New System.Drawing.Size(231, 19)
        Me.chkShowPostingCodeSummary.TabIndex = 72
        Me.chkShowPostingCodeSummary.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowPostingCodeSummary.UseVisualStyleBackColor = False
        Me.chkShowPostingCodeSummary.Visible = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(12, 194)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 74
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(12, 176)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAll.TabIndex = 73
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'pnlWithinDays
        '
        Me.pnlWithinDays.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlWithinDays.Controls.Add(Me.chkWithinDays)
        Me.pnlWithinDays.Controls.Add(Me.nudWithinDays)
        Me.pnlWithinDays.Location = New System.Drawing.Point(12, 136)
        Me.pnlWithinDays.Name = "pnlWithinDays"
        Me.pnlWithinDays.Size = New System.Drawing.Size(225, 28)
        Me.pnlWithinDays.TabIndex = 75
        Me.pnlWithinDays.Visible = False
        '
        'chkWithinDays
        '
        Me.chkWithinDays.AutoCheck = False
        Me.chkWithinDays.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkWithinDays.Location = New System.Drawing.Point(10, 4)
        Me.chkWithinDays.Name = "chkWithinDays"
        Me.chkWithinDays.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkWithinDays.Properties.Appearance.Options.UseBackColor = True
        Me.chkWithinDays.Properties.Appearance.Options.UseTextOptions = True
        Me.chkWithinDays.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkWithinDays.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkWithinDays.Properties.AutoHeight = False
        Me.chkWithinDays.Properties.Caption = "Within X amount of days:"
        Me.chkWithinDays.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkWithinDays.Size = New System.Drawing.Size(146, 19)
        Me.chkWithinDays.TabIndex = 76
        Me.chkWithinDays.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkWithinDays.UseVisualStyleBackColor = False
        '
        'nudWithinDays
        '
        Me.nudWithinDays.Enabled = False
        Me.nudWithinDays.Location = New System.Drawing.Point(162, 3)
        Me.nudWithinDays.Name = "nudWithinDays"
        Me.nudWithinDays.Size = New System.Drawing.Size(60, 21)
        Me.nudWithinDays.TabIndex = 1
        '
        'chkUseCondensedCurrency
        '
        Me.chkUseCondensedCurrency.AutoCheck = False
        Me.chkUseCondensedCurrency.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCondensedCurrency.Location = New System.Drawing.Point(12, 42)
        Me.chkUseCondensedCurrency.Name = "chkUseCondensedCurrency"
        Me.chkUseCondensedCurrency.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseCondensedCurrency.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCondensedCurrency.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUseCondensedCurrency.Properties.AutoHeight = False
        Me.chkUseCondensedCurrency.Properties.Caption = "Use Condensed Currency Formatting (no '$' or decimals)"
        Me.chkUseCondensedCurrency.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCondensedCurrency.Size = New System.Drawing.Size(442, 18)
        Me.chkUseCondensedCurrency.TabIndex = 76
        Me.chkUseCondensedCurrency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCondensedCurrency.UseVisualStyleBackColor = False
        Me.chkUseCondensedCurrency.Visible = False
        '
        'frmReportOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(467, 261)
        Me.Controls.Add(Me.chkUseCondensedCurrency)
        Me.Controls.Add(Me.pnlWithinDays)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.chkShowPostingCodeSummary)
        Me.Controls.Add(Me.chkShowCounts)
        Me.Controls.Add(Me.rProcessDate)
        Me.Controls.Add(Me.rEscrowDate)
        Me.Controls.Add(Me.chkCostCenters)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.dtpTo)
        Me.Controls.Add(Me.dtpFrom)
        Me.Controls.Add(Me.lblCostCenters)
        Me.Controls.Add(Me.clbCostCenters)
        Me.Controls.Add(Me.lblStartingYEar)
        Me.Controls.Add(Me.cmbStartingYear)
        Me.IconOptions.Icon = CType(resources.GetObject("frmReportOptions.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStartingYear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbStartingYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPostingCodeSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlWithinDays.ResumeLayout(False)
        CType(Me.chkWithinDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkWithinDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudWithinDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCondensedCurrency.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCondensedCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents dtpFrom As ControlsLib.BMDatePicker
    Public WithEvents dtpTo As ControlsLib.BMDatePicker
    Public WithEvents lblTop As System.Windows.Forms.Label
    Public WithEvents lblBottom As System.Windows.Forms.Label
    Public WithEvents btnCancel As ControlsLib.DJButton
    Public WithEvents btnOK As ControlsLib.DJButton
    Public WithEvents chkCostCenters As ControlsLib.TGCheckBox
    Friend WithEvents lblCostCenters As Label
    Friend WithEvents clbCostCenters As ControlsLib.TGCheckedListBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents rEscrowDate As RadioButton
    Friend WithEvents rProcessDate As RadioButton
    Friend WithEvents chkShowCounts As ControlsLib.TGCheckBox
    Friend WithEvents cmbStartingYear As ControlsLib.BMComboBox
    Friend WithEvents lblStartingYEar As Label
    Friend WithEvents chkShowPostingCodeSummary As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents pnlWithinDays As Panel
    Friend WithEvents nudWithinDays As NumericUpDown
    Public WithEvents chkWithinDays As ControlsLib.TGCheckBox
    Public WithEvents chkUseCondensedCurrency As ControlsLib.TGCheckBox
End Class
