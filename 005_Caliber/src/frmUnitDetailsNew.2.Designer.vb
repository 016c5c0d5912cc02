Partial Class frmUnitDetailsNew
    Inherits DevExpress.XtraEditors.XtraUserControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUnitDetailsNew))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.TabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.tpAttributeData = New DevExpress.XtraTab.XtraTabPage()
        Me.RadSplitContainer1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.tvAttrib = New ControlsLib.DJTreeView()
        Me.TreeListColumn3 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.dgAttrib = New ControlsLib.DJDataGridView()
        Me.tpRentals = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.pnlRentalFees = New DevExpress.XtraEditors.PanelControl()
        Me.dgFees = New ControlsLib.DJDataGridView()
        Me.colFeeType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFeeDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New ControlsLib.DJToolStrip()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.tsbView = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtRentalOwnerMinimum = New ControlsLib.DecimalTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtMonthlyRent = New ControlsLib.DecimalTextBox()
        Me.txtRentalUnitIdentifier = New ControlsLib.DJTextBox()
        Me.lblRentalUnitIdentifier = New System.Windows.Forms.Label()
        Me.btnRentalPropertiesSave = New ControlsLib.DJButton()
        Me.tpNotes = New DevExpress.XtraTab.XtraTabPage()
        Me.uNotes = New Notes.ucNotes()
        Me.tpDocuments = New DevExpress.XtraTab.XtraTabPage()
        Me.uDocs = New CaliberDocuments.ucDocuments()
        Me.tpPictures = New DevExpress.XtraTab.XtraTabPage()
        Me.igMain = New Common_Objects.kwImageGallery()
        Me.tpParameters = New DevExpress.XtraTab.XtraTabPage()
        Me.Panel2 = New DevExpress.XtraEditors.PanelControl()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBillingValue = New ControlsLib.DJTextBox()
        Me.lblParamNote = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.dgParameters = New ControlsLib.DJDataGridView()
        Me.colParameter = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPercentage = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSave = New ControlsLib.DJButton()
        Me.txtSQFT = New ControlsLib.IntegerTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tpCustomFields = New DevExpress.XtraTab.XtraTabPage()
        Me.btnSaveCF = New ControlsLib.DJButton()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAuthor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.ofdPictures = New System.Windows.Forms.OpenFileDialog()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlCFBack = New Caliber.DoubleBufferedPanel()
        Me.pnlCFData = New Caliber.DoubleBufferedPanel()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.tpAttributeData.SuspendLayout()
        CType(Me.RadSplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadSplitContainer1.SuspendLayout()
        CType(Me.tvAttrib, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgAttrib, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpRentals.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pnlRentalFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRentalFees.SuspendLayout()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.txtRentalOwnerMinimum.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMonthlyRent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRentalUnitIdentifier.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRentalPropertiesSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpNotes.SuspendLayout()
        Me.tpDocuments.SuspendLayout()
        Me.tpPictures.SuspendLayout()
        Me.tpParameters.SuspendLayout()
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.txtBillingValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgParameters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSQFT.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCustomFields.SuspendLayout()
        CType(Me.btnSaveCF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlCFBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlCFData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.HeaderAutoFill = DevExpress.Utils.DefaultBoolean.[True]
        Me.TabControl1.HeaderLocation = DevExpress.XtraTab.TabHeaderLocation.Right
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedTabPage = Me.tpAttributeData
        Me.TabControl1.Size = New System.Drawing.Size(716, 511)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.tpAttributeData, Me.tpRentals, Me.tpNotes, Me.tpDocuments, Me.tpPictures, Me.tpParameters, Me.tpCustomFields})
        '
        'tpAttributeData
        '
        Me.tpAttributeData.Controls.Add(Me.RadSplitContainer1)
        Me.tpAttributeData.Name = "tpAttributeData"
        Me.tpAttributeData.Size = New System.Drawing.Size(710, 483)
        Me.tpAttributeData.Text = "Attribute Data"
        '
        'RadSplitContainer1
        '
        Me.RadSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadSplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.RadSplitContainer1.Name = "RadSplitContainer1"
        '
        'RadSplitContainer1.Panel1
        '
        Me.RadSplitContainer1.Panel1.Controls.Add(Me.tvAttrib)
        '
        'RadSplitContainer1.Panel2
        '
        Me.RadSplitContainer1.Panel2.Controls.Add(Me.dgAttrib)
        Me.RadSplitContainer1.Size = New System.Drawing.Size(710, 483)
        Me.RadSplitContainer1.SplitterPosition = 340
        Me.RadSplitContainer1.TabIndex = 0
        '
        'tvAttrib
        '
        Me.tvAttrib.AllowDragDrop = False
        Me.tvAttrib.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn3})
        Me.tvAttrib.Cursor = System.Windows.Forms.Cursors.Default
        Me.tvAttrib.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvAttrib.Location = New System.Drawing.Point(0, 0)
        Me.tvAttrib.Name = "tvAttrib"
        Me.tvAttrib.RowHeight = 22
        Me.tvAttrib.SelectedNode = Nothing
        Me.tvAttrib.SelectedNodes = Nothing
        Me.tvAttrib.Size = New System.Drawing.Size(340, 483)
        Me.tvAttrib.TabIndex = 0
        '
        'TreeListColumn3
        '
        Me.TreeListColumn3.Caption = " "
        Me.TreeListColumn3.FieldName = "TreeListColumn3"
        Me.TreeListColumn3.MinWidth = 34
        Me.TreeListColumn3.Name = "TreeListColumn3"
        Me.TreeListColumn3.Visible = True
        Me.TreeListColumn3.VisibleIndex = 0
        '
        'dgAttrib
        '
        Me.dgAttrib.AllowGridPopupMenu = True
        Me.dgAttrib.AllowUserToAddRows = False
        Me.dgAttrib.AllowUserToDeleteRows = True
        Me.dgAttrib.AllowUserToEditRows = False
        Me.dgAttrib.AllowUserToOrderColumns = False
        Me.dgAttrib.AllowUserToResizeColumns = False
        Me.dgAttrib.AllowUserToResizeRows = False
        Me.dgAttrib.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgAttrib.AutoSelectFirstRow = True
        Me.dgAttrib.AutoSizeColumnsMode = Nothing
        Me.dgAttrib.BackGroundColor = System.Drawing.Color.Empty
        Me.dgAttrib.CellBorderStyle = Nothing
        Me.dgAttrib.Cells = Nothing
        Me.dgAttrib.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgAttrib.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgAttrib.CurrentCell = Nothing
        Me.dgAttrib.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgAttrib.CustomDraw = False
        Me.dgAttrib.CustomSort = False
        Me.dgAttrib.DisableColumnChanging = False
        Me.dgAttrib.DisableReorder = False
        Me.dgAttrib.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAttrib.ExtraViewSettingsString = ""
        Me.dgAttrib.Location = New System.Drawing.Point(0, 0)
        Me.dgAttrib.MultiSelect = False
        Me.dgAttrib.Name = "dgAttrib"
        Me.dgAttrib.ReadOnly = False
        Me.dgAttrib.RowHeadersVisible = False
        Me.dgAttrib.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgAttrib.Rows = CType(resources.GetObject("dgAttrib.Rows"), System.Collections.ArrayList)
        Me.dgAttrib.RowsDefaultCellStyle = Nothing
        Me.dgAttrib.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgAttrib.SelectionMode = False
        Me.dgAttrib.ShowEditingIcon = False
        Me.dgAttrib.Size = New System.Drawing.Size(365, 483)
        Me.dgAttrib.TabIndex = 0
        Me.dgAttrib.ViewSettingsFolderName = "Caliber"
        '
        'tpRentals
        '
        Me.tpRentals.Controls.Add(Me.Panel1)
        Me.tpRentals.Name = "tpRentals"
        Me.tpRentals.Size = New System.Drawing.Size(710, 483)
        Me.tpRentals.Text = "Rental Details"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label10)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.pnlRentalFees)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.txtRentalOwnerMinimum)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtMonthlyRent)
        Me.Panel1.Controls.Add(Me.txtRentalUnitIdentifier)
        Me.Panel1.Controls.Add(Me.lblRentalUnitIdentifier)
        Me.Panel1.Controls.Add(Me.btnRentalPropertiesSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(710, 483)
        Me.Panel1.TabIndex = 104
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Location = New System.Drawing.Point(170, 207)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(369, 13)
        Me.Label10.TabIndex = 130
        Me.Label10.Text = "(These values are used to bill recurring monthly charges to a rental owner.)"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Location = New System.Drawing.Point(5, 206)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(157, 13)
        Me.Label11.TabIndex = 129
        Me.Label11.Text = "Rental Owner Unit Based Fees:"
        '
        'pnlRentalFees
        '
        Me.pnlRentalFees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Right Or System.Windows.Forms.AnchorStyles.Left)), System.Windows.Forms.AnchorStyles)
        Me.pnlRentalFees.Controls.Add(Me.dgFees)
        Me.pnlRentalFees.Controls.Add(Me.ToolStrip1)
        Me.pnlRentalFees.Controls.Add(Me.barDockControlLeft)
        Me.pnlRentalFees.Controls.Add(Me.barDockControlRight)
        Me.pnlRentalFees.Controls.Add(Me.barDockControlTop)
        Me.pnlRentalFees.Location = New System.Drawing.Point(8, 223)
        Me.pnlRentalFees.Name = "pnlRentalFees"
        Me.pnlRentalFees.Size = New System.Drawing.Size(691, 191)
        Me.pnlRentalFees.TabIndex = 128
        '
        'dgFees
        '
        Me.dgFees.AllowGridPopupMenu = True
        Me.dgFees.AllowUserToAddRows = False
        Me.dgFees.AllowUserToDeleteRows = False
        Me.dgFees.AllowUserToEditRows = False
        Me.dgFees.AllowUserToOrderColumns = False
        Me.dgFees.AllowUserToResizeColumns = False
        Me.dgFees.AllowUserToResizeRows = False
        Me.dgFees.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgFees.AutoSelectFirstRow = True
        Me.dgFees.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgFees.BackGroundColor = System.Drawing.Color.Empty
        Me.dgFees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgFees.Cells = Nothing
        Me.dgFees.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgFees.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgFees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFeeType, Me.colFeeDesc, Me.Column2})
        Me.dgFees.CurrentCell = Nothing
        Me.dgFees.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFees.CustomDraw = False
        Me.dgFees.CustomSort = False
        Me.dgFees.DisableColumnChanging = False
        Me.dgFees.DisableReorder = False
        Me.dgFees.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgFees.ExtraViewSettingsString = ""
        Me.dgFees.Location = New System.Drawing.Point(2, 2)
        Me.dgFees.MultiSelect = False
        Me.dgFees.Name = "dgFees"
        Me.dgFees.ReadOnly = False
        Me.dgFees.RowHeadersVisible = False
        Me.dgFees.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgFees.Rows = CType(resources.GetObject("dgFees.Rows"), System.Collections.ArrayList)
        Me.dgFees.RowsDefaultCellStyle = Nothing
        Me.dgFees.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgFees.SelectionMode = True
        Me.dgFees.ShowEditingIcon = False
        Me.dgFees.Size = New System.Drawing.Size(687, 155)
        Me.dgFees.TabIndex = 7
        Me.dgFees.ViewSettingsFolderName = "Caliber"
        '
        'colFeeType
        '
        Me.colFeeType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colFeeType.HeaderText = "System Fee Type"
        Me.colFeeType.Name = "colFeeType"
        Me.colFeeType.ReadOnly = True
        '
        'colFeeDesc
        '
        Me.colFeeDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colFeeDesc.HeaderText = "Fee"
        Me.colFeeDesc.MinimumWidth = 100
        Me.colFeeDesc.Name = "colFeeDesc"
        Me.colFeeDesc.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column2.HeaderText = ""
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Controls.Add(Me.BarDockControl5)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl6)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl1)
        Me.ToolStrip1.Controls.Add(Me.barDockControlBottom)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl2)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl3)
        Me.ToolStrip1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ToolStrip1.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ToolStrip1.Items.Add(Me.tsbView)
        Me.ToolStrip1.Items.Add(Me.ToolStripSeparator1)
        Me.ToolStrip1.Items.Add(Me.tsbNew)
        Me.ToolStrip1.Items.Add(Me.tsbEdit)
        Me.ToolStrip1.Items.Add(Me.tsbDelete)
        Me.ToolStrip1.Location = New System.Drawing.Point(2, 157)
        Me.ToolStrip1.MinimumSize = New System.Drawing.Size(0, 32)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(687, 32)
        Me.ToolStrip1.TabIndex = 8
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl5.Manager = Nothing
        Me.BarDockControl5.Size = New System.Drawing.Size(687, 0)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl6.Manager = Nothing
        Me.BarDockControl6.Size = New System.Drawing.Size(687, 0)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl1.Manager = Nothing
        Me.BarDockControl1.Size = New System.Drawing.Size(687, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(687, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl2.Manager = Nothing
        Me.BarDockControl2.Size = New System.Drawing.Size(687, 0)
        '
        'tsbView
        '
        Me.tsbView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbView.Enabled = False
        Me.tsbView.Image = CType(resources.GetObject("tsbView.Image"), System.Drawing.Image)
        Me.tsbView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbView.Name = "tsbView"
        Me.tsbView.Size = New System.Drawing.Size(23, 22)
        Me.tsbView.Text = "View Fee (read-only)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbNew
        '
        Me.tsbNew.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbNew.Image = CType(resources.GetObject("tsbNew.Image"), System.Drawing.Image)
        Me.tsbNew.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbNew.Name = "tsbNew"
        Me.tsbNew.Size = New System.Drawing.Size(23, 22)
        Me.tsbNew.Text = "Add New Fee"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit Fee"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete Fee"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(2, 2)
        Me.barDockControlTop.Size = New System.Drawing.Size(687, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl3.Size = New System.Drawing.Size(687, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(2, 2)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 187)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(689, 2)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 187)
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(8, 177)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(437, 13)
        Me.Label7.TabIndex = 127
        Me.Label7.Text = "(This value is used to determine the minimum Rental Owner account balance for thi" & _
            "s unit.)"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(5, 140)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(219, 13)
        Me.Label8.TabIndex = 126
        Me.Label8.Text = "Rental Owner Minimum Balance for this Unit:"
        '
        'txtRentalOwnerMinimum
        '
        Me.txtRentalOwnerMinimum.AcceptsReturn = False
        Me.txtRentalOwnerMinimum.AllowNegative = False
        Me.txtRentalOwnerMinimum.AutoCompleteCustomSource = Nothing
        Me.txtRentalOwnerMinimum.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRentalOwnerMinimum.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRentalOwnerMinimum.Location = New System.Drawing.Point(8, 156)
        Me.txtRentalOwnerMinimum.MaximumDecimalPlaces = 2
        Me.txtRentalOwnerMinimum.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRentalOwnerMinimum.Name = "txtRentalOwnerMinimum"
        Me.txtRentalOwnerMinimum.PasswordChar = ""
        Me.txtRentalOwnerMinimum.ShortCutsEnabled = False
        Me.txtRentalOwnerMinimum.Size = New System.Drawing.Size(103, 20)
        Me.txtRentalOwnerMinimum.TabIndex = 125
        Me.txtRentalOwnerMinimum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(143, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(115, 13)
        Me.Label6.TabIndex = 124
        Me.Label6.Text = "20 character maximum"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(8, 113)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(333, 13)
        Me.Label5.TabIndex = 123
        Me.Label5.Text = "(This value is used to bill recurring monthly charges to a rental unit.)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(8, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(383, 13)
        Me.Label3.TabIndex = 122
        Me.Label3.Text = "(This value is used to identify this specific unit in various places in the syste" & _
            "m.)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(5, 76)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 121
        Me.Label4.Text = "Monthly Rent Amount: "
        '
        'txtMonthlyRent
        '
        Me.txtMonthlyRent.AcceptsReturn = False
        Me.txtMonthlyRent.AllowNegative = False
        Me.txtMonthlyRent.AutoCompleteCustomSource = Nothing
        Me.txtMonthlyRent.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMonthlyRent.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMonthlyRent.Location = New System.Drawing.Point(8, 92)
        Me.txtMonthlyRent.MaximumDecimalPlaces = 2
        Me.txtMonthlyRent.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMonthlyRent.Name = "txtMonthlyRent"
        Me.txtMonthlyRent.PasswordChar = ""
        Me.txtMonthlyRent.ShortCutsEnabled = False
        Me.txtMonthlyRent.Size = New System.Drawing.Size(103, 20)
        Me.txtMonthlyRent.TabIndex = 120
        Me.txtMonthlyRent.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRentalUnitIdentifier
        '
        Me.txtRentalUnitIdentifier.AcceptsReturn = False
        Me.txtRentalUnitIdentifier.AutoCompleteCustomSource = Nothing
        Me.txtRentalUnitIdentifier.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtRentalUnitIdentifier.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtRentalUnitIdentifier.Location = New System.Drawing.Point(8, 25)
        Me.txtRentalUnitIdentifier.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtRentalUnitIdentifier.Name = "txtRentalUnitIdentifier"
        Me.txtRentalUnitIdentifier.PasswordChar = ""
        Me.txtRentalUnitIdentifier.ShortCutsEnabled = False
        Me.txtRentalUnitIdentifier.Size = New System.Drawing.Size(129, 20)
        Me.txtRentalUnitIdentifier.TabIndex = 118
        Me.txtRentalUnitIdentifier.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblRentalUnitIdentifier
        '
        Me.lblRentalUnitIdentifier.AutoSize = True
        Me.lblRentalUnitIdentifier.BackColor = System.Drawing.Color.Transparent
        Me.lblRentalUnitIdentifier.Location = New System.Drawing.Point(5, 9)
        Me.lblRentalUnitIdentifier.Name = "lblRentalUnitIdentifier"
        Me.lblRentalUnitIdentifier.Size = New System.Drawing.Size(111, 13)
        Me.lblRentalUnitIdentifier.TabIndex = 119
        Me.lblRentalUnitIdentifier.Text = "Rental Unit Identifier:"
        '
        'btnRentalPropertiesSave
        '
        Me.btnRentalPropertiesSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRentalPropertiesSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRentalPropertiesSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRentalPropertiesSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRentalPropertiesSave.ImageKey = ""
        Me.btnRentalPropertiesSave.ImageOptions.ImageIndex = 0
        Me.btnRentalPropertiesSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnRentalPropertiesSave.ImageOptions.ImageUri.Uri = "Save;Size16x16"
        Me.btnRentalPropertiesSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRentalPropertiesSave.Location = New System.Drawing.Point(623, 449)
        Me.btnRentalPropertiesSave.Name = "btnRentalPropertiesSave"
        Me.btnRentalPropertiesSave.Size = New System.Drawing.Size(74, 26)
        Me.btnRentalPropertiesSave.TabIndex = 8
        Me.btnRentalPropertiesSave.Text = " Save"
        Me.btnRentalPropertiesSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRentalPropertiesSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRentalPropertiesSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRentalPropertiesSave.UseVisualStyleBackColor = False
        '
        'tpNotes
        '
        Me.tpNotes.Controls.Add(Me.uNotes)
        Me.tpNotes.Name = "tpNotes"
        Me.tpNotes.Size = New System.Drawing.Size(710, 483)
        Me.tpNotes.Text = "Notes"
        '
        'uNotes
        '
        Me.uNotes.AutoSave = True
        Me.uNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uNotes.Location = New System.Drawing.Point(0, 0)
        Me.uNotes.Name = "uNotes"
        Me.uNotes.Size = New System.Drawing.Size(710, 483)
        Me.uNotes.TabIndex = 3
        '
        'tpDocuments
        '
        Me.tpDocuments.Controls.Add(Me.uDocs)
        Me.tpDocuments.Name = "tpDocuments"
        Me.tpDocuments.Size = New System.Drawing.Size(710, 483)
        Me.tpDocuments.Text = "Documents"
        '
        'uDocs
        '
        Me.uDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.uDocs.Location = New System.Drawing.Point(0, 0)
        Me.uDocs.Name = "uDocs"
        Me.uDocs.Size = New System.Drawing.Size(710, 483)
        Me.uDocs.TabIndex = 0
        Me.uDocs.ToolbarLocation = CaliberDocuments.ucDocuments.Locations.Top
        '
        'tpPictures
        '
        Me.tpPictures.AutoScroll = True
        Me.tpPictures.Controls.Add(Me.igMain)
        Me.tpPictures.Name = "tpPictures"
        Me.tpPictures.Size = New System.Drawing.Size(710, 483)
        Me.tpPictures.Text = "Pictures"
        '
        'igMain
        '
        Me.igMain.CanEditDeletePic = True
        Me.igMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.igMain.Location = New System.Drawing.Point(0, 0)
        Me.igMain.Name = "igMain"
        Me.igMain.Pictures = CType(resources.GetObject("igMain.Pictures"), System.Collections.ArrayList)
        Me.igMain.Size = New System.Drawing.Size(710, 198)
        Me.igMain.TabIndex = 5
        '
        'tpParameters
        '
        Me.tpParameters.AutoScroll = True
        Me.tpParameters.Controls.Add(Me.Panel2)
        Me.tpParameters.Name = "tpParameters"
        Me.tpParameters.Size = New System.Drawing.Size(710, 483)
        Me.tpParameters.Text = "Parameters"
        '
        'Panel2
        '
        Me.Panel2.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Appearance.Options.UseBackColor = True
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.txtBillingValue)
        Me.Panel2.Controls.Add(Me.lblParamNote)
        Me.Panel2.Controls.Add(Me.Label9)
        Me.Panel2.Controls.Add(Me.dgParameters)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.txtSQFT)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(710, 483)
        Me.Panel2.TabIndex = 103
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 13)
        Me.Label1.TabIndex = 103
        Me.Label1.Text = "Billing Value:"
        '
        'txtBillingValue
        '
        Me.txtBillingValue.AcceptsReturn = False
        Me.txtBillingValue.AutoCompleteCustomSource = Nothing
        Me.txtBillingValue.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtBillingValue.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtBillingValue.Location = New System.Drawing.Point(104, 40)
        Me.txtBillingValue.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtBillingValue.Name = "txtBillingValue"
        Me.txtBillingValue.PasswordChar = ""
        Me.txtBillingValue.ShortCutsEnabled = False
        Me.txtBillingValue.Size = New System.Drawing.Size(71, 20)
        Me.txtBillingValue.TabIndex = 102
        Me.txtBillingValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblParamNote
        '
        Me.lblParamNote.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblParamNote.Location = New System.Drawing.Point(8, 429)
        Me.lblParamNote.Name = "lblParamNote"
        Me.lblParamNote.Size = New System.Drawing.Size(547, 46)
        Me.lblParamNote.TabIndex = 101
        Me.lblParamNote.Text = "*Percent value should be expressed as a full percentage value, e.g. (90 = 90 perc" & _
            "ent) or (.9 = .9 percent)"
        Me.lblParamNote.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(8, 14)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 13)
        Me.Label9.TabIndex = 96
        Me.Label9.Text = "Square Footage:"
        '
        'dgParameters
        '
        Me.dgParameters.AllowGridPopupMenu = True
        Me.dgParameters.AllowUserToAddRows = False
        Me.dgParameters.AllowUserToDeleteRows = False
        Me.dgParameters.AllowUserToEditRows = True
        Me.dgParameters.AllowUserToOrderColumns = False
        Me.dgParameters.AllowUserToResizeColumns = False
        Me.dgParameters.AllowUserToResizeRows = False
        Me.dgParameters.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgParameters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgParameters.AutoSelectFirstRow = True
        Me.dgParameters.AutoSizeColumnsMode = Nothing
        Me.dgParameters.BackGroundColor = System.Drawing.Color.Empty
        Me.dgParameters.CellBorderStyle = Nothing
        Me.dgParameters.Cells = Nothing
        Me.dgParameters.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgParameters.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgParameters.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colParameter, Me.colPercentage, Me.colTotal})
        Me.dgParameters.CurrentCell = Nothing
        Me.dgParameters.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgParameters.CustomDraw = False
        Me.dgParameters.CustomSort = False
        Me.dgParameters.DisableColumnChanging = False
        Me.dgParameters.DisableReorder = False
        Me.dgParameters.ExtraViewSettingsString = ""
        Me.dgParameters.Location = New System.Drawing.Point(11, 95)
        Me.dgParameters.MultiSelect = False
        Me.dgParameters.Name = "dgParameters"
        Me.dgParameters.ReadOnly = False
        Me.dgParameters.RowHeadersVisible = False
        Me.dgParameters.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgParameters.Rows = CType(resources.GetObject("dgParameters.Rows"), System.Collections.ArrayList)
        Me.dgParameters.RowsDefaultCellStyle = Nothing
        Me.dgParameters.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgParameters.SelectionMode = False
        Me.dgParameters.ShowEditingIcon = False
        Me.dgParameters.Size = New System.Drawing.Size(686, 325)
        Me.dgParameters.TabIndex = 7
        Me.dgParameters.ViewSettingsFolderName = "Caliber"
        '
        'colParameter
        '
        Me.colParameter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colParameter.HeaderText = "Parameter"
        Me.colParameter.Name = "colParameter"
        Me.colParameter.ReadOnly = True
        Me.colParameter.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPercentage
        '
        Me.colPercentage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colPercentage.DefaultCellStyle = DataGridViewCellStyle1
        Me.colPercentage.HeaderText = "Percentage"
        Me.colPercentage.Name = "colPercentage"
        Me.colPercentage.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colTotal
        '
        Me.colTotal.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colTotal.DefaultCellStyle = DataGridViewCellStyle2
        Me.colTotal.HeaderText = "Total"
        Me.colTotal.Name = "colTotal"
        Me.colTotal.ReadOnly = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16"
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(623, 449)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 26)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'txtSQFT
        '
        Me.txtSQFT.AcceptsReturn = False
        Me.txtSQFT.AutoCompleteCustomSource = Nothing
        Me.txtSQFT.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSQFT.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSQFT.Location = New System.Drawing.Point(104, 11)
        Me.txtSQFT.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSQFT.Name = "txtSQFT"
        Me.txtSQFT.PasswordChar = ""
        Me.txtSQFT.ShortCutsEnabled = False
        Me.txtSQFT.Size = New System.Drawing.Size(71, 20)
        Me.txtSQFT.TabIndex = 6
        Me.txtSQFT.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 77)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(175, 13)
        Me.Label2.TabIndex = 99
        Me.Label2.Text = "Unit Billing Parameter Percentages:"
        '
        'tpCustomFields
        '
        Me.tpCustomFields.AutoScroll = True
        Me.tpCustomFields.Controls.Add(Me.btnSaveCF)
        Me.tpCustomFields.Name = "tpCustomFields"
        Me.tpCustomFields.Size = New System.Drawing.Size(710, 483)
        Me.tpCustomFields.Text = "Custom Fields"
        '
        'btnSaveCF
        '
        Me.btnSaveCF.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveCF.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveCF.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveCF.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveCF.ImageKey = "Save.bmp"
        Me.btnSaveCF.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveCF.ImageOptions.ImageUri.Uri = "Save;Size16x16"
        Me.btnSaveCF.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSaveCF.Location = New System.Drawing.Point(623, 449)
        Me.btnSaveCF.Name = "btnSaveCF"
        Me.btnSaveCF.Size = New System.Drawing.Size(74, 26)
        Me.btnSaveCF.TabIndex = 9
        Me.btnSaveCF.Text = " Save"
        Me.btnSaveCF.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveCF.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveCF.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveCF.UseVisualStyleBackColor = False
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        '
        'colNote
        '
        Me.colNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colNote.HeaderText = "Note"
        Me.colNote.Name = "colNote"
        Me.colNote.ReadOnly = True
        '
        'colAuthor
        '
        Me.colAuthor.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAuthor.HeaderText = "Author"
        Me.colAuthor.Name = "colAuthor"
        Me.colAuthor.ReadOnly = True
        '
        'colCategory
        '
        Me.colCategory.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        '
        'ofd1
        '
        Me.ofd1.FileName = "OpenFileDialog1"
        '
        'ofdPictures
        '
        Me.ofdPictures.Filter = "Picture files (.bmp, .gif, .jpg)|*.bmp;*.gif;*.jpg"
        Me.ofdPictures.Multiselect = True
        Me.ofdPictures.Title = "Select Picture Files"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Date"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn2.HeaderText = "Note"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Author"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.HeaderText = "Category"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "Parameter"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn6.HeaderText = "Percentage"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn7.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'pnlCFBack
        '
        Me.pnlCFBack.Location = New System.Drawing.Point(0, 0)
        Me.pnlCFBack.Name = "pnlCFBack"
        Me.pnlCFBack.Size = New System.Drawing.Size(200, 100)
        Me.pnlCFBack.TabIndex = 0
        '
        'pnlCFData
        '
        Me.pnlCFData.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlCFData.Appearance.Options.UseBackColor = True
        Me.pnlCFData.Location = New System.Drawing.Point(0, 0)
        Me.pnlCFData.Name = "pnlCFData"
        Me.pnlCFData.Size = New System.Drawing.Size(200, 100)
        Me.pnlCFData.TabIndex = 0
        '
        'frmUnitDetailsNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.TabControl1)
        Me.DoubleBuffered = True
        Me.Name = "frmUnitDetailsNew"
        Me.Size = New System.Drawing.Size(716, 511)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.tpAttributeData.ResumeLayout(False)
        CType(Me.RadSplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadSplitContainer1.ResumeLayout(False)
        CType(Me.tvAttrib, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgAttrib, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpRentals.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.pnlRentalFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRentalFees.ResumeLayout(False)
        Me.pnlRentalFees.PerformLayout()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.txtRentalOwnerMinimum.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMonthlyRent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRentalUnitIdentifier.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRentalPropertiesSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpNotes.ResumeLayout(False)
        Me.tpDocuments.ResumeLayout(False)
        Me.tpPictures.ResumeLayout(False)
        Me.tpParameters.ResumeLayout(False)
        CType(Me.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.txtBillingValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgParameters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSQFT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCustomFields.ResumeLayout(False)
        CType(Me.btnSaveCF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlCFBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlCFData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
