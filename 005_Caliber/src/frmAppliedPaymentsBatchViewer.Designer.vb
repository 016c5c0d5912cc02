<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAppliedPaymentsBatchViewer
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppliedPaymentsBatchViewer))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lblText = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPostingDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitAccountNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOwner = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenTransactionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReverseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar4 = New DevExpress.XtraBars.Bar()
        Me.bbsbMain = New DevExpress.XtraBars.BarStaticItem()
        Me.bbsbCount = New DevExpress.XtraBars.BarStaticItem()
        Me.bbsbAmount = New DevExpress.XtraBars.BarStaticItem()
        Me.Bar5 = New DevExpress.XtraBars.Bar()
        Me.bbCheckAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbUncheckAll = New DevExpress.XtraBars.BarButtonItem()
        Me.bbReverseChecked = New DevExpress.XtraBars.BarButtonItem()
        Me.bbViewBatchReport = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStripContainer1
        '
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.pnlMain)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(792, 517)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 31)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.Size = New System.Drawing.Size(792, 517)
        Me.ToolStripContainer1.TabIndex = 0
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        Me.ToolStripContainer1.TopToolStripPanelVisible = False
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.lblText)
        Me.pnlMain.Controls.Add(Me.dgMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(792, 517)
        Me.pnlMain.TabIndex = 0
        '
        'lblText
        '
        Me.lblText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblText.AutoEllipsis = True
        Me.lblText.BackColor = System.Drawing.Color.Transparent
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(3, 8)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(786, 23)
        Me.lblText.TabIndex = 3
        Me.lblText.Text = "Batch Information"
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
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.AliceBlue
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSelectFirstRow = False
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Segoe UI", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colClient, Me.colPostingDate, Me.colUnitAccountNum, Me.colOwner, Me.colDescription, Me.colAmount, Me.colFill})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = True
        Me.dgMain.CustomSort = False
        Me.dgMain.Location = New System.Drawing.Point(0, 34)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = False
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = True
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(792, 483)
        Me.dgMain.TabIndex = 2
        '
        'colCheck
        '
        Me.colCheck.HeaderText = "Checks"
        Me.colCheck.MinimumWidth = 20
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 20
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        '
        'colPostingDate
        '
        Me.colPostingDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colPostingDate.DefaultCellStyle = DataGridViewCellStyle3
        Me.colPostingDate.HeaderText = "Posting Date"
        Me.colPostingDate.Name = "colPostingDate"
        Me.colPostingDate.ReadOnly = True
        '
        'colUnitAccountNum
        '
        Me.colUnitAccountNum.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUnitAccountNum.HeaderText = "Unit Account #"
        Me.colUnitAccountNum.Name = "colUnitAccountNum"
        Me.colUnitAccountNum.ReadOnly = True
        '
        'colOwner
        '
        Me.colOwner.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colOwner.HeaderText = "Owner"
        Me.colOwner.Name = "colOwner"
        Me.colOwner.ReadOnly = True
        '
        'colDescription
        '
        Me.colDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "C2"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle4
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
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
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenTransactionToolStripMenuItem, Me.ReverseToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(174, 48)
        '
        'OpenTransactionToolStripMenuItem
        '
        Me.OpenTransactionToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.OpenTransactionToolStripMenuItem.Name = "OpenTransactionToolStripMenuItem"
        Me.OpenTransactionToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.OpenTransactionToolStripMenuItem.Text = "Open Transaction"
        '
        'ReverseToolStripMenuItem
        '
        Me.ReverseToolStripMenuItem.Name = "ReverseToolStripMenuItem"
        Me.ReverseToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ReverseToolStripMenuItem.Text = "Reverse"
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
        Me.ImageList1.Images.SetKeyName(9, "PropertiesHS.png")
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar4, Me.Bar5})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbsbMain, Me.bbsbCount, Me.bbsbAmount, Me.bbCheckAll, Me.bbUncheckAll, Me.bbReverseChecked, Me.bbViewBatchReport})
        Me.BarManager1.MaxItemId = 7
        Me.BarManager1.StatusBar = Me.Bar4
        '
        'Bar4
        '
        Me.Bar4.BarName = "Custom 5"
        Me.Bar4.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar4.DockCol = 0
        Me.Bar4.DockRow = 0
        Me.Bar4.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbsbMain), New DevExpress.XtraBars.LinkPersistInfo(Me.bbsbCount), New DevExpress.XtraBars.LinkPersistInfo(Me.bbsbAmount)})
        Me.Bar4.OptionsBar.AllowQuickCustomization = False
        Me.Bar4.OptionsBar.DrawDragBorder = False
        Me.Bar4.OptionsBar.UseWholeRow = True
        Me.Bar4.Text = "Custom 5"
        '
        'bbsbMain
        '
        Me.bbsbMain.AccessibleName = "sbMain"
        Me.bbsbMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbsbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.bbsbMain.Hint = Nothing
        Me.bbsbMain.Id = 0
        Me.bbsbMain.Name = "bbsbMain"
        Me.bbsbMain.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.bbsbMain.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'bbsbCount
        '
        Me.bbsbCount.AccessibleName = "sbCount"
        Me.bbsbCount.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbsbCount.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.bbsbCount.Hint = Nothing
        Me.bbsbCount.Id = 1
        Me.bbsbCount.Name = "bbsbCount"
        Me.bbsbCount.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.bbsbCount.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'bbsbAmount
        '
        Me.bbsbAmount.AccessibleName = "sbAmount"
        Me.bbsbAmount.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbsbAmount.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.bbsbAmount.Hint = Nothing
        Me.bbsbAmount.Id = 2
        Me.bbsbAmount.Name = "bbsbAmount"
        Me.bbsbAmount.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        Me.bbsbAmount.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'Bar5
        '
        Me.Bar5.BarName = "Custom 6"
        Me.Bar5.DockCol = 0
        Me.Bar5.DockRow = 0
        Me.Bar5.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar5.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbCheckAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbUncheckAll), New DevExpress.XtraBars.LinkPersistInfo(Me.bbReverseChecked, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbViewBatchReport, True)})
        Me.Bar5.OptionsBar.AllowQuickCustomization = False
        Me.Bar5.OptionsBar.DisableCustomization = True
        Me.Bar5.OptionsBar.DrawDragBorder = False
        Me.Bar5.OptionsBar.UseWholeRow = True
        Me.Bar5.Text = "Custom 6"
        '
        'bbCheckAll
        '
        Me.bbCheckAll.AccessibleName = "tsbCheckAll"
        Me.bbCheckAll.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbCheckAll.Caption = "Check All"
        Me.bbCheckAll.Glyph = CType(resources.GetObject("bbCheckAll.Glyph"), System.Drawing.Image)
        Me.bbCheckAll.Hint = "Check All"
        Me.bbCheckAll.Id = 3
        Me.bbCheckAll.Name = "bbCheckAll"
        Me.bbCheckAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbUncheckAll
        '
        Me.bbUncheckAll.AccessibleName = "tsbUncheckAll"
        Me.bbUncheckAll.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbUncheckAll.Caption = "Uncheck All"
        Me.bbUncheckAll.Glyph = CType(resources.GetObject("bbUncheckAll.Glyph"), System.Drawing.Image)
        Me.bbUncheckAll.Hint = "Uncheck All"
        Me.bbUncheckAll.Id = 4
        Me.bbUncheckAll.Name = "bbUncheckAll"
        Me.bbUncheckAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbReverseChecked
        '
        Me.bbReverseChecked.AccessibleName = "tsbReverseChecked"
        Me.bbReverseChecked.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbReverseChecked.Caption = "Reverse All Checked Transactions"
        Me.bbReverseChecked.Enabled = False
        Me.bbReverseChecked.Glyph = CType(resources.GetObject("bbReverseChecked.Glyph"), System.Drawing.Image)
        Me.bbReverseChecked.Hint = "Reverse All Checked Transactions"
        Me.bbReverseChecked.Id = 5
        Me.bbReverseChecked.ImageUri.Uri = "Reset"
        Me.bbReverseChecked.Name = "bbReverseChecked"
        Me.bbReverseChecked.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'bbViewBatchReport
        '
        Me.bbViewBatchReport.AccessibleName = "tsbViewBatchReport"
        Me.bbViewBatchReport.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbViewBatchReport.Caption = "View Batch Report"
        Me.bbViewBatchReport.Glyph = CType(resources.GetObject("bbViewBatchReport.Glyph"), System.Drawing.Image)
        Me.bbViewBatchReport.Hint = "View Batch Report"
        Me.bbViewBatchReport.Id = 6
        Me.bbViewBatchReport.ImageUri.Uri = "BringToFrontOfText"
        Me.bbViewBatchReport.Name = "bbViewBatchReport"
        Me.bbViewBatchReport.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 548)
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 25)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 517)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 517)
        '
        'frmAppliedPaymentsBatchViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAppliedPaymentsBatchViewer"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Payment Applications Batch Viewer"
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStripContainer1 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Private WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenTransactionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReverseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pd1 As System.Windows.Forms.PrintDialog
    Friend WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPostingDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUnitAccountNum As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOwner As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar4 As DevExpress.XtraBars.Bar
    Friend WithEvents bbsbMain As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents bbsbCount As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents bbsbAmount As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents Bar5 As DevExpress.XtraBars.Bar
    Friend WithEvents bbCheckAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbUncheckAll As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbReverseChecked As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbViewBatchReport As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
End Class
