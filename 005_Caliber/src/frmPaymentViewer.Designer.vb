Partial Class frmPaymentViewer
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPaymentViewer))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkShowVoids = New ControlsLib.TGCheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.dpBetween2 = New ControlsLib.BMDatePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dpBetween1 = New ControlsLib.BMDatePicker()
        Me.rdBetween = New ControlsLib.BMRadioButton()
        Me.dpSince = New ControlsLib.BMDatePicker()
        Me.rdSince = New ControlsLib.BMRadioButton()
        Me.rdToday = New ControlsLib.BMRadioButton()
        Me.rdLastYear = New ControlsLib.BMRadioButton()
        Me.rdThisYear = New ControlsLib.BMRadioButton()
        Me.rdLastQuarter = New ControlsLib.BMRadioButton()
        Me.rdThisQuarter = New ControlsLib.BMRadioButton()
        Me.rdLastMonth = New ControlsLib.BMRadioButton()
        Me.rdThisMonth = New ControlsLib.BMRadioButton()
        Me.rdLastWeek = New ControlsLib.BMRadioButton()
        Me.rdThisWeek = New ControlsLib.BMRadioButton()
        Me.rdYesterday = New ControlsLib.BMRadioButton()
        Me.rdAll = New ControlsLib.BMRadioButton()
        Me.cboAccounts = New SharedObjects.kwCombobox()
        Me.cboClients = New SharedObjects.kwCombobox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkCAll = New ControlsLib.TGCheckBox()
        Me.chkAAll = New ControlsLib.TGCheckBox()
        Me.btnRefresh = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colPaymentDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCheckNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayee = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVoided = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colReconciled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewClearedCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSelect = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblRecordCount = New System.Windows.Forms.Label()
        Me.btnExportToXML = New ControlsLib.DJButton()
        Me.btnPrint = New ControlsLib.DJButton()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.sfd1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1.SuspendLayout()
        CType(Me.chkShowVoids, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowVoids.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRefresh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.btnExportToXML, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkShowVoids)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.cboAccounts)
        Me.Panel1.Controls.Add(Me.cboClients)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.chkCAll)
        Me.Panel1.Controls.Add(Me.chkAAll)
        Me.Panel1.Controls.Add(Me.btnRefresh)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(792, 153)
        Me.Panel1.TabIndex = 0
        '
        'chkShowVoids
        '
        Me.chkShowVoids.AutoCheck = False
        Me.chkShowVoids.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowVoids.Location = New System.Drawing.Point(11, 120)
        Me.chkShowVoids.Name = "chkShowVoids"
        Me.chkShowVoids.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowVoids.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowVoids.Properties.Caption = "Include voided payments"
        Me.chkShowVoids.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowVoids.Size = New System.Drawing.Size(154, 20)
        Me.chkShowVoids.TabIndex = 10
        Me.chkShowVoids.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkShowVoids.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.dpBetween2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.dpBetween1)
        Me.GroupBox1.Controls.Add(Me.rdBetween)
        Me.GroupBox1.Controls.Add(Me.dpSince)
        Me.GroupBox1.Controls.Add(Me.rdSince)
        Me.GroupBox1.Controls.Add(Me.rdToday)
        Me.GroupBox1.Controls.Add(Me.rdLastYear)
        Me.GroupBox1.Controls.Add(Me.rdThisYear)
        Me.GroupBox1.Controls.Add(Me.rdLastQuarter)
        Me.GroupBox1.Controls.Add(Me.rdThisQuarter)
        Me.GroupBox1.Controls.Add(Me.rdLastMonth)
        Me.GroupBox1.Controls.Add(Me.rdThisMonth)
        Me.GroupBox1.Controls.Add(Me.rdLastWeek)
        Me.GroupBox1.Controls.Add(Me.rdThisWeek)
        Me.GroupBox1.Controls.Add(Me.rdYesterday)
        Me.GroupBox1.Controls.Add(Me.rdAll)
        Me.GroupBox1.Location = New System.Drawing.Point(337, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(443, 138)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Date Options:"
        '
        'dpBetween2
        '
        Me.dpBetween2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpBetween2.Checked = False
        Me.dpBetween2.CustomFormat = "d"
        Me.dpBetween2.DisplayWhenDisabled = False
        Me.dpBetween2.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpBetween2.Enabled = False
        Me.dpBetween2.Format = Nothing
        Me.dpBetween2.Location = New System.Drawing.Point(268, 87)
        Me.dpBetween2.Name = "dpBetween2"
        Me.dpBetween2.OverrideParentEnabledCheck = False
        Me.dpBetween2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween2.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween2.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpBetween2.Properties.NullText = " "
        Me.dpBetween2.ShowCheckBox = False
        Me.dpBetween2.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween2.TabIndex = 33
        Me.dpBetween2.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(237, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 13)
        Me.Label3.TabIndex = 32
        Me.Label3.Text = "and:"
        '
        'dpBetween1
        '
        Me.dpBetween1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpBetween1.Checked = False
        Me.dpBetween1.CustomFormat = "d"
        Me.dpBetween1.DisplayWhenDisabled = False
        Me.dpBetween1.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpBetween1.Enabled = False
        Me.dpBetween1.Format = Nothing
        Me.dpBetween1.Location = New System.Drawing.Point(268, 64)
        Me.dpBetween1.Name = "dpBetween1"
        Me.dpBetween1.OverrideParentEnabledCheck = False
        Me.dpBetween1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween1.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpBetween1.Properties.NullText = " "
        Me.dpBetween1.ShowCheckBox = False
        Me.dpBetween1.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween1.TabIndex = 31
        Me.dpBetween1.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'rdBetween
        '
        Me.rdBetween.AutoSize = True
        Me.rdBetween.Location = New System.Drawing.Point(198, 65)
        Me.rdBetween.Name = "rdBetween"
        Me.rdBetween.Size = New System.Drawing.Size(71, 17)
        Me.rdBetween.TabIndex = 30
        Me.rdBetween.Text = "Between:"
        Me.rdBetween.UseVisualStyleBackColor = False
        '
        'dpSince
        '
        Me.dpSince.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpSince.Checked = False
        Me.dpSince.CustomFormat = "d"
        Me.dpSince.DisplayWhenDisabled = False
        Me.dpSince.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dpSince.Enabled = False
        Me.dpSince.Format = Nothing
        Me.dpSince.Location = New System.Drawing.Point(268, 41)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.OverrideParentEnabledCheck = False
        Me.dpSince.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dpSince.Properties.NullText = " "
        Me.dpSince.ShowCheckBox = False
        Me.dpSince.Size = New System.Drawing.Size(87, 20)
        Me.dpSince.TabIndex = 29
        Me.dpSince.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'rdSince
        '
        Me.rdSince.AutoSize = True
        Me.rdSince.Location = New System.Drawing.Point(198, 42)
        Me.rdSince.Name = "rdSince"
        Me.rdSince.Size = New System.Drawing.Size(54, 17)
        Me.rdSince.TabIndex = 28
        Me.rdSince.Text = "Since:"
        Me.rdSince.UseVisualStyleBackColor = False
        '
        'rdToday
        '
        Me.rdToday.AutoSize = True
        Me.rdToday.Checked = True
        Me.rdToday.Location = New System.Drawing.Point(10, 42)
        Me.rdToday.Name = "rdToday"
        Me.rdToday.Size = New System.Drawing.Size(55, 17)
        Me.rdToday.TabIndex = 27
        Me.rdToday.TabStop = True
        Me.rdToday.Text = "Today"
        Me.rdToday.UseVisualStyleBackColor = False
        '
        'rdLastYear
        '
        Me.rdLastYear.AutoSize = True
        Me.rdLastYear.Location = New System.Drawing.Point(198, 19)
        Me.rdLastYear.Name = "rdLastYear"
        Me.rdLastYear.Size = New System.Drawing.Size(70, 17)
        Me.rdLastYear.TabIndex = 26
        Me.rdLastYear.Text = "Last Year"
        Me.rdLastYear.UseVisualStyleBackColor = False
        '
        'rdThisYear
        '
        Me.rdThisYear.AutoSize = True
        Me.rdThisYear.Location = New System.Drawing.Point(100, 19)
        Me.rdThisYear.Name = "rdThisYear"
        Me.rdThisYear.Size = New System.Drawing.Size(69, 17)
        Me.rdThisYear.TabIndex = 25
        Me.rdThisYear.Text = "This Year"
        Me.rdThisYear.UseVisualStyleBackColor = False
        '
        'rdLastQuarter
        '
        Me.rdLastQuarter.AutoSize = True
        Me.rdLastQuarter.Location = New System.Drawing.Point(100, 111)
        Me.rdLastQuarter.Name = "rdLastQuarter"
        Me.rdLastQuarter.Size = New System.Drawing.Size(86, 17)
        Me.rdLastQuarter.TabIndex = 24
        Me.rdLastQuarter.Text = "Last Quarter"
        Me.rdLastQuarter.UseVisualStyleBackColor = False
        '
        'rdThisQuarter
        '
        Me.rdThisQuarter.AutoSize = True
        Me.rdThisQuarter.Location = New System.Drawing.Point(10, 111)
        Me.rdThisQuarter.Name = "rdThisQuarter"
        Me.rdThisQuarter.Size = New System.Drawing.Size(85, 17)
        Me.rdThisQuarter.TabIndex = 23
        Me.rdThisQuarter.Text = "This Quarter"
        Me.rdThisQuarter.UseVisualStyleBackColor = False
        '
        'rdLastMonth
        '
        Me.rdLastMonth.AutoSize = True
        Me.rdLastMonth.Location = New System.Drawing.Point(100, 88)
        Me.rdLastMonth.Name = "rdLastMonth"
        Me.rdLastMonth.Size = New System.Drawing.Size(78, 17)
        Me.rdLastMonth.TabIndex = 22
        Me.rdLastMonth.Text = "Last Month"
        Me.rdLastMonth.UseVisualStyleBackColor = False
        '
        'rdThisMonth
        '
        Me.rdThisMonth.AutoSize = True
        Me.rdThisMonth.Location = New System.Drawing.Point(10, 88)
        Me.rdThisMonth.Name = "rdThisMonth"
        Me.rdThisMonth.Size = New System.Drawing.Size(77, 17)
        Me.rdThisMonth.TabIndex = 21
        Me.rdThisMonth.Text = "This Month"
        Me.rdThisMonth.UseVisualStyleBackColor = False
        '
        'rdLastWeek
        '
        Me.rdLastWeek.AutoSize = True
        Me.rdLastWeek.Location = New System.Drawing.Point(100, 65)
        Me.rdLastWeek.Name = "rdLastWeek"
        Me.rdLastWeek.Size = New System.Drawing.Size(75, 17)
        Me.rdLastWeek.TabIndex = 20
        Me.rdLastWeek.Text = "Last Week"
        Me.rdLastWeek.UseVisualStyleBackColor = False
        '
        'rdThisWeek
        '
        Me.rdThisWeek.AutoSize = True
        Me.rdThisWeek.Location = New System.Drawing.Point(10, 65)
        Me.rdThisWeek.Name = "rdThisWeek"
        Me.rdThisWeek.Size = New System.Drawing.Size(74, 17)
        Me.rdThisWeek.TabIndex = 19
        Me.rdThisWeek.Text = "This Week"
        Me.rdThisWeek.UseVisualStyleBackColor = False
        '
        'rdYesterday
        '
        Me.rdYesterday.AutoSize = True
        Me.rdYesterday.Location = New System.Drawing.Point(100, 42)
        Me.rdYesterday.Name = "rdYesterday"
        Me.rdYesterday.Size = New System.Drawing.Size(74, 17)
        Me.rdYesterday.TabIndex = 18
        Me.rdYesterday.Text = "Yesterday"
        Me.rdYesterday.UseVisualStyleBackColor = False
        '
        'rdAll
        '
        Me.rdAll.AutoSize = True
        Me.rdAll.Location = New System.Drawing.Point(10, 19)
        Me.rdAll.Name = "rdAll"
        Me.rdAll.Size = New System.Drawing.Size(36, 17)
        Me.rdAll.TabIndex = 17
        Me.rdAll.Text = "All"
        Me.rdAll.UseVisualStyleBackColor = False
        '
        'cboAccounts
        '
        Me.cboAccounts.AutoCompleteCustomSource = CType(resources.GetObject("cboAccounts.AutoCompleteCustomSource"), Object)
        Me.cboAccounts.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAccounts.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboAccounts.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAccounts.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboAccounts.DropDownWidth = 0
        Me.cboAccounts.DroppedDown = False
        Me.cboAccounts.FormattingEnabled = False
        Me.cboAccounts.Location = New System.Drawing.Point(11, 73)
        Me.cboAccounts.MaxDropDownItems = 7
        Me.cboAccounts.MustMatch = True
        Me.cboAccounts.Name = "cboAccounts"
        Me.cboAccounts.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAccounts.Size = New System.Drawing.Size(305, 20)
        Me.cboAccounts.Sorted = False
        Me.cboAccounts.TabIndex = 6
        '
        'cboClients
        '
        Me.cboClients.AutoCompleteCustomSource = CType(resources.GetObject("cboClients.AutoCompleteCustomSource"), Object)
        Me.cboClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboClients.DropDownWidth = 0
        Me.cboClients.DroppedDown = False
        Me.cboClients.FormattingEnabled = False
        Me.cboClients.Location = New System.Drawing.Point(11, 24)
        Me.cboClients.MaxDropDownItems = 7
        Me.cboClients.MustMatch = True
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboClients.Size = New System.Drawing.Size(305, 20)
        Me.cboClients.Sorted = False
        Me.cboClients.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Accounts:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Clients:"
        '
        'chkCAll
        '
        Me.chkCAll.AutoCheck = False
        Me.chkCAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCAll.Location = New System.Drawing.Point(246, 8)
        Me.chkCAll.Name = "chkCAll"
        Me.chkCAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCAll.Properties.Caption = "Select All"
        Me.chkCAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCAll.Size = New System.Drawing.Size(72, 20)
        Me.chkCAll.TabIndex = 8
        Me.chkCAll.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCAll.UseVisualStyleBackColor = False
        '
        'chkAAll
        '
        Me.chkAAll.AutoCheck = False
        Me.chkAAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAAll.Location = New System.Drawing.Point(246, 57)
        Me.chkAAll.Name = "chkAAll"
        Me.chkAAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAAll.Properties.Caption = "Select All"
        Me.chkAAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAAll.Size = New System.Drawing.Size(72, 20)
        Me.chkAAll.TabIndex = 9
        Me.chkAAll.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAAll.UseVisualStyleBackColor = False
        '
        'btnRefresh
        '
        Me.btnRefresh.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.ImageOptions.Image = CType(resources.GetObject("btnRefresh.ImageOptions.Image"), System.Drawing.Image)
        Me.btnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRefresh.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.ImageKey = ""
        Me.btnRefresh.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRefresh.Location = New System.Drawing.Point(240, 120)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(75, 27)
        Me.btnRefresh.TabIndex = 0
        Me.btnRefresh.Text = "Refresh"
        Me.btnRefresh.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnRefresh.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(5, "FillUpHS.BMP")
        Me.ImageList1.Images.SetKeyName(6, "PrintHS.png")
        Me.ImageList1.Images.SetKeyName(7, "RefreshDocViewHS.bmp")
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPaymentDate, Me.colClient, Me.colAccount, Me.colCheckNumber, Me.colPayee, Me.colAmount, Me.colVoided, Me.colReconciled, Me.colFill})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(245, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(0, 153)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.ReadOnly = True
        Me.dgMain.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(792, 381)
        Me.dgMain.TabIndex = 11
        '
        'colPaymentDate
        '
        Me.colPaymentDate.HeaderText = "Payment Date"
        Me.colPaymentDate.Name = "colPaymentDate"
        Me.colPaymentDate.ReadOnly = True
        Me.colPaymentDate.Width = 99
        '
        'colClient
        '
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Visible = False
        Me.colClient.Width = 58
        '
        'colAccount
        '
        Me.colAccount.HeaderText = "Account"
        Me.colAccount.Name = "colAccount"
        Me.colAccount.ReadOnly = True
        Me.colAccount.Visible = False
        Me.colAccount.Width = 72
        '
        'colCheckNumber
        '
        Me.colCheckNumber.HeaderText = "Check #"
        Me.colCheckNumber.Name = "colCheckNumber"
        Me.colCheckNumber.ReadOnly = True
        Me.colCheckNumber.Width = 71
        '
        'colPayee
        '
        Me.colPayee.HeaderText = "Payee"
        Me.colPayee.Name = "colPayee"
        Me.colPayee.ReadOnly = True
        Me.colPayee.Width = 61
        '
        'colAmount
        '
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.Width = 68
        '
        'colVoided
        '
        Me.colVoided.HeaderText = "Voided"
        Me.colVoided.Name = "colVoided"
        Me.colVoided.ReadOnly = True
        Me.colVoided.Visible = False
        Me.colVoided.Width = 46
        '
        'colReconciled
        '
        Me.colReconciled.HeaderText = "Reconciled"
        Me.colReconciled.Name = "colReconciled"
        Me.colReconciled.ReadOnly = True
        Me.colReconciled.Width = 63
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewClearedCheckToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(179, 26)
        '
        'ViewClearedCheckToolStripMenuItem
        '
        Me.ViewClearedCheckToolStripMenuItem.Name = "ViewClearedCheckToolStripMenuItem"
        Me.ViewClearedCheckToolStripMenuItem.Size = New System.Drawing.Size(178, 22)
        Me.ViewClearedCheckToolStripMenuItem.Text = "View Cleared Check"
        Me.ViewClearedCheckToolStripMenuItem.Visible = False
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.ImageKey = ""
        Me.btnSelect.ImageOptions.ImageIndex = 3
        Me.btnSelect.ImageOptions.ImageList = Me.ImageList1
        Me.btnSelect.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSelect.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelect.Location = New System.Drawing.Point(631, 6)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(74, 27)
        Me.btnSelect.TabIndex = 10
        Me.btnSelect.Text = " Select"
        Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 4
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(711, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.lblRecordCount)
        Me.Panel2.Controls.Add(Me.btnExportToXML)
        Me.Panel2.Controls.Add(Me.btnPrint)
        Me.Panel2.Controls.Add(Me.btnClose)
        Me.Panel2.Controls.Add(Me.btnSelect)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 534)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(792, 39)
        Me.Panel2.TabIndex = 12
        '
        'lblRecordCount
        '
        Me.lblRecordCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRecordCount.AutoSize = True
        Me.lblRecordCount.Location = New System.Drawing.Point(386, 13)
        Me.lblRecordCount.Name = "lblRecordCount"
        Me.lblRecordCount.Size = New System.Drawing.Size(0, 13)
        Me.lblRecordCount.TabIndex = 13
        '
        'btnExportToXML
        '
        Me.btnExportToXML.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToXML.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExportToXML.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToXML.ImageKey = ""
        Me.btnExportToXML.ImageOptions.ImageIndex = 5
        Me.btnExportToXML.ImageOptions.ImageList = Me.ImageList1
        Me.btnExportToXML.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnExportToXML.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnExportToXML.Location = New System.Drawing.Point(87, 6)
        Me.btnExportToXML.Name = "btnExportToXML"
        Me.btnExportToXML.Size = New System.Drawing.Size(113, 27)
        Me.btnExportToXML.TabIndex = 12
        Me.btnExportToXML.Text = " Export to XML"
        Me.btnExportToXML.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToXML.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnExportToXML.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnExportToXML.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.ImageKey = ""
        Me.btnPrint.ImageOptions.ImageIndex = 6
        Me.btnPrint.ImageOptions.ImageList = Me.ImageList1
        Me.btnPrint.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrint.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPrint.Location = New System.Drawing.Point(7, 6)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(74, 27)
        Me.btnPrint.TabIndex = 11
        Me.btnPrint.Text = " Print"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'sfd1
        '
        Me.sfd1.DefaultExt = "xml"
        Me.sfd1.FileName = "PaymentExport.xml"
        Me.sfd1.Filter = "XML files|*.xml"
        Me.sfd1.Title = "Save XML File"
        '
        'frmPaymentViewer
        '
        Me.AcceptButton = Me.btnSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.IconOptions.Icon = CType(resources.GetObject("frmPaymentViewer.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmPaymentViewer"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Payment Viewer"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkShowVoids.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowVoids, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRefresh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.btnExportToXML, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
