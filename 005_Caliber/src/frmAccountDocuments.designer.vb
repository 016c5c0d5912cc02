<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAccountDocuments
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAccountDocuments))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgDocs = New ControlsLib.DJDataGridView()
        Me.colSource = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDocumentName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRecipient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUploadDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUploadedBy = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.components = New System.ComponentModel.Container()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.tsbView = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbRefresh = New DevExpress.XtraBars.BarButtonItem()
        Me.BarSubItem1 = New DevExpress.XtraBars.BarSubItem()
        Me.ShowUnitDocsToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.ShowUnitAccountDocsToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.ShowViolationLettersToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.ShowWorkOrdersToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.ShowDelinquencyLettersToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.ShowArchLettersToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.ShowStatementsToolStripMenuItem = New DevExpress.XtraBars.BarCheckItem()
        Me.CheckAllToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.UncheckAllToolStripMenuItem = New DevExpress.XtraBars.BarSubItem()
        Me.tsbPrint = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        Me.cmnuDocuments = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        CType(Me.dgDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDocuments.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgDocs
        '
        Me.dgDocs.AllowGridPopupMenu = True
        Me.dgDocs.AllowUserToAddRows = False
        Me.dgDocs.AllowUserToDeleteRows = False
        Me.dgDocs.AllowUserToEditRows = False
        Me.dgDocs.AllowUserToOrderColumns = False
        Me.dgDocs.AllowUserToResizeColumns = False
        Me.dgDocs.AllowUserToResizeRows = False
        Me.dgDocs.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgDocs.AutoSelectFirstRow = True
        Me.dgDocs.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgDocs.BackGroundColor = System.Drawing.Color.Empty
        Me.dgDocs.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgDocs.Cells = Nothing
        Me.dgDocs.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgDocs.ColumnHeadersHeightSizeMode = ControlsLib.DJDataGridView.ColumnHeaderSizeMode.AllowRightClick
        Me.dgDocs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSource, Me.colDocumentName, Me.colRecipient, Me.colType, Me.colUploadDate, Me.colUploadedBy})
        Me.dgDocs.ContextMenuStrip = Me.cmnuDocuments
        Me.dgDocs.CurrentCell = Nothing
        Me.dgDocs.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgDocs.CustomDraw = False
        Me.dgDocs.CustomSort = False
        Me.dgDocs.DisableColumnChanging = False
        Me.dgDocs.DisableReorder = False
        Me.dgDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDocs.ExtraViewSettingsString = ""
        Me.dgDocs.Location = New System.Drawing.Point(0, 0)
        Me.dgDocs.MultiSelect = False
        Me.dgDocs.Name = "dgDocs"
        Me.dgDocs.ReadOnly = True
        Me.dgDocs.RowHeadersVisible = False
        Me.dgDocs.RowHeadersWidthSizeMode = ControlsLib.DJDataGridView.ColumnHeaderSizeMode.AllowRightClick
        Me.dgDocs.Rows = CType(resources.GetObject("dgDocs.Rows"), System.Collections.ArrayList)
        Me.dgDocs.RowsDefaultCellStyle = Nothing
        Me.dgDocs.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgDocs.SelectionMode = True
        Me.dgDocs.ShowEditingIcon = False
        Me.dgDocs.Size = New System.Drawing.Size(470, 222)
        Me.dgDocs.TabIndex = 91
        Me.dgDocs.ViewSettingsFolderName = "Caliber"
        '
        'colSource
        '
        Me.colSource.HeaderText = "Source"
        Me.colSource.Name = "colSource"
        Me.colSource.ReadOnly = True
        Me.colSource.Width = 68
        '
        'colDocumentName
        '
        Me.colDocumentName.HeaderText = "Document Name"
        Me.colDocumentName.Name = "colDocumentName"
        Me.colDocumentName.ReadOnly = True
        Me.colDocumentName.Width = 123
        '
        'colRecipient
        '
        Me.colRecipient.HeaderText = "Recipient"
        Me.colRecipient.Name = "colRecipient"
        Me.colRecipient.ReadOnly = True
        Me.colRecipient.Width = 81
        '
        'colType
        '
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 58
        '
        'colUploadDate
        '
        Me.colUploadDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colUploadDate.DefaultCellStyle = DataGridViewCellStyle1
        Me.colUploadDate.HeaderText = "Upload Date"
        Me.colUploadDate.Name = "colUploadDate"
        Me.colUploadDate.ReadOnly = True
        '
        'colUploadedBy
        '
        Me.colUploadedBy.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colUploadedBy.DefaultCellStyle = DataGridViewCellStyle2
        Me.colUploadedBy.HeaderText = "Uploaded By"
        Me.colUploadedBy.Name = "colUploadedBy"
        Me.colUploadedBy.ReadOnly = True
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(470, 0)
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Nothing
        Me.barDockControlTop.Size = New System.Drawing.Size(470, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Nothing
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 222)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(470, 0)
        Me.barDockControlRight.Manager = Nothing
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 222)
        '
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.BarDockControl1)
        Me.BarManager1.DockControls.Add(Me.BarDockControl2)
        Me.BarManager1.DockControls.Add(Me.BarDockControl3)
        Me.BarManager1.DockControls.Add(Me.BarDockControl4)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbView, Me.tsbDelete, Me.tsbRefresh, Me.BarSubItem1, Me.tsbPrint, Me.ShowUnitDocsToolStripMenuItem, Me.ShowUnitAccountDocsToolStripMenuItem, Me.ShowViolationLettersToolStripMenuItem, Me.ShowWorkOrdersToolStripMenuItem, Me.ShowDelinquencyLettersToolStripMenuItem, Me.ShowArchLettersToolStripMenuItem, Me.ShowStatementsToolStripMenuItem, Me.CheckAllToolStripMenuItem, Me.UncheckAllToolStripMenuItem})
        Me.BarManager1.MaxItemId = 14
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbView), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbRefresh), New DevExpress.XtraBars.LinkPersistInfo(Me.BarSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbPrint)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Tools"
        '
        'tsbView
        '
        Me.tsbView.Caption = "View Document"
        Me.tsbView.Id = 0
        Me.tsbView.ImageOptions.Image = CType(resources.GetObject("tsbView.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbView.ImageOptions.LargeImage = CType(resources.GetObject("tsbView.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbView.Name = "tsbView"
        '
        'tsbDelete
        '
        Me.tsbDelete.Caption = "Delete Document"
        Me.tsbDelete.Id = 1
        Me.tsbDelete.ImageOptions.Image = CType(resources.GetObject("tsbDelete.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageOptions.LargeImage = CType(resources.GetObject("tsbDelete.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbDelete.Name = "tsbDelete"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.Caption = "Refresh"
        Me.tsbRefresh.Id = 2
        Me.tsbRefresh.ImageOptions.Image = CType(resources.GetObject("tsbRefresh.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbRefresh.ImageOptions.LargeImage = CType(resources.GetObject("tsbRefresh.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbRefresh.Name = "tsbRefresh"
        '
        'BarSubItem1
        '
        Me.BarSubItem1.Caption = "Filters"
        Me.BarSubItem1.Id = 3
        Me.BarSubItem1.ImageOptions.Image = CType(resources.GetObject("BarSubItem1.ImageOptions.Image"), System.Drawing.Image)
        Me.BarSubItem1.ImageOptions.LargeImage = CType(resources.GetObject("BarSubItem1.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.BarSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.ShowUnitDocsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ShowUnitAccountDocsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ShowViolationLettersToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ShowWorkOrdersToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ShowDelinquencyLettersToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ShowArchLettersToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.ShowStatementsToolStripMenuItem), New DevExpress.XtraBars.LinkPersistInfo(Me.CheckAllToolStripMenuItem, True), New DevExpress.XtraBars.LinkPersistInfo(Me.UncheckAllToolStripMenuItem)})
        Me.BarSubItem1.Name = "BarSubItem1"
        '
        'ShowUnitDocsToolStripMenuItem
        '
        Me.ShowUnitDocsToolStripMenuItem.Caption = "Show Unit Documents"
        Me.ShowUnitDocsToolStripMenuItem.Id = 5
        Me.ShowUnitDocsToolStripMenuItem.Name = "ShowUnitDocsToolStripMenuItem"
        '
        'ShowUnitAccountDocsToolStripMenuItem
        '
        Me.ShowUnitAccountDocsToolStripMenuItem.Caption = "Show Unit Account Documents"
        Me.ShowUnitAccountDocsToolStripMenuItem.Id = 6
        Me.ShowUnitAccountDocsToolStripMenuItem.Name = "ShowUnitAccountDocsToolStripMenuItem"
        '
        'ShowViolationLettersToolStripMenuItem
        '
        Me.ShowViolationLettersToolStripMenuItem.Caption = "Show Violation Letters"
        Me.ShowViolationLettersToolStripMenuItem.Id = 7
        Me.ShowViolationLettersToolStripMenuItem.Name = "ShowViolationLettersToolStripMenuItem"
        '
        'ShowWorkOrdersToolStripMenuItem
        '
        Me.ShowWorkOrdersToolStripMenuItem.Caption = "Show Work Orders"
        Me.ShowWorkOrdersToolStripMenuItem.Id = 8
        Me.ShowWorkOrdersToolStripMenuItem.Name = "ShowWorkOrdersToolStripMenuItem"
        '
        'ShowDelinquencyLettersToolStripMenuItem
        '
        Me.ShowDelinquencyLettersToolStripMenuItem.Caption = "Show Delinquency Letters"
        Me.ShowDelinquencyLettersToolStripMenuItem.Id = 9
        Me.ShowDelinquencyLettersToolStripMenuItem.Name = "ShowDelinquencyLettersToolStripMenuItem"
        '
        'ShowArchLettersToolStripMenuItem
        '
        Me.ShowArchLettersToolStripMenuItem.Caption = "Show Architectural Letters"
        Me.ShowArchLettersToolStripMenuItem.Id = 10
        Me.ShowArchLettersToolStripMenuItem.Name = "ShowArchLettersToolStripMenuItem"
        '
        'ShowStatementsToolStripMenuItem
        '
        Me.ShowStatementsToolStripMenuItem.Caption = "Show Statements"
        Me.ShowStatementsToolStripMenuItem.Id = 11
        Me.ShowStatementsToolStripMenuItem.Name = "ShowStatementsToolStripMenuItem"
        '
        'CheckAllToolStripMenuItem
        '
        Me.CheckAllToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.CheckAllToolStripMenuItem.Caption = "Check All"
        Me.CheckAllToolStripMenuItem.Id = 12
        Me.CheckAllToolStripMenuItem.Name = "CheckAllToolStripMenuItem"
        '
        'UncheckAllToolStripMenuItem
        '
        Me.UncheckAllToolStripMenuItem.AllowDrawArrow = DevExpress.Utils.DefaultBoolean.[False]
        Me.UncheckAllToolStripMenuItem.Caption = "Uncheck All"
        Me.UncheckAllToolStripMenuItem.Id = 13
        Me.UncheckAllToolStripMenuItem.Name = "UncheckAllToolStripMenuItem"
        '
        'tsbPrint
        '
        Me.tsbPrint.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.tsbPrint.Caption = "Print"
        Me.tsbPrint.Id = 4
        Me.tsbPrint.ImageOptions.Image = CType(resources.GetObject("tsbPrint.ImageOptions.Image"), System.Drawing.Image)
        Me.tsbPrint.ImageOptions.LargeImage = CType(resources.GetObject("tsbPrint.ImageOptions.LargeImage"), System.Drawing.Image)
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        Me.tsbPrint.Enabled = False
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Me.BarManager1
        Me.BarDockControl1.Size = New System.Drawing.Size(470, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 222)
        Me.BarDockControl2.Manager = Me.BarManager1
        Me.BarDockControl2.Size = New System.Drawing.Size(470, 31)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Manager = Me.BarManager1
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 222)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(470, 0)
        Me.BarDockControl4.Manager = Me.BarManager1
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 222)
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Manager = Nothing
        Me.BarDockControl5.Size = New System.Drawing.Size(470, 0)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl6.Manager = Nothing
        Me.BarDockControl6.Size = New System.Drawing.Size(470, 31)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl7.Manager = Nothing
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 222)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(470, 0)
        Me.BarDockControl8.Manager = Nothing
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 222)
        '
        'cmnuDocuments
        '
        Me.cmnuDocuments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripMenuItem2, Me.CopyToolStripMenuItem})
        Me.cmnuDocuments.Name = "cmnuDocuments"
        Me.cmnuDocuments.Size = New System.Drawing.Size(108, 76)
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(104, 6)
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Enabled = False
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'frmAccountDocuments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgDocs)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl2)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Name = "frmAccountDocuments"
        Me.Size = New System.Drawing.Size(470, 253)
        CType(Me.dgDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDocuments.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgDocs As ControlsLib.DJDataGridView
    Friend WithEvents colSource As DataGridViewTextBoxColumn
    Friend WithEvents colDocumentName As DataGridViewTextBoxColumn
    Friend WithEvents colRecipient As DataGridViewTextBoxColumn
    Friend WithEvents colType As DataGridViewTextBoxColumn
    Friend WithEvents colUploadDate As DataGridViewTextBoxColumn
    Friend WithEvents colUploadedBy As DataGridViewTextBoxColumn
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents tsbView As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsbRefresh As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarSubItem1 As DevExpress.XtraBars.BarSubItem
    Friend WithEvents tsbPrint As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl7 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ShowUnitDocsToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ShowUnitAccountDocsToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ShowViolationLettersToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ShowWorkOrdersToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ShowDelinquencyLettersToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ShowArchLettersToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents ShowStatementsToolStripMenuItem As DevExpress.XtraBars.BarCheckItem
    Friend WithEvents CheckAllToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Friend WithEvents UncheckAllToolStripMenuItem As DevExpress.XtraBars.BarSubItem
    Public WithEvents cmnuDocuments As System.Windows.Forms.ContextMenuStrip
    Public WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
End Class
