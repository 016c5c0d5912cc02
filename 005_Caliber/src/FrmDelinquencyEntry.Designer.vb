Partial Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDelinquencyEntry))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveCheckedItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveAllItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pbSort = New System.Windows.Forms.PictureBox()
        Me.chkAutoApply = New ControlsLib.TGCheckBox()
        Me.chkShowGridlines = New ControlsLib.TGCheckBox()
        Me.pbConfigure = New System.Windows.Forms.PictureBox()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPost = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.dgMain = New Common_Objects.kwDataGridView()
        Me.colSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClientName = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colClientCode = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colAccount = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colOwner = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colTransAccount = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colDelinquencyDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDelProcess = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colStage = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colManual = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colTransactions = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.pbSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApply, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApply.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGridlines, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowGridlines.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.ImageList1.Images.SetKeyName(6, "link")
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.pnlMain)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1249, 638)
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1249, 638)
        Me.ToolStripContainer1.TabIndex = 67
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.dgMain)
        Me.pnlMain.Controls.Add(Me.pbSort)
        Me.pnlMain.Controls.Add(Me.chkAutoApply)
        Me.pnlMain.Controls.Add(Me.chkShowGridlines)
        Me.pnlMain.Controls.Add(Me.pbConfigure)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(1249, 638)
        Me.pnlMain.TabIndex = 67
        '
        'pbSort
        '
        Me.pbSort.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.pbSort.BackColor = System.Drawing.Color.Transparent
        Me.pbSort.Location = New System.Drawing.Point(1080, 5)
        Me.pbSort.Name = "pbSort"
        Me.pbSort.Size = New System.Drawing.Size(16, 16)
        Me.pbSort.TabIndex = 70
        Me.pbSort.TabStop = False
        '
        'chkAutoApply
        '
        Me.chkAutoApply.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.chkAutoApply.AutoCheck = False
        Me.chkAutoApply.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApply.Location = New System.Drawing.Point(12, 642)
        Me.chkAutoApply.Name = "chkAutoApply"
        Me.chkAutoApply.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoApply.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoApply.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoApply.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoApply.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAutoApply.Properties.AutoHeight = False
        Me.chkAutoApply.Properties.Caption = "Run Payment Applications After Posting Payments"
        Me.chkAutoApply.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoApply.Size = New System.Drawing.Size(281, 17)
        Me.chkAutoApply.TabIndex = 68
        Me.chkAutoApply.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApply.UseVisualStyleBackColor = False
        '
        'chkShowGridlines
        '
        Me.chkShowGridlines.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.chkShowGridlines.AutoCheck = False
        Me.chkShowGridlines.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowGridlines.Location = New System.Drawing.Point(1133, 5)
        Me.chkShowGridlines.Name = "chkShowGridlines"
        Me.chkShowGridlines.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowGridlines.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowGridlines.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowGridlines.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowGridlines.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkShowGridlines.Properties.AutoHeight = False
        Me.chkShowGridlines.Properties.Caption = "Show Gridlines"
        Me.chkShowGridlines.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowGridlines.Size = New System.Drawing.Size(104, 17)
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
        'btnPost
        '
        Me.btnPost.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.ImageKey = ""
        Me.btnPost.ImageOptions.ImageIndex = 3
        Me.btnPost.ImageOptions.ImageList = Me.ImageList1
        Me.btnPost.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPost.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnPost.Location = New System.Drawing.Point(1080, 644)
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
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(1160, 644)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'dgMain
        '
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.MintCream
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMain.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.FromArgb(202, 203, 211)
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(32, 31, 53)
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelected, Me.colClientName, Me.colClientCode, Me.colAccount, Me.colOwner, Me.colAddress, Me.colTransAccount, Me.colDelinquencyDate, Me.colDelProcess, Me.colStage, Me.colManual, Me.colTransactions})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(32, 31, 53)
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(226, 234, 253)
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.FromArgb(32, 31, 53)
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.EnableHeadersVisualStyles = False
        Me.dgMain.GridColor = System.Drawing.Color.FromArgb(217, 218, 224)
        Me.dgMain.Location = New System.Drawing.Point(12, 22)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMain.Size = New System.Drawing.Size(1225, 608)
        Me.dgMain.TabIndex = 4
        '
        'colSelected
        '
        Me.colSelected.HeaderText = ""
        Me.colSelected.Name = "colSelected"
        Me.colSelected.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSelected.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colSelected.Width = 24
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
        'colTransAccount
        '
        Me.colTransAccount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colTransAccount.HeaderText = "Transaction Account"
        Me.colTransAccount.MinimumWidth = 120
        Me.colTransAccount.Name = "colTransAccount"
        Me.colTransAccount.Width = 120
        '
        'colDelinquencyDate
        '
        Me.colDelinquencyDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colDelinquencyDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDelinquencyDate.HeaderText = "Delinquency Date"
        Me.colDelinquencyDate.MinimumWidth = 50
        Me.colDelinquencyDate.Name = "colDelinquencyDate"
        Me.colDelinquencyDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDelinquencyDate.Width = 96
        '
        'colDelProcess
        '
        Me.colDelProcess.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDelProcess.HeaderText = "Process"
        Me.colDelProcess.MinimumWidth = 120
        Me.colDelProcess.Name = "colDelProcess"
        Me.colDelProcess.Width = 120
        '
        'colStage
        '
        Me.colStage.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStage.HeaderText = "Stage"
        Me.colStage.MinimumWidth = 120
        Me.colStage.Name = "colStage"
        Me.colStage.Width = 120
        '
        'colManual
        '
        Me.colManual.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colManual.HeaderText = "Manual"
        Me.colManual.Name = "colManual"
        Me.colManual.ReadOnly = True
        Me.colManual.Width = 46
        '
        'colTransactions
        '
        Me.colTransactions.HeaderText = "Transactions"
        Me.colTransactions.Name = "colTransactions"
        '
        'FrmDelinquencyEntry
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1246, 677)
        Me.Controls.Add(Me.btnPost)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(613, 292)
        Me.Name = "FrmDelinquencyEntry"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delinquency Entry"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.pbSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApply.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApply, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGridlines.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowGridlines, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbConfigure, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents dgMain As Common_Objects.kwDataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents btnPost As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pbConfigure As PictureBox
    Friend WithEvents ToolStripContainer1 As ToolStripContainer
    Friend WithEvents pnlMain As Panel
    Friend WithEvents chkShowGridlines As ControlsLib.TGCheckBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents RemoveCheckedItemsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents RemoveAllItemsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents pbSort As PictureBox
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents chkAutoApply As ControlsLib.TGCheckBox
    Friend WithEvents colSelected As DataGridViewCheckBoxColumn
    Friend WithEvents colClientName As DataGridViewComboBoxColumn
    Friend WithEvents colClientCode As DataGridViewComboBoxColumn
    Friend WithEvents colAccount As DataGridViewComboBoxColumn
    Friend WithEvents colOwner As DataGridViewComboBoxColumn
    Friend WithEvents colAddress As DataGridViewComboBoxColumn
    Friend WithEvents colTransAccount As DataGridViewComboBoxColumn
    Friend WithEvents colDelinquencyDate As DataGridViewTextBoxColumn
    Friend WithEvents colDelProcess As DataGridViewComboBoxColumn
    Friend WithEvents colStage As DataGridViewComboBoxColumn
    Friend WithEvents colManual As DataGridViewCheckBoxColumn
    Friend WithEvents colTransactions As DataGridViewImageColumn
End Class
