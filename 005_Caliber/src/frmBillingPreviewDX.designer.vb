Partial Class frmBillingPreviewDX
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBillingPreviewDX))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveCheckedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAllItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPost = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.pbConfigure = New System.Windows.Forms.PictureBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.pvFilters = New DevExpress.XtraTab.XtraTabControl()
        Me.pgBillingRecords = New ControlsLib.DJTabPage()
        Me.pnlHOlder = New System.Windows.Forms.Panel()
        Me.StandaloneBarDockControl1 = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar4 = New DevExpress.XtraBars.Bar()
        Me.bbIExpandALl = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiCollapseAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiHierarchy = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.colDisplayName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.pbHelpBillingSources = New System.Windows.Forms.PictureBox()
        Me.rAll = New System.Windows.Forms.RadioButton()
        Me.rEligible = New System.Windows.Forms.RadioButton()
        Me.pnlLimit = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New ControlsLib.DJNumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnReload = New ControlsLib.DJButton()
        Me.pgImports = New ControlsLib.DJTabPage()
        Me.llOnce = New ControlsLib.DJLinkLabel()
        Me.clbImports = New ControlsLib.TGCheckedListBox()
        Me.llEdit = New ControlsLib.DJLinkLabel()
        Me.llAdd = New ControlsLib.DJLinkLabel()
        Me.llDelete = New ControlsLib.DJLinkLabel()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colClientName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colClientCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGroup = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGroupCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOwner = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTransAccount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCostCenter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRefNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colACH = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colAddToDeposit = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.pbPrint = New System.Windows.Forms.PictureBox()
        Me.pnlTotals = New System.Windows.Forms.Panel()
        Me.chkShowGridlines = New ControlsLib.TGCheckBox()
        Me.pnlWait = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CreateOneTimeBillingRecordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnPrint = New DevExpress.XtraEditors.SimpleButton()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.Panel1.SuspendLayout()
        CType(Me.SplitContainerControl1.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.Panel2.SuspendLayout()
        Me.SplitContainerControl1.SuspendLayout()
        CType(Me.pvFilters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pvFilters.SuspendLayout()
        Me.pgBillingRecords.SuspendLayout()
        Me.pnlHOlder.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpBillingSources, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLimit.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnReload, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pgImports.SuspendLayout()
        CType(Me.clbImports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGridlines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGridlines.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveCheckedItemsToolStripMenuItem, Me.RemoveAllItemsToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(199, 48)
        '
        'RemoveCheckedItemsToolStripMenuItem
        '
        Me.RemoveCheckedItemsToolStripMenuItem.Name = "RemoveCheckedItemsToolStripMenuItem"
        Me.RemoveCheckedItemsToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.RemoveCheckedItemsToolStripMenuItem.Text = "Remove Checked Items"
        '
        'RemoveAllItemsToolStripMenuItem
        '
        Me.RemoveAllItemsToolStripMenuItem.Name = "RemoveAllItemsToolStripMenuItem"
        Me.RemoveAllItemsToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.RemoveAllItemsToolStripMenuItem.Text = "Remove All Items"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Pending Charges:"
        '
        'btnPost
        '
        Me.btnPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.ImageKey = ""
        Me.btnPost.ImageOptions.Image = CType(resources.GetObject("btnPost.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPost.ImageOptions.ImageIndex = 3
        Me.btnPost.ImageOptions.ImageList = Me.ImageList1
        Me.btnPost.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPost.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPost.Location = New System.Drawing.Point(894, 540)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(74, 27)
        Me.btnPost.TabIndex = 12
        Me.btnPost.Text = " Post"
        Me.btnPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPost.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "Properties.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Image = CType(resources.GetObject("btnCancel.ImageOptions.Image"), System.Drawing.Image)
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(974, 540)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pbConfigure
        '
        Me.pbConfigure.Location = New System.Drawing.Point(105, 5)
        Me.pbConfigure.Name = "pbConfigure"
        Me.pbConfigure.Size = New System.Drawing.Size(16, 16)
        Me.pbConfigure.TabIndex = 66
        Me.pbConfigure.TabStop = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList2.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList2.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList2.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList2.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList2.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList2.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList2.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList2.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.pnlMain)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1063, 490)
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1063, 515)
        Me.ToolStripContainer1.TabIndex = 67
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.SplitContainerControl1)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Padding = New System.Windows.Forms.Padding(2)
        Me.pnlMain.Size = New System.Drawing.Size(1063, 490)
        Me.pnlMain.TabIndex = 87
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerControl1.Location = New System.Drawing.Point(4, 4)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.pvFilters)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.dgMain)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(1055, 482)
        Me.SplitContainerControl1.SplitterPosition = 347
        Me.SplitContainerControl1.TabIndex = 88
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'pvFilters
        '
        Me.pvFilters.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pvFilters.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right
        Me.pvFilters.Location = New System.Drawing.Point(0, 0)
        Me.pvFilters.Margin = New System.Windows.Forms.Padding(0)
        Me.pvFilters.Name = "pvFilters"
        Me.pvFilters.SelectedTabPage = Me.pgBillingRecords
        Me.pvFilters.Size = New System.Drawing.Size(347, 482)
        Me.pvFilters.TabIndex = 2
        Me.pvFilters.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.pgBillingRecords, Me.pgImports})
        '
        'pgBillingRecords
        '
        Me.pgBillingRecords.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.pgBillingRecords.Appearance.PageClient.Options.UseBackColor = True
        Me.pgBillingRecords.Controls.Add(Me.pnlHOlder)
        Me.pgBillingRecords.Controls.Add(Me.pbHelpBillingSources)
        Me.pgBillingRecords.Controls.Add(Me.rAll)
        Me.pgBillingRecords.Controls.Add(Me.rEligible)
        Me.pgBillingRecords.Controls.Add(Me.pnlLimit)
        Me.pgBillingRecords.Controls.Add(Me.btnReload)
        Me.pgBillingRecords.Name = "pgBillingRecords"
        Me.pgBillingRecords.Size = New System.Drawing.Size(345, 457)
        Me.pgBillingRecords.Text = "Billing Records"
        '
        'pnlHOlder
        '
        Me.pnlHOlder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHOlder.Controls.Add(Me.StandaloneBarDockControl1)
        Me.pnlHOlder.Controls.Add(Me.tvMain)
        Me.pnlHOlder.Location = New System.Drawing.Point(8, 99)
        Me.pnlHOlder.Name = "pnlHOlder"
        Me.pnlHOlder.Size = New System.Drawing.Size(327, 324)
        Me.pnlHOlder.TabIndex = 126
        '
        'StandaloneBarDockControl1
        '
        Me.StandaloneBarDockControl1.CausesValidation = False
        Me.StandaloneBarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StandaloneBarDockControl1.Location = New System.Drawing.Point(0, 294)
        Me.StandaloneBarDockControl1.Manager = Me.BarManager1
        Me.StandaloneBarDockControl1.Name = "StandaloneBarDockControl1"
        Me.StandaloneBarDockControl1.Size = New System.Drawing.Size(327, 30)
        Me.StandaloneBarDockControl1.Text = "StandaloneBarDockControl1"
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar4})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.StandaloneBarDockControl1)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbIExpandALl, Me.bbiCollapseAll, Me.bbiHierarchy})
        Me.BarManager1.MaxItemId = 3
        '
        'Bar4
        '
        Me.Bar4.BarName = "Toolstrip"
        Me.Bar4.DockCol = 0
        Me.Bar4.DockRow = 0
        Me.Bar4.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbIExpandALl), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCollapseAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiHierarchy)})
        Me.Bar4.OptionsBar.AllowQuickCustomization = False
        Me.Bar4.OptionsBar.DisableClose = True
        Me.Bar4.OptionsBar.DisableCustomization = True
        Me.Bar4.OptionsBar.DrawDragBorder = False
        Me.Bar4.OptionsBar.UseWholeRow = True
        Me.Bar4.StandaloneBarDockControl = Me.StandaloneBarDockControl1
        Me.Bar4.Text = "Toolstrip"
        '
        'bbIExpandALl
        '
        Me.bbIExpandALl.Caption = "Expand All"
        Me.bbIExpandALl.Id = 0
        Me.bbIExpandALl.ImageOptions.ImageUri.Uri = "Add"
        Me.bbIExpandALl.ImageOptions.SvgImage = CType(resources.GetObject("bbIExpandALl.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.bbIExpandALl.Name = "bbIExpandALl"
        '
        'bbiCollapseAll
        '
        Me.bbiCollapseAll.Caption = "Collapse All"
        Me.bbiCollapseAll.Id = 1
        Me.bbiCollapseAll.ImageOptions.SvgImage = CType(resources.GetObject("bbiCollapseAll.ImageOptions.SvgImage"), DevExpress.Utils.Svg.SvgImage)
        Me.bbiCollapseAll.Name = "bbiCollapseAll"
        '
        'bbiHierarchy
        '
        Me.bbiHierarchy.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.bbiHierarchy.Caption = "Hierarchical View"
        Me.bbiHierarchy.Id = 2
        Me.bbiHierarchy.ImageOptions.Image = CType(resources.GetObject("bbiHierarchy.ImageOptions.Image"), System.Drawing.Image)
        Me.bbiHierarchy.ImageOptions.LargeImage = CType(resources.GetObject("bbiHierarchy.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.bbiHierarchy.Name = "bbiHierarchy"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(1060, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 573)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(1060, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 573)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1060, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 573)
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colDisplayName})
        Me.tvMain.ContextMenuStrip = Me.ContextMenuStrip2
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.AllowRecursiveNodeChecking = True
        Me.tvMain.OptionsCustomization.AllowBandMoving = False
        Me.tvMain.OptionsCustomization.AllowBandResizing = False
        Me.tvMain.OptionsCustomization.AllowColumnMoving = False
        Me.tvMain.OptionsCustomization.AllowColumnResizing = False
        Me.tvMain.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvMain.OptionsCustomization.ShowBandsInCustomizationForm = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.CheckBoxStyle = DevExpress.XtraTreeList.DefaultNodeCheckBoxStyle.Check
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFullFocus
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowHorzLines = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(327, 298)
        Me.tvMain.TabIndex = 5
        '
        'colDisplayName
        '
        Me.colDisplayName.FieldName = "Display Name"
        Me.colDisplayName.MinWidth = 34
        Me.colDisplayName.Name = "colDisplayName"
        Me.colDisplayName.Visible = True
        Me.colDisplayName.VisibleIndex = 0
        Me.colDisplayName.Width = 34
        '
        'pbHelpBillingSources
        '
        Me.pbHelpBillingSources.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelpBillingSources.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpBillingSources.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpBillingSources.Image = My.Resources.Resources.help
        Me.pbHelpBillingSources.Location = New System.Drawing.Point(253, 49)
        Me.pbHelpBillingSources.Name = "pbHelpBillingSources"
        Me.pbHelpBillingSources.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpBillingSources.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpBillingSources.TabIndex = 125
        Me.pbHelpBillingSources.TabStop = False
        Me.pbHelpBillingSources.Tag = "77"
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.BackColor = System.Drawing.Color.Transparent
        Me.rAll.Location = New System.Drawing.Point(3, 2)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(126, 17)
        Me.rAll.TabIndex = 6
        Me.rAll.Text = "List All Billing Records"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'rEligible
        '
        Me.rEligible.AutoSize = True
        Me.rEligible.BackColor = System.Drawing.Color.Transparent
        Me.rEligible.Checked = True
        Me.rEligible.Location = New System.Drawing.Point(3, 22)
        Me.rEligible.Name = "rEligible"
        Me.rEligible.Size = New System.Drawing.Size(101, 17)
        Me.rEligible.TabIndex = 7
        Me.rEligible.TabStop = True
        Me.rEligible.Text = "List Eligible Only"
        Me.rEligible.UseVisualStyleBackColor = False
        '
        'pnlLimit
        '
        Me.pnlLimit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlLimit.BackColor = System.Drawing.Color.Transparent
        Me.pnlLimit.Controls.Add(Me.Label2)
        Me.pnlLimit.Controls.Add(Me.NumericUpDown1)
        Me.pnlLimit.Controls.Add(Me.Label3)
        Me.pnlLimit.Location = New System.Drawing.Point(99, 45)
        Me.pnlLimit.Name = "pnlLimit"
        Me.pnlLimit.Size = New System.Drawing.Size(150, 23)
        Me.pnlLimit.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(118, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "days"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.DecimalPlaces = 0
        Me.NumericUpDown1.EditValue = New Decimal(New Integer() {15, 0, 0, 0})
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown1.Location = New System.Drawing.Point(57, 2)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.NumericUpDown1.Properties.Mask.EditMask = "N00"
        Me.NumericUpDown1.Properties.MaskSettings.Set("mask", "N00")
        Me.NumericUpDown1.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.NumericUpDown1.Size = New System.Drawing.Size(55, 20)
        Me.NumericUpDown1.TabIndex = 10
        Me.NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.NumericUpDown1.ThousandsSeparator = ","
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(3, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Limit to:"
        '
        'btnReload
        '
        Me.btnReload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReload.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReload.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnReload.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReload.ImageKey = "RepeatHS.png"
        Me.btnReload.ImageOptions.ImageList = Me.ImageList1
        Me.btnReload.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnReload.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnReload.Location = New System.Drawing.Point(266, 429)
        Me.btnReload.Name = "btnReload"
        Me.btnReload.Size = New System.Drawing.Size(74, 27)
        Me.btnReload.TabIndex = 9
        Me.btnReload.Text = "Reload"
        Me.btnReload.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReload.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReload.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnReload.UseVisualStyleBackColor = False
        '
        'pgImports
        '
        Me.pgImports.Appearance.PageClient.BackColor = System.Drawing.SystemColors.Control
        Me.pgImports.Appearance.PageClient.Options.UseBackColor = True
        Me.pgImports.Controls.Add(Me.llOnce)
        Me.pgImports.Controls.Add(Me.clbImports)
        Me.pgImports.Controls.Add(Me.llEdit)
        Me.pgImports.Controls.Add(Me.llAdd)
        Me.pgImports.Controls.Add(Me.llDelete)
        Me.pgImports.Name = "pgImports"
        Me.pgImports.Size = New System.Drawing.Size(345, 457)
        Me.pgImports.Text = "Imports"
        '
        'llOnce
        '
        Me.llOnce.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llOnce.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llOnce.Appearance.Options.UseBackColor = True
        Me.llOnce.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llOnce.LinkColor = System.Drawing.Color.Empty
        Me.llOnce.Location = New System.Drawing.Point(112, 283)
        Me.llOnce.Name = "llOnce"
        Me.llOnce.Size = New System.Drawing.Size(76, 13)
        Me.llOnce.TabIndex = 14
        Me.llOnce.TabStop = True
        Me.llOnce.Text = "One Use Import"
        Me.llOnce.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'clbImports
        '
        Me.clbImports.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbImports.FormattingEnabled = False
        Me.clbImports.IntegralHeight = False
        Me.clbImports.Location = New System.Drawing.Point(5, 3)
        Me.clbImports.Name = "clbImports"
        Me.clbImports.Size = New System.Drawing.Size(332, 276)
        Me.clbImports.Sorted = False
        Me.clbImports.TabIndex = 1
        Me.clbImports.ThreeDCheckBoxes = False
        '
        'llEdit
        '
        Me.llEdit.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llEdit.Appearance.Options.UseBackColor = True
        Me.llEdit.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llEdit.LinkColor = System.Drawing.Color.Empty
        Me.llEdit.Location = New System.Drawing.Point(36, 283)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(18, 13)
        Me.llEdit.TabIndex = 13
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "Edit"
        Me.llEdit.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llAdd
        '
        Me.llAdd.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAdd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llAdd.Appearance.Options.UseBackColor = True
        Me.llAdd.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAdd.LinkColor = System.Drawing.Color.Empty
        Me.llAdd.Location = New System.Drawing.Point(4, 283)
        Me.llAdd.Name = "llAdd"
        Me.llAdd.Size = New System.Drawing.Size(19, 13)
        Me.llAdd.TabIndex = 11
        Me.llAdd.TabStop = True
        Me.llAdd.Text = "Add"
        Me.llAdd.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llDelete
        '
        Me.llDelete.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llDelete.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llDelete.Appearance.Options.UseBackColor = True
        Me.llDelete.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llDelete.LinkColor = System.Drawing.Color.Empty
        Me.llDelete.Location = New System.Drawing.Point(68, 283)
        Me.llDelete.Name = "llDelete"
        Me.llDelete.Size = New System.Drawing.Size(31, 13)
        Me.llDelete.TabIndex = 12
        Me.llDelete.TabStop = True
        Me.llDelete.Text = "Delete"
        Me.llDelete.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'dgMain
        '
        Me.dgMain.AllowGridPopupMenu = True
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToEditRows = False
        Me.dgMain.AllowUserToOrderColumns = False
        Me.dgMain.AllowUserToResizeColumns = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = Nothing
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer), CType(CType(205, Byte), Integer))
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colClientName, Me.colClientCode, Me.colGroup, Me.colGroupCode, Me.colAccount, Me.colOwner, Me.colAddress, Me.colUnitNumber, Me.colTransAccount, Me.colPostingCode, Me.colCostCenter, Me.colPostingDate, Me.colDescription, Me.colRefNumber, Me.colAmount, Me.colACH, Me.colAddToDeposit})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.DisableReorder = False
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.IsNotAdmin = False
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = False
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = False
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(698, 482)
        Me.dgMain.TabIndex = 4
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'colClientName
        '
        Me.colClientName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colClientName.HeaderText = "Client Name"
        Me.colClientName.MinimumWidth = 150
        Me.colClientName.Name = "colClientName"
        Me.colClientName.ReadOnly = True
        Me.colClientName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colClientName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colClientName.Width = 150
        '
        'colClientCode
        '
        Me.colClientCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClientCode.HeaderText = "Client Code"
        Me.colClientCode.Name = "colClientCode"
        Me.colClientCode.ReadOnly = True
        Me.colClientCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colClientCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colGroup
        '
        Me.colGroup.HeaderText = "Group Name"
        Me.colGroup.Name = "colGroup"
        Me.colGroup.ReadOnly = True
        Me.colGroup.Visible = False
        '
        'colGroupCode
        '
        Me.colGroupCode.HeaderText = "Group Code"
        Me.colGroupCode.Name = "colGroupCode"
        Me.colGroupCode.ReadOnly = True
        Me.colGroupCode.Visible = False
        '
        'colAccount
        '
        Me.colAccount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAccount.HeaderText = "Account #"
        Me.colAccount.MinimumWidth = 110
        Me.colAccount.Name = "colAccount"
        Me.colAccount.ReadOnly = True
        Me.colAccount.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAccount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colOwner
        '
        Me.colOwner.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOwner.HeaderText = "Owner Name"
        Me.colOwner.MinimumWidth = 150
        Me.colOwner.Name = "colOwner"
        Me.colOwner.ReadOnly = True
        Me.colOwner.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colOwner.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colAddress
        '
        Me.colAddress.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAddress.HeaderText = "Address"
        Me.colAddress.MinimumWidth = 150
        Me.colAddress.Name = "colAddress"
        Me.colAddress.ReadOnly = True
        Me.colAddress.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAddress.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colUnitNumber
        '
        Me.colUnitNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUnitNumber.HeaderText = "Unit Number"
        Me.colUnitNumber.Name = "colUnitNumber"
        '
        'colTransAccount
        '
        Me.colTransAccount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colTransAccount.HeaderText = "Transaction Account"
        Me.colTransAccount.MinimumWidth = 120
        Me.colTransAccount.Name = "colTransAccount"
        Me.colTransAccount.ReadOnly = True
        Me.colTransAccount.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colTransAccount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPostingCode
        '
        Me.colPostingCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingCode.DefaultCellStyle = DataGridViewCellStyle3
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.MinimumWidth = 110
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.ReadOnly = True
        Me.colPostingCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPostingCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colCostCenter
        '
        Me.colCostCenter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCostCenter.HeaderText = "Cost Center"
        Me.colCostCenter.MinimumWidth = 85
        Me.colCostCenter.Name = "colCostCenter"
        Me.colCostCenter.ReadOnly = True
        Me.colCostCenter.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCostCenter.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.MinimumWidth = 50
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        Me.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle5
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.MinimumWidth = 200
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colRefNumber
        '
        Me.colRefNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRefNumber.DefaultCellStyle = DataGridViewCellStyle6
        Me.colRefNumber.HeaderText = "Ref #"
        Me.colRefNumber.MinimumWidth = 50
        Me.colRefNumber.Name = "colRefNumber"
        Me.colRefNumber.ReadOnly = True
        Me.colRefNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.NullValue = Nothing
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle7
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.MinimumWidth = 50
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colACH
        '
        Me.colACH.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colACH.HeaderText = "ACH"
        Me.colACH.Name = "colACH"
        Me.colACH.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colACH.ToolTipText = "Check All"
        '
        'colAddToDeposit
        '
        Me.colAddToDeposit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAddToDeposit.HeaderText = "Add to Deposit Slip"
        Me.colAddToDeposit.Name = "colAddToDeposit"
        '
        'pbPrint
        '
        Me.pbPrint.BackColor = System.Drawing.Color.Transparent
        Me.pbPrint.Location = New System.Drawing.Point(127, 5)
        Me.pbPrint.Name = "pbPrint"
        Me.pbPrint.Size = New System.Drawing.Size(16, 16)
        Me.pbPrint.TabIndex = 69
        Me.pbPrint.TabStop = False
        '
        'pnlTotals
        '
        Me.pnlTotals.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTotals.BackColor = System.Drawing.Color.White
        Me.pnlTotals.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTotals.Location = New System.Drawing.Point(719, 527)
        Me.pnlTotals.Name = "pnlTotals"
        Me.pnlTotals.Size = New System.Drawing.Size(157, 40)
        Me.pnlTotals.TabIndex = 68
        '
        'chkShowGridlines
        '
        Me.chkShowGridlines.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowGridlines.AutoCheck = False
        Me.chkShowGridlines.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowGridlines.Location = New System.Drawing.Point(971, 5)
        Me.chkShowGridlines.Name = "chkShowGridlines"
        Me.chkShowGridlines.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowGridlines.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowGridlines.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowGridlines.Properties.AutoHeight = False
        Me.chkShowGridlines.Properties.Caption = "Show Gridlines"
        Me.chkShowGridlines.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowGridlines.Size = New System.Drawing.Size(104, 19)
        Me.chkShowGridlines.TabIndex = 68
        Me.chkShowGridlines.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowGridlines.UseVisualStyleBackColor = False
        '
        'pnlWait
        '
        Me.pnlWait.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlWait.BackColor = System.Drawing.SystemColors.Window
        Me.pnlWait.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlWait.Location = New System.Drawing.Point(12, 22)
        Me.pnlWait.Name = "pnlWait"
        Me.pnlWait.Size = New System.Drawing.Size(769, 434)
        Me.pnlWait.TabIndex = 71
        Me.pnlWait.Visible = False
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CreateOneTimeBillingRecordToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip2.Size = New System.Drawing.Size(241, 26)
        '
        'CreateOneTimeBillingRecordToolStripMenuItem
        '
        Me.CreateOneTimeBillingRecordToolStripMenuItem.Name = "CreateOneTimeBillingRecordToolStripMenuItem"
        Me.CreateOneTimeBillingRecordToolStripMenuItem.Size = New System.Drawing.Size(240, 22)
        Me.CreateOneTimeBillingRecordToolStripMenuItem.Text = "Create One-Time Billing Record"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.ImageOptions.Image = CType(resources.GetObject("btnPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.btnPrint.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPrint.Location = New System.Drawing.Point(356, 518)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(28, 28)
        Me.btnPrint.TabIndex = 73
        Me.btnPrint.ToolTip = "Print Preview Report"
        '
        'frmBillingPreviewDX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1060, 573)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.pnlTotals)
        Me.Controls.Add(Me.btnPost)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.IconOptions.Icon = CType(resources.GetObject("frmBillingPreviewDX.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmBillingPreviewDX"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Billing Preview"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.SplitContainerControl1.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.Panel1.ResumeLayout(False)
        CType(Me.SplitContainerControl1.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(False)
        CType(Me.pvFilters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pvFilters.ResumeLayout(False)
        Me.pgBillingRecords.ResumeLayout(False)
        Me.pgBillingRecords.PerformLayout()
        Me.pnlHOlder.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpBillingSources, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLimit.ResumeLayout(False)
        Me.pnlLimit.PerformLayout()
        CType(Me.NumericUpDown1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnReload, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pgImports.ResumeLayout(False)
        Me.pgImports.PerformLayout()
        CType(Me.clbImports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGridlines.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGridlines, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub 

End Class
