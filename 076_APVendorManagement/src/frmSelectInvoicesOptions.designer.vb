Partial Class frmSelectInvoicesOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectInvoicesOptions))
        Me.btnSelect = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.clstClients = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.clstColumns = New ControlsLib.TGCheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dpBetween2 = New ControlsLib.BMDatePicker()
        Me.Label4 = New System.Windows.Forms.Label()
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
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboSortBy = New ControlsLib.BMComboBox()
        Me.cboThenSortBy = New ControlsLib.BMComboBox()
        Me.lbThenSortBy = New System.Windows.Forms.Label()
        Me.chkGroupByClient = New ControlsLib.TGCheckBox()
        Me.rGroupInvoicesByPayment = New ControlsLib.BMRadioButton()
        Me.rGroupPaymentsByInvoice = New ControlsLib.BMRadioButton()
        Me.rNoGrouping = New ControlsLib.BMRadioButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkShowDetail = New ControlsLib.TGCheckBox()
        Me.lblBrace = New System.Windows.Forms.Label()
        Me.chkShowTotals = New ControlsLib.TGCheckBox()
        Me.chkShowSubTotals = New ControlsLib.TGCheckBox()
        Me.chkSortByDESC = New ControlsLib.TGCheckBox()
        Me.chkThenSortByDESC = New ControlsLib.TGCheckBox()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboThenSortBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboThenSortBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupByClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupByClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowDetail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTotals.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowSubTotals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowSubTotals.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSortByDESC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSortByDESC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThenSortByDESC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkThenSortByDESC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.ImageIndex = 3
        Me.btnSelect.ImageKey = ""
        Me.btnSelect.ImageList = Me.ImageList1
        Me.btnSelect.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSelect.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSelect.Location = New System.Drawing.Point(518, 350)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(74, 27)
        Me.btnSelect.TabIndex = 4
        Me.btnSelect.Text = " Select"
        Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = "ClosePreviewHS.bmp"
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(596, 350)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = " Close"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'clstClients
        '
        Me.clstClients.CheckOnClick = True
        Me.clstClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstClients.FormattingEnabled = False
        Me.clstClients.IntegralHeight = False
        Me.clstClients.Location = New System.Drawing.Point(6, 25)
        Me.clstClients.Name = "clstClients"
        Me.clstClients.Size = New System.Drawing.Size(192, 289)
        Me.clstClients.Sorted = False
        Me.clstClients.TabIndex = 9
        Me.clstClients.ThreeDCheckBoxes = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Clients:"
        '
        'btnDown
        '
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnDown.Location = New System.Drawing.Point(389, 6)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(18, 18)
        Me.btnDown.TabIndex = 16
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnUp.Location = New System.Drawing.Point(367, 6)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(18, 18)
        Me.btnUp.TabIndex = 15
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'clstColumns
        '
        Me.clstColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstColumns.FormattingEnabled = False
        Me.clstColumns.IntegralHeight = False
        Me.clstColumns.Location = New System.Drawing.Point(215, 25)
        Me.clstColumns.Name = "clstColumns"
        Me.clstColumns.Size = New System.Drawing.Size(192, 289)
        Me.clstColumns.Sorted = False
        Me.clstColumns.TabIndex = 17
        Me.clstColumns.ThreeDCheckBoxes = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(212, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Display Columns:"
        '
        'dpBetween2
        '
        Me.dpBetween2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpBetween2.Checked = False
        Me.dpBetween2.CustomFormat = "d"
        Me.dpBetween2.Enabled = False
        Me.dpBetween2.Format = Nothing
        Me.dpBetween2.Location = New System.Drawing.Point(512, 209)
        Me.dpBetween2.Name = "dpBetween2"
        Me.dpBetween2.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween2.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween2.Properties.NullText = " "
        Me.dpBetween2.ShowCheckBox = False
        Me.dpBetween2.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween2.TabIndex = 34
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(481, 212)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "and:"
        '
        'dpBetween1
        '
        Me.dpBetween1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpBetween1.Checked = False
        Me.dpBetween1.CustomFormat = "d"
        Me.dpBetween1.Enabled = False
        Me.dpBetween1.Format = Nothing
        Me.dpBetween1.Location = New System.Drawing.Point(512, 185)
        Me.dpBetween1.Name = "dpBetween1"
        Me.dpBetween1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween1.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpBetween1.Properties.NullText = " "
        Me.dpBetween1.ShowCheckBox = False
        Me.dpBetween1.Size = New System.Drawing.Size(87, 20)
        Me.dpBetween1.TabIndex = 32
        '
        'rdBetween
        '
        Me.rdBetween.AutoSize = True
        Me.rdBetween.BackColor = System.Drawing.Color.Transparent
        Me.rdBetween.Location = New System.Drawing.Point(442, 186)
        Me.rdBetween.Name = "rdBetween"
        Me.rdBetween.Size = New System.Drawing.Size(71, 17)
        Me.rdBetween.TabIndex = 31
        Me.rdBetween.Text = "Between:"
        Me.rdBetween.UseVisualStyleBackColor = False
        '
        'dpSince
        '
        Me.dpSince.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpSince.Checked = False
        Me.dpSince.CustomFormat = "d"
        Me.dpSince.Enabled = False
        Me.dpSince.Format = Nothing
        Me.dpSince.Location = New System.Drawing.Point(512, 155)
        Me.dpSince.Name = "dpSince"
        Me.dpSince.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpSince.Properties.NullText = " "
        Me.dpSince.ShowCheckBox = False
        Me.dpSince.Size = New System.Drawing.Size(87, 20)
        Me.dpSince.TabIndex = 30
        '
        'rdSince
        '
        Me.rdSince.AutoSize = True
        Me.rdSince.BackColor = System.Drawing.Color.Transparent
        Me.rdSince.Location = New System.Drawing.Point(442, 155)
        Me.rdSince.Name = "rdSince"
        Me.rdSince.Size = New System.Drawing.Size(54, 17)
        Me.rdSince.TabIndex = 29
        Me.rdSince.Text = "Since:"
        Me.rdSince.UseVisualStyleBackColor = False
        '
        'rdToday
        '
        Me.rdToday.AutoSize = True
        Me.rdToday.BackColor = System.Drawing.Color.Transparent
        Me.rdToday.Location = New System.Drawing.Point(441, 35)
        Me.rdToday.Name = "rdToday"
        Me.rdToday.Size = New System.Drawing.Size(55, 17)
        Me.rdToday.TabIndex = 28
        Me.rdToday.Text = "Today"
        Me.rdToday.UseVisualStyleBackColor = False
        '
        'rdLastYear
        '
        Me.rdLastYear.AutoSize = True
        Me.rdLastYear.BackColor = System.Drawing.Color.Transparent
        Me.rdLastYear.Location = New System.Drawing.Point(545, 127)
        Me.rdLastYear.Name = "rdLastYear"
        Me.rdLastYear.Size = New System.Drawing.Size(70, 17)
        Me.rdLastYear.TabIndex = 27
        Me.rdLastYear.Text = "Last Year"
        Me.rdLastYear.UseVisualStyleBackColor = False
        '
        'rdThisYear
        '
        Me.rdThisYear.AutoSize = True
        Me.rdThisYear.BackColor = System.Drawing.Color.Transparent
        Me.rdThisYear.Location = New System.Drawing.Point(442, 127)
        Me.rdThisYear.Name = "rdThisYear"
        Me.rdThisYear.Size = New System.Drawing.Size(69, 17)
        Me.rdThisYear.TabIndex = 26
        Me.rdThisYear.Text = "This Year"
        Me.rdThisYear.UseVisualStyleBackColor = False
        '
        'rdLastQuarter
        '
        Me.rdLastQuarter.AutoSize = True
        Me.rdLastQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdLastQuarter.Location = New System.Drawing.Point(545, 104)
        Me.rdLastQuarter.Name = "rdLastQuarter"
        Me.rdLastQuarter.Size = New System.Drawing.Size(86, 17)
        Me.rdLastQuarter.TabIndex = 25
        Me.rdLastQuarter.Text = "Last Quarter"
        Me.rdLastQuarter.UseVisualStyleBackColor = False
        '
        'rdThisQuarter
        '
        Me.rdThisQuarter.AutoSize = True
        Me.rdThisQuarter.BackColor = System.Drawing.Color.Transparent
        Me.rdThisQuarter.Location = New System.Drawing.Point(442, 104)
        Me.rdThisQuarter.Name = "rdThisQuarter"
        Me.rdThisQuarter.Size = New System.Drawing.Size(85, 17)
        Me.rdThisQuarter.TabIndex = 24
        Me.rdThisQuarter.Text = "This Quarter"
        Me.rdThisQuarter.UseVisualStyleBackColor = False
        '
        'rdLastMonth
        '
        Me.rdLastMonth.AutoSize = True
        Me.rdLastMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdLastMonth.Location = New System.Drawing.Point(545, 81)
        Me.rdLastMonth.Name = "rdLastMonth"
        Me.rdLastMonth.Size = New System.Drawing.Size(78, 17)
        Me.rdLastMonth.TabIndex = 23
        Me.rdLastMonth.Text = "Last Month"
        Me.rdLastMonth.UseVisualStyleBackColor = False
        '
        'rdThisMonth
        '
        Me.rdThisMonth.AutoSize = True
        Me.rdThisMonth.BackColor = System.Drawing.Color.Transparent
        Me.rdThisMonth.Location = New System.Drawing.Point(442, 81)
        Me.rdThisMonth.Name = "rdThisMonth"
        Me.rdThisMonth.Size = New System.Drawing.Size(77, 17)
        Me.rdThisMonth.TabIndex = 22
        Me.rdThisMonth.Text = "This Month"
        Me.rdThisMonth.UseVisualStyleBackColor = False
        '
        'rdLastWeek
        '
        Me.rdLastWeek.AutoSize = True
        Me.rdLastWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdLastWeek.Location = New System.Drawing.Point(545, 58)
        Me.rdLastWeek.Name = "rdLastWeek"
        Me.rdLastWeek.Size = New System.Drawing.Size(75, 17)
        Me.rdLastWeek.TabIndex = 21
        Me.rdLastWeek.Text = "Last Week"
        Me.rdLastWeek.UseVisualStyleBackColor = False
        '
        'rdThisWeek
        '
        Me.rdThisWeek.AutoSize = True
        Me.rdThisWeek.BackColor = System.Drawing.Color.Transparent
        Me.rdThisWeek.Location = New System.Drawing.Point(442, 58)
        Me.rdThisWeek.Name = "rdThisWeek"
        Me.rdThisWeek.Size = New System.Drawing.Size(74, 17)
        Me.rdThisWeek.TabIndex = 20
        Me.rdThisWeek.Text = "This Week"
        Me.rdThisWeek.UseVisualStyleBackColor = False
        '
        'rdYesterday
        '
        Me.rdYesterday.AutoSize = True
        Me.rdYesterday.BackColor = System.Drawing.Color.Transparent
        Me.rdYesterday.Location = New System.Drawing.Point(545, 35)
        Me.rdYesterday.Name = "rdYesterday"
        Me.rdYesterday.Size = New System.Drawing.Size(74, 17)
        Me.rdYesterday.TabIndex = 19
        Me.rdYesterday.Text = "Yesterday"
        Me.rdYesterday.UseVisualStyleBackColor = False
        '
        'rdAll
        '
        Me.rdAll.AutoSize = True
        Me.rdAll.BackColor = System.Drawing.Color.Transparent
        Me.rdAll.Location = New System.Drawing.Point(441, 12)
        Me.rdAll.Name = "rdAll"
        Me.rdAll.Size = New System.Drawing.Size(36, 17)
        Me.rdAll.TabIndex = 18
        Me.rdAll.Text = "All"
        Me.rdAll.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(438, 257)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 35
        Me.Label5.Text = "Sort by:"
        '
        'cboSortBy
        '
        Me.cboSortBy.AutoCompleteCustomSource = resources.GetObject("cboSortBy.AutoCompleteCustomSource")
        Me.cboSortBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSortBy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSortBy.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSortBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortBy.DropDownWidth = 0
        Me.cboSortBy.DroppedDown = False
        Me.cboSortBy.FormattingEnabled = False
        Me.cboSortBy.Items.Add("[nothing]")
        Me.cboSortBy.Items.Add("Date")
        Me.cboSortBy.Items.Add("Amount")
        Me.cboSortBy.Items.Add("Client")
        Me.cboSortBy.Items.Add("Status")
        Me.cboSortBy.Location = New System.Drawing.Point(487, 254)
        Me.cboSortBy.MaxDropDownItems = 7
        Me.cboSortBy.Name = "cboSortBy"
        Me.cboSortBy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSortBy.Size = New System.Drawing.Size(112, 20)
        Me.cboSortBy.Sorted = False
        Me.cboSortBy.TabIndex = 36
        '
        'cboThenSortBy
        '
        Me.cboThenSortBy.AutoCompleteCustomSource = resources.GetObject("cboThenSortBy.AutoCompleteCustomSource")
        Me.cboThenSortBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboThenSortBy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboThenSortBy.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboThenSortBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboThenSortBy.DropDownWidth = 0
        Me.cboThenSortBy.DroppedDown = False
        Me.cboThenSortBy.FormattingEnabled = False
        Me.cboThenSortBy.Items.Add("[nothing]")
        Me.cboThenSortBy.Items.Add("Date")
        Me.cboThenSortBy.Items.Add("Amount")
        Me.cboThenSortBy.Items.Add("Client")
        Me.cboThenSortBy.Items.Add("Status")
        Me.cboThenSortBy.Location = New System.Drawing.Point(487, 281)
        Me.cboThenSortBy.MaxDropDownItems = 7
        Me.cboThenSortBy.Name = "cboThenSortBy"
        Me.cboThenSortBy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboThenSortBy.Size = New System.Drawing.Size(112, 20)
        Me.cboThenSortBy.Sorted = False
        Me.cboThenSortBy.TabIndex = 38
        Me.cboThenSortBy.Visible = False
        '
        'lbThenSortBy
        '
        Me.lbThenSortBy.AutoSize = True
        Me.lbThenSortBy.BackColor = System.Drawing.Color.Transparent
        Me.lbThenSortBy.Location = New System.Drawing.Point(416, 284)
        Me.lbThenSortBy.Name = "lbThenSortBy"
        Me.lbThenSortBy.Size = New System.Drawing.Size(70, 13)
        Me.lbThenSortBy.TabIndex = 37
        Me.lbThenSortBy.Text = "then sort by:"
        Me.lbThenSortBy.Visible = False
        '
        'chkGroupByClient
        '
        Me.chkGroupByClient.AutoCheck = False
        Me.chkGroupByClient.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupByClient.Location = New System.Drawing.Point(6, 320)
        Me.chkGroupByClient.Name = "chkGroupByClient"
        Me.chkGroupByClient.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGroupByClient.Properties.Appearance.Options.UseBackColor = True
        Me.chkGroupByClient.Properties.Caption = "Group by Client"
        Me.chkGroupByClient.Size = New System.Drawing.Size(98, 19)
        Me.chkGroupByClient.TabIndex = 39
        Me.chkGroupByClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupByClient.UseVisualStyleBackColor = False
        '
        'rGroupInvoicesByPayment
        '
        Me.rGroupInvoicesByPayment.AutoSize = True
        Me.rGroupInvoicesByPayment.BackColor = System.Drawing.Color.Transparent
        Me.rGroupInvoicesByPayment.Location = New System.Drawing.Point(8, 6)
        Me.rGroupInvoicesByPayment.Name = "rGroupInvoicesByPayment"
        Me.rGroupInvoicesByPayment.Size = New System.Drawing.Size(155, 17)
        Me.rGroupInvoicesByPayment.TabIndex = 40
        Me.rGroupInvoicesByPayment.Text = "Group invoices by payment"
        Me.rGroupInvoicesByPayment.UseVisualStyleBackColor = False
        '
        'rGroupPaymentsByInvoice
        '
        Me.rGroupPaymentsByInvoice.AutoSize = True
        Me.rGroupPaymentsByInvoice.BackColor = System.Drawing.Color.Transparent
        Me.rGroupPaymentsByInvoice.Location = New System.Drawing.Point(8, 25)
        Me.rGroupPaymentsByInvoice.Name = "rGroupPaymentsByInvoice"
        Me.rGroupPaymentsByInvoice.Size = New System.Drawing.Size(155, 17)
        Me.rGroupPaymentsByInvoice.TabIndex = 41
        Me.rGroupPaymentsByInvoice.Text = "Group payments by invoice"
        Me.rGroupPaymentsByInvoice.UseVisualStyleBackColor = False
        '
        'rNoGrouping
        '
        Me.rNoGrouping.AutoSize = True
        Me.rNoGrouping.BackColor = System.Drawing.Color.Transparent
        Me.rNoGrouping.Checked = True
        Me.rNoGrouping.Location = New System.Drawing.Point(8, 44)
        Me.rNoGrouping.Name = "rNoGrouping"
        Me.rNoGrouping.Size = New System.Drawing.Size(197, 17)
        Me.rNoGrouping.TabIndex = 42
        Me.rNoGrouping.TabStop = True
        Me.rNoGrouping.Text = "No grouping of payments && invoices"
        Me.rNoGrouping.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.chkShowDetail)
        Me.Panel1.Controls.Add(Me.rNoGrouping)
        Me.Panel1.Controls.Add(Me.rGroupPaymentsByInvoice)
        Me.Panel1.Controls.Add(Me.rGroupInvoicesByPayment)
        Me.Panel1.Controls.Add(Me.lblBrace)
        Me.Panel1.Location = New System.Drawing.Point(208, 316)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(301, 66)
        Me.Panel1.TabIndex = 43
        '
        'chkShowDetail
        '
        Me.chkShowDetail.AutoCheck = False
        Me.chkShowDetail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowDetail.Location = New System.Drawing.Point(176, 18)
        Me.chkShowDetail.Name = "chkShowDetail"
        Me.chkShowDetail.Properties.Caption = "Show Detail"
        Me.chkShowDetail.Size = New System.Drawing.Size(83, 19)
        Me.chkShowDetail.TabIndex = 44
        Me.chkShowDetail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowDetail.UseVisualStyleBackColor = False
        Me.chkShowDetail.Visible = False
        '
        'lblBrace
        '
        Me.lblBrace.AutoSize = True
        Me.lblBrace.BackColor = System.Drawing.Color.Transparent
        Me.lblBrace.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBrace.Location = New System.Drawing.Point(157, 8)
        Me.lblBrace.Name = "lblBrace"
        Me.lblBrace.Size = New System.Drawing.Size(22, 29)
        Me.lblBrace.TabIndex = 43
        Me.lblBrace.Text = "}"
        Me.lblBrace.Visible = False
        '
        'chkShowTotals
        '
        Me.chkShowTotals.AutoCheck = False
        Me.chkShowTotals.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowTotals.Location = New System.Drawing.Point(6, 341)
        Me.chkShowTotals.Name = "chkShowTotals"
        Me.chkShowTotals.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowTotals.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowTotals.Properties.Caption = "Show totals"
        Me.chkShowTotals.Size = New System.Drawing.Size(81, 19)
        Me.chkShowTotals.TabIndex = 44
        Me.chkShowTotals.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowTotals.UseVisualStyleBackColor = False
        '
        'chkShowSubTotals
        '
        Me.chkShowSubTotals.AutoCheck = False
        Me.chkShowSubTotals.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowSubTotals.Enabled = False
        Me.chkShowSubTotals.Location = New System.Drawing.Point(26, 361)
        Me.chkShowSubTotals.Name = "chkShowSubTotals"
        Me.chkShowSubTotals.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowSubTotals.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowSubTotals.Properties.Caption = "Show subtotals per Client"
        Me.chkShowSubTotals.Size = New System.Drawing.Size(145, 19)
        Me.chkShowSubTotals.TabIndex = 45
        Me.chkShowSubTotals.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowSubTotals.UseVisualStyleBackColor = False
        '
        'chkSortByDESC
        '
        Me.chkSortByDESC.AutoCheck = False
        Me.chkSortByDESC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSortByDESC.Location = New System.Drawing.Point(605, 256)
        Me.chkSortByDESC.Name = "chkSortByDESC"
        Me.chkSortByDESC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSortByDESC.Properties.Appearance.Options.UseBackColor = True
        Me.chkSortByDESC.Properties.Caption = "DESC"
        Me.chkSortByDESC.Size = New System.Drawing.Size(55, 19)
        Me.chkSortByDESC.TabIndex = 46
        Me.chkSortByDESC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSortByDESC.UseVisualStyleBackColor = False
        '
        'chkThenSortByDESC
        '
        Me.chkThenSortByDESC.AutoCheck = False
        Me.chkThenSortByDESC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkThenSortByDESC.Location = New System.Drawing.Point(605, 283)
        Me.chkThenSortByDESC.Name = "chkThenSortByDESC"
        Me.chkThenSortByDESC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkThenSortByDESC.Properties.Appearance.Options.UseBackColor = True
        Me.chkThenSortByDESC.Properties.Caption = "DESC"
        Me.chkThenSortByDESC.Size = New System.Drawing.Size(55, 19)
        Me.chkThenSortByDESC.TabIndex = 47
        Me.chkThenSortByDESC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkThenSortByDESC.UseVisualStyleBackColor = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(184, 5)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Caption = ""
        Me.chkUncheckAll.Size = New System.Drawing.Size(14, 19)
        Me.chkUncheckAll.TabIndex = 49
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(164, 5)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Caption = ""
        Me.chkCheckAll.Size = New System.Drawing.Size(14, 19)
        Me.chkCheckAll.TabIndex = 48
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'frmSelectInvoicesOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(680, 385)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.chkThenSortByDESC)
        Me.Controls.Add(Me.chkSortByDESC)
        Me.Controls.Add(Me.chkShowSubTotals)
        Me.Controls.Add(Me.chkShowTotals)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkGroupByClient)
        Me.Controls.Add(Me.cboThenSortBy)
        Me.Controls.Add(Me.lbThenSortBy)
        Me.Controls.Add(Me.cboSortBy)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.dpBetween2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.dpBetween1)
        Me.Controls.Add(Me.rdBetween)
        Me.Controls.Add(Me.dpSince)
        Me.Controls.Add(Me.rdSince)
        Me.Controls.Add(Me.rdToday)
        Me.Controls.Add(Me.rdLastYear)
        Me.Controls.Add(Me.rdThisYear)
        Me.Controls.Add(Me.rdLastQuarter)
        Me.Controls.Add(Me.rdThisQuarter)
        Me.Controls.Add(Me.rdLastMonth)
        Me.Controls.Add(Me.rdThisMonth)
        Me.Controls.Add(Me.rdLastWeek)
        Me.Controls.Add(Me.rdThisWeek)
        Me.Controls.Add(Me.rdYesterday)
        Me.Controls.Add(Me.rdAll)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.clstColumns)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.clstClients)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSelectInvoicesOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Vendor Invoices Options"
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpBetween1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpSince, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboThenSortBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboThenSortBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupByClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupByClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkShowDetail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTotals.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowSubTotals.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowSubTotals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSortByDESC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSortByDESC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThenSortByDESC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkThenSortByDESC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
