<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDepositsViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            RaiseEvent ToolboxClosed()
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDepositsViewer))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.RepositoryItemComboBox1 = New DevExpress.XtraEditors.Repository.RepositoryItemComboBox
        Me.RepositoryItemProgressBar1 = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.dgMain = New ControlsLib.DJDataGridView
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colBankAccount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colOpenDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDepositDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colItems = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CloseAllCheckedDepositRegistersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.toolbar = New DevExpress.XtraBars.Bar
        Me.bbStatusLabel = New DevExpress.XtraBars.BarStaticItem
        Me.bbcboFilters = New DevExpress.XtraBars.BarEditItem
        Me.bbCheckAll = New DevExpress.XtraBars.BarButtonItem
        Me.bbUncheckALl = New DevExpress.XtraBars.BarButtonItem
        Me.bbNew = New DevExpress.XtraBars.BarButtonItem
        Me.bbView = New DevExpress.XtraBars.BarButtonItem
        Me.bbRefresh = New DevExpress.XtraBars.BarButtonItem
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.bbPrint = New DevExpress.XtraBars.BarButtonItem
        Me.bbpbMain = New DevExpress.XtraBars.BarEditItem
        Me.bbsbMain = New DevExpress.XtraBars.BarStaticItem
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RepositoryItemComboBox1
        '
        Me.RepositoryItemComboBox1.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.RepositoryItemComboBox1.Items.AddRange(New Object() {"Open Only", "Closed Only", "All"})
        Me.RepositoryItemComboBox1.Name = "RepositoryItemComboBox1"
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "Comment.bmp")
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
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.World)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colClient, Me.colBankAccount, Me.colStatus, Me.colOpenDate, Me.colDepositDate, Me.colItems, Me.colAmount})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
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
        Me.dgMain.Size = New System.Drawing.Size(568, 276)
        Me.dgMain.TabIndex = 93
        '
        'colCheck
        '
        Me.colCheck.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.[None]
        Me.colCheck.HeaderText = "Selected"
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 23
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        '
        'colBankAccount
        '
        Me.colBankAccount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colBankAccount.HeaderText = "Bank Account"
        Me.colBankAccount.Name = "colBankAccount"
        Me.colBankAccount.ReadOnly = True
        '
        'colStatus
        '
        Me.colStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStatus.HeaderText = "Status"
        Me.colStatus.Name = "colStatus"
        Me.colStatus.ReadOnly = True
        '
        'colOpenDate
        '
        Me.colOpenDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.Format = "d"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colOpenDate.DefaultCellStyle = DataGridViewCellStyle3
        Me.colOpenDate.HeaderText = "Open Date"
        Me.colOpenDate.Name = "colOpenDate"
        Me.colOpenDate.ReadOnly = True
        '
        'colDepositDate
        '
        Me.colDepositDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colDepositDate.DefaultCellStyle = DataGridViewCellStyle4
        Me.colDepositDate.HeaderText = "Deposit Date"
        Me.colDepositDate.Name = "colDepositDate"
        Me.colDepositDate.ReadOnly = True
        '
        'colItems
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colItems.DefaultCellStyle = DataGridViewCellStyle5
        Me.colItems.HeaderText = "Items"
        Me.colItems.Name = "colItems"
        Me.colItems.Width = 59
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "C2"
        DataGridViewCellStyle6.NullValue = "0"
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle6
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CloseAllCheckedDepositRegistersToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(259, 26)
        '
        'CloseAllCheckedDepositRegistersToolStripMenuItem
        '
        Me.CloseAllCheckedDepositRegistersToolStripMenuItem.Name = "CloseAllCheckedDepositRegistersToolStripMenuItem"
        Me.CloseAllCheckedDepositRegistersToolStripMenuItem.Size = New System.Drawing.Size(258, 22)
        Me.CloseAllCheckedDepositRegistersToolStripMenuItem.Text = "Close all checked Deposit Registers"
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
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.toolbar})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbStatusLabel, Me.bbcboFilters, Me.bbCheckAll, Me.bbUncheckALl, Me.bbNew, Me.bbView, Me.bbPrint, Me.bbpbMain, Me.bbsbMain, Me.bbRefresh})
        Me.BarManager1.MaxItemId = 10
        '
        'toolbar
        '
        Me.toolbar.BarName = "toolbar"
        Me.toolbar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.toolbar.DockCol = 0
        Me.toolbar.DockRow = 0
        Me.toolbar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.toolbar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbStatusLabel), New DevExpress.XtraBars.LinkPersistInfo(Me.bbcboFilters), New DevExpress.XtraBars.LinkPersistInfo(Me.bbCheckAll, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbUncheckALl), New DevExpress.XtraBars.LinkPersistInfo(Me.bbNew, True), New DevExpress.XtraBars.LinkPersistInfo(Me.bbView), New DevExpress.XtraBars.LinkPersistInfo(Me.bbRefresh)})
        Me.toolbar.OptionsBar.AllowQuickCustomization = False
        Me.toolbar.OptionsBar.DisableCustomization = True
        Me.toolbar.OptionsBar.DrawDragBorder = False
        Me.toolbar.OptionsBar.UseWholeRow = True
        Me.toolbar.Text = "Custom 5"
        '
        'bbStatusLabel
        '
        Me.bbStatusLabel.AccessibleName = "ToolStripLabel1"
        Me.bbStatusLabel.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbStatusLabel.Border = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.bbStatusLabel.Caption = "Current Status:  "
        Me.bbStatusLabel.Hint = Nothing
        Me.bbStatusLabel.Id = 0
        Me.bbStatusLabel.Name = "bbStatusLabel"
        Me.bbStatusLabel.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbStatusLabel.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'bbcboFilters
        '
        Me.bbcboFilters.AccessibleName = "cboFilters"
        Me.bbcboFilters.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbcboFilters.Edit = Me.RepositoryItemComboBox1
        Me.bbcboFilters.Hint = Nothing
        Me.bbcboFilters.Id = 1
        Me.bbcboFilters.Name = "bbcboFilters"
        Me.bbcboFilters.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbcboFilters.Size = New System.Drawing.Size(142, 0)
        '
        'bbCheckAll
        '
        Me.bbCheckAll.AccessibleName = "tsbCheckAll"
        Me.bbCheckAll.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbCheckAll.Caption = "Check All"
        Me.bbCheckAll.Glyph = CType(resources.GetObject("bbCheckAll.Glyph"), System.Drawing.Image)
        Me.bbCheckAll.Hint = "Check All"
        Me.bbCheckAll.Id = 2
        Me.bbCheckAll.Name = "bbCheckAll"
        Me.bbCheckAll.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbUncheckALl
        '
        Me.bbUncheckALl.AccessibleName = "tsbUncheckAll"
        Me.bbUncheckALl.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbUncheckALl.Caption = "Uncheck All"
        Me.bbUncheckALl.Glyph = CType(resources.GetObject("bbUncheckALl.Glyph"), System.Drawing.Image)
        Me.bbUncheckALl.Hint = "Uncheck All"
        Me.bbUncheckALl.Id = 3
        Me.bbUncheckALl.Name = "bbUncheckALl"
        Me.bbUncheckALl.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbNew
        '
        Me.bbNew.AccessibleName = "tsbNew"
        Me.bbNew.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbNew.Caption = "Open New Deposit Register"
        Me.bbNew.Glyph = CType(resources.GetObject("bbNew.Glyph"), System.Drawing.Image)
        Me.bbNew.Hint = "Open New Deposit Register"
        Me.bbNew.Id = 4
        Me.bbNew.ImageUri.Uri = "AddItem"
        Me.bbNew.Name = "bbNew"
        Me.bbNew.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbView
        '
        Me.bbView.AccessibleName = "tsbView"
        Me.bbView.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbView.Caption = "View Deposit Register"
        Me.bbView.Enabled = False
        Me.bbView.Glyph = CType(resources.GetObject("bbView.Glyph"), System.Drawing.Image)
        Me.bbView.Hint = "View Deposit Register"
        Me.bbView.Id = 5
        Me.bbView.ImageUri.Uri = "Find"
        Me.bbView.Name = "bbView"
        Me.bbView.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbRefresh
        '
        Me.bbRefresh.AccessibleName = "tsbRefresh"
        Me.bbRefresh.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbRefresh.Caption = "Refresh"
        Me.bbRefresh.Glyph = CType(resources.GetObject("bbRefresh.Glyph"), System.Drawing.Image)
        Me.bbRefresh.Hint = "Refresh"
        Me.bbRefresh.Id = 9
        Me.bbRefresh.ImageUri.Uri = "Refresh"
        Me.bbRefresh.Name = "bbRefresh"
        Me.bbRefresh.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(568, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 276)
        Me.barDockControlBottom.Size = New System.Drawing.Size(568, 31)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 276)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(568, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 276)
        '
        'bbPrint
        '
        Me.bbPrint.AccessibleName = "tsbPrint"
        Me.bbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbPrint.Caption = "Print"
        Me.bbPrint.Glyph = CType(resources.GetObject("bbPrint.Glyph"), System.Drawing.Image)
        Me.bbPrint.Hint = "Print"
        Me.bbPrint.Id = 6
        Me.bbPrint.ImageUri.Uri = "Print"
        Me.bbPrint.Name = "bbPrint"
        Me.bbPrint.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbpbMain
        '
        Me.bbpbMain.AccessibleName = "pbMain"
        Me.bbpbMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbpbMain.Edit = Me.RepositoryItemProgressBar1
        Me.bbpbMain.EditValue = 0
        Me.bbpbMain.Hint = Nothing
        Me.bbpbMain.Id = 7
        Me.bbpbMain.Name = "bbpbMain"
        Me.bbpbMain.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbpbMain.Size = New System.Drawing.Size(92, 0)
        '
        'bbsbMain
        '
        Me.bbsbMain.AccessibleName = "sbMain"
        Me.bbsbMain.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.bbsbMain.Border = DevExpress.XtraEditors.Controls.BorderStyles.Default
        Me.bbsbMain.Caption = "asdfasd"
        Me.bbsbMain.Hint = Nothing
        Me.bbsbMain.Id = 8
        Me.bbsbMain.Name = "bbsbMain"
        Me.bbsbMain.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionGlyph
        Me.bbsbMain.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'frmDepositsViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmDepositsViewer"
        Me.Size = New System.Drawing.Size(568, 307)
        CType(Me.RepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents ImageList2 As System.Windows.Forms.ImageList
    Private WithEvents dgMain As ControlsLib.DJDataGridView
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents colClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colBankAccount As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colOpenDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colDepositDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colItems As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Private WithEvents CloseAllCheckedDepositRegistersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents toolbar As DevExpress.XtraBars.Bar
    Private WithEvents bbStatusLabel As DevExpress.XtraBars.BarStaticItem
    Private WithEvents bbcboFilters As DevExpress.XtraBars.BarEditItem
    Private WithEvents bbCheckAll As DevExpress.XtraBars.BarButtonItem
    Private WithEvents bbUncheckALl As DevExpress.XtraBars.BarButtonItem
    Private WithEvents bbNew As DevExpress.XtraBars.BarButtonItem
    Private WithEvents bbView As DevExpress.XtraBars.BarButtonItem
    Private WithEvents bbPrint As DevExpress.XtraBars.BarButtonItem
    Private WithEvents bbpbMain As DevExpress.XtraBars.BarEditItem
    Private WithEvents bbsbMain As DevExpress.XtraBars.BarStaticItem
    Private WithEvents bbRefresh As DevExpress.XtraBars.BarButtonItem
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents RepositoryItemComboBox1 As DevExpress.XtraEditors.Repository.RepositoryItemComboBox
    Private WithEvents RepositoryItemProgressBar1 As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
End Class
