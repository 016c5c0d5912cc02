Partial Class frmBillingEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBillingEntry))
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle53 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveCheckedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAllItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pbSort = New System.Windows.Forms.PictureBox()
        Me.chkAutoApply = New ControlsLib.TGCheckBox()
        Me.pbPrint = New System.Windows.Forms.PictureBox()
        Me.pnlTotals = New System.Windows.Forms.Panel()
        Me.chkShowGridlines = New ControlsLib.TGCheckBox()
        Me.pbConfigure = New System.Windows.Forms.PictureBox()
        Me.dgMain = New Common_Objects.kwDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClientName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colClientCode = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colGroup = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colGroupCode = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colAccount = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colOwner = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colUnitNumber = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colTransAccount = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colCostCenter = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRefNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colACH = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colAddToDeposit = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.btnPost = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.pbSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApply.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGridlines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGridlines.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(92, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Pending Charges:"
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
        Me.ImageList1.Images.SetKeyName(5, "SortUp.bmp")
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
        Me.ToolStripContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.pnlMain)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1881, 509)
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1881, 534)
        Me.ToolStripContainer1.TabIndex = 67
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pbSort)
        Me.pnlMain.Controls.Add(Me.chkAutoApply)
        Me.pnlMain.Controls.Add(Me.pbPrint)
        Me.pnlMain.Controls.Add(Me.pnlTotals)
        Me.pnlMain.Controls.Add(Me.chkShowGridlines)
        Me.pnlMain.Controls.Add(Me.pbConfigure)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Controls.Add(Me.dgMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1881, 509)
        Me.pnlMain.TabIndex = 67
        '
        'pbSort
        '
        Me.pbSort.BackColor = System.Drawing.Color.Transparent
        Me.pbSort.Location = New System.Drawing.Point(626, 5)
        Me.pbSort.Name = "pbSort"
        Me.pbSort.Size = New System.Drawing.Size(16, 16)
        Me.pbSort.TabIndex = 70
        Me.pbSort.TabStop = False
        '
        'chkAutoApply
        '
        Me.chkAutoApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoApply.AutoCheck = False
        Me.chkAutoApply.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApply.Location = New System.Drawing.Point(12, 488)
        Me.chkAutoApply.Name = "chkAutoApply"
        Me.chkAutoApply.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoApply.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoApply.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoApply.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoApply.Properties.Caption = "Run Payment Applications After Posting Payments"
        Me.chkAutoApply.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoApply.Size = New System.Drawing.Size(281, 19)
        Me.chkAutoApply.TabIndex = 68
        Me.chkAutoApply.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApply.UseVisualStyleBackColor = False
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
        Me.pnlTotals.BackColor = System.Drawing.Color.Transparent
        Me.pnlTotals.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTotals.Location = New System.Drawing.Point(1712, 482)
        Me.pnlTotals.Name = "pnlTotals"
        Me.pnlTotals.Size = New System.Drawing.Size(157, 24)
        Me.pnlTotals.TabIndex = 68
        '
        'chkShowGridlines
        '
        Me.chkShowGridlines.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkShowGridlines.AutoCheck = False
        Me.chkShowGridlines.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowGridlines.Location = New System.Drawing.Point(1765, 5)
        Me.chkShowGridlines.Name = "chkShowGridlines"
        Me.chkShowGridlines.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowGridlines.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowGridlines.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowGridlines.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowGridlines.Properties.Caption = "Show Gridlines"
        Me.chkShowGridlines.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowGridlines.Size = New System.Drawing.Size(104, 19)
        Me.chkShowGridlines.TabIndex = 68
        Me.chkShowGridlines.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowGridlines.UseVisualStyleBackColor = False
        '
        'pbConfigure
        '
        Me.pbConfigure.Location = New System.Drawing.Point(105, 5)
        Me.pbConfigure.Name = "pbConfigure"
        Me.pbConfigure.Size = New System.Drawing.Size(16, 16)
        Me.pbConfigure.TabIndex = 66
        Me.pbConfigure.TabStop = False
        '
        'dgMain
        '
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle46.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle46.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle46
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle47.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle47.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle47.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle47.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle47
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colClientName, Me.colClientCode, Me.colGroup, Me.colGroupCode, Me.colAccount, Me.colOwner, Me.colAddress, Me.colUnitNumber, Me.colTransAccount, Me.colPostingCode, Me.colCostCenter, Me.colPostingDate, Me.colDescription, Me.colRefNumber, Me.colAmount, Me.colACH, Me.colAddToDeposit})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle48.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle48.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle48.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle48.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle48.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle48.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle48
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMain.Location = New System.Drawing.Point(12, 22)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMain.Size = New System.Drawing.Size(1857, 454)
        Me.dgMain.TabIndex = 4
        '
        'colCheck
        '
        Me.colCheck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colCheck.HeaderText = ""
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colCheck.Width = 23
        '
        'colClientName
        '
        Me.colClientName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colClientName.HeaderText = "Client Name"
        Me.colClientName.MinimumWidth = 150
        Me.colClientName.Name = "colClientName"
        Me.colClientName.Width = 150
        '
        'colClientCode
        '
        Me.colClientCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClientCode.HeaderText = "Client Code"
        Me.colClientCode.Name = "colClientCode"
        Me.colClientCode.Width = 67
        '
        'colGroup
        '
        Me.colGroup.HeaderText = "Group Name"
        Me.colGroup.Name = "colGroup"
        '
        'colGroupCode
        '
        Me.colGroupCode.HeaderText = "Group Code"
        Me.colGroupCode.Name = "colGroupCode"
        '
        'colAccount
        '
        Me.colAccount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAccount.HeaderText = "Account #"
        Me.colAccount.MinimumWidth = 110
        Me.colAccount.Name = "colAccount"
        Me.colAccount.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAccount.Width = 110
        '
        'colOwner
        '
        Me.colOwner.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOwner.HeaderText = "Owner Name"
        Me.colOwner.MinimumWidth = 150
        Me.colOwner.Name = "colOwner"
        Me.colOwner.Width = 150
        '
        'colAddress
        '
        Me.colAddress.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAddress.HeaderText = "Address"
        Me.colAddress.MinimumWidth = 150
        Me.colAddress.Name = "colAddress"
        Me.colAddress.Width = 150
        '
        'colUnitNumber
        '
        Me.colUnitNumber.HeaderText = "Unit Number"
        Me.colUnitNumber.Name = "colUnitNumber"
        Me.colUnitNumber.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colUnitNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colTransAccount
        '
        Me.colTransAccount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colTransAccount.HeaderText = "Transaction Account"
        Me.colTransAccount.MinimumWidth = 120
        Me.colTransAccount.Name = "colTransAccount"
        Me.colTransAccount.Width = 120
        '
        'colPostingCode
        '
        Me.colPostingCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle49.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingCode.DefaultCellStyle = DataGridViewCellStyle49
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.MinimumWidth = 110
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPostingCode.Width = 110
        '
        'colCostCenter
        '
        Me.colCostCenter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCostCenter.HeaderText = "Cost Center"
        Me.colCostCenter.MinimumWidth = 85
        Me.colCostCenter.Name = "colCostCenter"
        Me.colCostCenter.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCostCenter.Width = 85
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle50.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle50
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.MinimumWidth = 50
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPostingDate.Width = 73
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle51.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDescription.DefaultCellStyle = DataGridViewCellStyle51
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.MinimumWidth = 200
        Me.colDescription.Name = "colDescription"
        Me.colDescription.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colRefNumber
        '
        Me.colRefNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle52.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colRefNumber.DefaultCellStyle = DataGridViewCellStyle52
        Me.colRefNumber.HeaderText = "Ref #"
        Me.colRefNumber.MinimumWidth = 50
        Me.colRefNumber.Name = "colRefNumber"
        Me.colRefNumber.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colRefNumber.Width = 50
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle53.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle53.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle53
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.MinimumWidth = 50
        Me.colAmount.Name = "colAmount"
        Me.colAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colAmount.Width = 50
        '
        'colACH
        '
        Me.colACH.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colACH.HeaderText = "ACH"
        Me.colACH.Name = "colACH"
        Me.colACH.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colACH.ToolTipText = "Check All"
        Me.colACH.Width = 33
        '
        'colAddToDeposit
        '
        Me.colAddToDeposit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAddToDeposit.HeaderText = "Add to Deposit Slip"
        Me.colAddToDeposit.Name = "colAddToDeposit"
        Me.colAddToDeposit.Width = 102
        '
        'btnPost
        '
        Me.btnPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.ImageKey = ""
        Me.btnPost.ImageOptions.ImageIndex = 3
        Me.btnPost.ImageOptions.ImageList = Me.ImageList1
        Me.btnPost.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPost.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnPost.Location = New System.Drawing.Point(1714, 540)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(74, 27)
        Me.btnPost.TabIndex = 12
        Me.btnPost.Text = " Post"
        Me.btnPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPost.UseVisualStyleBackColor = False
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
        Me.btnCancel.Location = New System.Drawing.Point(1794, 540)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'frmBillingEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1880, 573)
        Me.Controls.Add(Me.btnPost)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBillingEntry"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Billing Entry"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.pbSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApply.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGridlines.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGridlines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
