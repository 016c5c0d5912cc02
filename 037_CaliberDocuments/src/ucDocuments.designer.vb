<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDocuments
    Inherits System.Windows.Forms.UserControl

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDocuments))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgDocs = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDocSize = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colWeb = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuDocuments = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip1 = New ControlsLib.DJToolStrip()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl10 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl14 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl18 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl22 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl26 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl34 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl30 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl38 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl42 = New DevExpress.XtraBars.BarDockControl()
        Me.tsbView = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.tsbShowWebDocs = New System.Windows.Forms.ToolStripButton()
        Me.ofd1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblProgress = New ControlsLib.DJProgressLabel()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl9 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl11 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl12 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl13 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl15 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl16 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl17 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl19 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl20 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl21 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl23 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl24 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl25 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl27 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl28 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl33 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl35 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl36 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl29 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl31 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl32 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl37 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl39 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl40 = New DevExpress.XtraBars.BarDockControl()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.BarDockControl41 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl43 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl44 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl45 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl46 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl47 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl48 = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dgDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuDocuments.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgDocs
        '
        Me.dgDocs.AllowDrop = True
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
        Me.dgDocs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgDocs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.colDocSize, Me.colDate, Me.Column2, Me.colWeb, Me.Column3})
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
        Me.dgDocs.ReadOnly = False
        Me.dgDocs.RowHeadersVisible = False
        Me.dgDocs.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgDocs.Rows = CType(resources.GetObject("dgDocs.Rows"), System.Collections.ArrayList)
        Me.dgDocs.RowsDefaultCellStyle = Nothing
        Me.dgDocs.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgDocs.SelectionMode = True
        Me.dgDocs.ShowEditingIcon = False
        Me.dgDocs.Size = New System.Drawing.Size(492, 234)
        Me.dgDocs.TabIndex = 55
        Me.dgDocs.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Document Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'colDocSize
        '
        Me.colDocSize.HeaderText = "Size"
        Me.colDocSize.Name = "colDocSize"
        Me.colDocSize.ReadOnly = True
        Me.colDocSize.Width = 52
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Format = "d"
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle1
        Me.colDate.HeaderText = "Upload Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column2.HeaderText = "Uploaded By"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        '
        'colWeb
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.colWeb.DefaultCellStyle = DataGridViewCellStyle2
        Me.colWeb.HeaderText = "Web"
        Me.colWeb.Name = "colWeb"
        Me.colWeb.ReadOnly = True
        Me.colWeb.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colWeb.Visible = False
        Me.colWeb.Width = 37
        '
        'Column3
        '
        Me.Column3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column3.HeaderText = ""
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cmnuDocuments
        '
        Me.cmnuDocuments.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewToolStripMenuItem, Me.NewToolStripMenuItem, Me.EditToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.ToolStripMenuItem2, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem})
        Me.cmnuDocuments.Name = "cmnuDocuments"
        Me.cmnuDocuments.Size = New System.Drawing.Size(153, 164)
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.ViewToolStripMenuItem.Text = "View"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.NewToolStripMenuItem.Text = "New"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.EditToolStripMenuItem.Text = "Edit"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(149, 6)
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Enabled = False
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.PasteToolStripMenuItem.Text = "Paste"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Enabled = False
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Controls.Add(Me.barDockControlBottom)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl2)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl6)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl10)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl14)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl18)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl22)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl26)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl34)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl30)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl38)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl42)
        Me.ToolStrip1.Controls.Add(Me.BarDockControl46)
        Me.ToolStrip1.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ToolStrip1.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ToolStrip1.Items.Add(Me.tsbView)
        Me.ToolStrip1.Items.Add(Me.ToolStripSeparator1)
        Me.ToolStrip1.Items.Add(Me.tsbNew)
        Me.ToolStrip1.Items.Add(Me.tsbEdit)
        Me.ToolStrip1.Items.Add(Me.tsbDelete)
        Me.ToolStrip1.Items.Add(Me.ToolStripSeparator3)
        Me.ToolStrip1.Items.Add(Me.tsbPaste)
        Me.ToolStrip1.Items.Add(Me.tsbRefresh)
        Me.ToolStrip1.Items.Add(Me.tsbShowWebDocs)
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 234)
        Me.ToolStrip1.MinimumSize = New System.Drawing.Size(0, 32)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(492, 32)
        Me.ToolStrip1.TabIndex = 56
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 1)
        Me.barDockControlBottom.Manager = Nothing
        Me.barDockControlBottom.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl2.Manager = Nothing
        Me.BarDockControl2.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl6.Manager = Nothing
        Me.BarDockControl6.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl10
        '
        Me.BarDockControl10.CausesValidation = False
        Me.BarDockControl10.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl10.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl10.Manager = Nothing
        Me.BarDockControl10.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl14
        '
        Me.BarDockControl14.CausesValidation = False
        Me.BarDockControl14.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl14.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl14.Manager = Nothing
        Me.BarDockControl14.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl18
        '
        Me.BarDockControl18.CausesValidation = False
        Me.BarDockControl18.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl18.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl18.Manager = Nothing
        Me.BarDockControl18.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl22
        '
        Me.BarDockControl22.CausesValidation = False
        Me.BarDockControl22.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl22.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl22.Manager = Nothing
        Me.BarDockControl22.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl26
        '
        Me.BarDockControl26.CausesValidation = False
        Me.BarDockControl26.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl26.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl26.Manager = Nothing
        Me.BarDockControl26.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl34
        '
        Me.BarDockControl34.CausesValidation = False
        Me.BarDockControl34.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl34.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl34.Manager = Nothing
        Me.BarDockControl34.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl30
        '
        Me.BarDockControl30.CausesValidation = False
        Me.BarDockControl30.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl30.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl30.Manager = Nothing
        Me.BarDockControl30.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl38
        '
        Me.BarDockControl38.CausesValidation = False
        Me.BarDockControl38.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl38.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl38.Manager = Nothing
        Me.BarDockControl38.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl42
        '
        Me.BarDockControl42.CausesValidation = False
        Me.BarDockControl42.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl42.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl42.Manager = Nothing
        Me.BarDockControl42.Size = New System.Drawing.Size(492, 0)
        '
        'tsbView
        '
        Me.tsbView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbView.Enabled = False
        Me.tsbView.Image = CType(resources.GetObject("tsbView.Image"), System.Drawing.Image)
        Me.tsbView.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbView.Name = "tsbView"
        Me.tsbView.Size = New System.Drawing.Size(23, 22)
        Me.tsbView.Text = "View Document"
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
        Me.tsbNew.Text = "Upload New Document"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit Document Settings"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete Document"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbPaste
        '
        Me.tsbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPaste.Enabled = False
        Me.tsbPaste.Image = CType(resources.GetObject("tsbPaste.Image"), System.Drawing.Image)
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(23, 22)
        Me.tsbPaste.Text = "Paste File"
        '
        'tsbRefresh
        '
        Me.tsbRefresh.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRefresh.Image = My.Resources.Resources.RefreshDocViewHS
        Me.tsbRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Size = New System.Drawing.Size(23, 22)
        Me.tsbRefresh.Text = "Reload Documents"
        '
        'tsbShowWebDocs
        '
        Me.tsbShowWebDocs.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.tsbShowWebDocs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbShowWebDocs.Image = My.Resources.Resources.RefreshDocViewHS
        Me.tsbShowWebDocs.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbShowWebDocs.Name = "tsbShowWebDocs"
        Me.tsbShowWebDocs.Size = New System.Drawing.Size(23, 22)
        Me.tsbShowWebDocs.Text = "Show Web Documents"
        '
        'ofd1
        '
        Me.ofd1.Multiselect = True
        Me.ofd1.Title = "Please select one or more files:"
        '
        'lblProgress
        '
        Me.lblProgress.Appearance.BackColor = System.Drawing.Color.White
        Me.lblProgress.Appearance.Options.UseBackColor = True
        Me.lblProgress.Location = New System.Drawing.Point(151, 122)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(177, 42)
        Me.lblProgress.TabIndex = 57
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblProgress.Visible = False
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Nothing
        Me.barDockControlTop.Size = New System.Drawing.Size(492, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Nothing
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 266)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(492, 0)
        Me.barDockControlRight.Manager = Nothing
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl1.Manager = Nothing
        Me.BarDockControl1.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl3.Manager = Nothing
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl4.Manager = Nothing
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Manager = Nothing
        Me.BarDockControl5.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl7.Manager = Nothing
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl8.Manager = Nothing
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl9
        '
        Me.BarDockControl9.CausesValidation = False
        Me.BarDockControl9.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl9.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl9.Manager = Nothing
        Me.BarDockControl9.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl11
        '
        Me.BarDockControl11.CausesValidation = False
        Me.BarDockControl11.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl11.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl11.Manager = Nothing
        Me.BarDockControl11.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl12
        '
        Me.BarDockControl12.CausesValidation = False
        Me.BarDockControl12.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl12.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl12.Manager = Nothing
        Me.BarDockControl12.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl13
        '
        Me.BarDockControl13.CausesValidation = False
        Me.BarDockControl13.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl13.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl13.Manager = Nothing
        Me.BarDockControl13.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl15
        '
        Me.BarDockControl15.CausesValidation = False
        Me.BarDockControl15.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl15.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl15.Manager = Nothing
        Me.BarDockControl15.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl16
        '
        Me.BarDockControl16.CausesValidation = False
        Me.BarDockControl16.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl16.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl16.Manager = Nothing
        Me.BarDockControl16.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl17
        '
        Me.BarDockControl17.CausesValidation = False
        Me.BarDockControl17.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl17.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl17.Manager = Nothing
        Me.BarDockControl17.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl19
        '
        Me.BarDockControl19.CausesValidation = False
        Me.BarDockControl19.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl19.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl19.Manager = Nothing
        Me.BarDockControl19.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl20
        '
        Me.BarDockControl20.CausesValidation = False
        Me.BarDockControl20.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl20.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl20.Manager = Nothing
        Me.BarDockControl20.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl21
        '
        Me.BarDockControl21.CausesValidation = False
        Me.BarDockControl21.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl21.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl21.Manager = Nothing
        Me.BarDockControl21.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl23
        '
        Me.BarDockControl23.CausesValidation = False
        Me.BarDockControl23.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl23.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl23.Manager = Nothing
        Me.BarDockControl23.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl24
        '
        Me.BarDockControl24.CausesValidation = False
        Me.BarDockControl24.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl24.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl24.Manager = Nothing
        Me.BarDockControl24.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl25
        '
        Me.BarDockControl25.CausesValidation = False
        Me.BarDockControl25.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl25.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl25.Manager = Nothing
        Me.BarDockControl25.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl27
        '
        Me.BarDockControl27.CausesValidation = False
        Me.BarDockControl27.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl27.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl27.Manager = Nothing
        Me.BarDockControl27.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl28
        '
        Me.BarDockControl28.CausesValidation = False
        Me.BarDockControl28.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl28.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl28.Manager = Nothing
        Me.BarDockControl28.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl33
        '
        Me.BarDockControl33.CausesValidation = False
        Me.BarDockControl33.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl33.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl33.Manager = Nothing
        Me.BarDockControl33.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl35
        '
        Me.BarDockControl35.CausesValidation = False
        Me.BarDockControl35.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl35.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl35.Manager = Nothing
        Me.BarDockControl35.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl36
        '
        Me.BarDockControl36.CausesValidation = False
        Me.BarDockControl36.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl36.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl36.Manager = Nothing
        Me.BarDockControl36.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl29
        '
        Me.BarDockControl29.CausesValidation = False
        Me.BarDockControl29.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl29.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl29.Manager = Nothing
        Me.BarDockControl29.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl31
        '
        Me.BarDockControl31.CausesValidation = False
        Me.BarDockControl31.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl31.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl31.Manager = Nothing
        Me.BarDockControl31.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl32
        '
        Me.BarDockControl32.CausesValidation = False
        Me.BarDockControl32.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl32.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl32.Manager = Nothing
        Me.BarDockControl32.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl37
        '
        Me.BarDockControl37.CausesValidation = False
        Me.BarDockControl37.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl37.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl37.Manager = Nothing
        Me.BarDockControl37.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl39
        '
        Me.BarDockControl39.CausesValidation = False
        Me.BarDockControl39.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl39.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl39.Manager = Nothing
        Me.BarDockControl39.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl40
        '
        Me.BarDockControl40.CausesValidation = False
        Me.BarDockControl40.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl40.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl40.Manager = Nothing
        Me.BarDockControl40.Size = New System.Drawing.Size(0, 266)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "page_world.png")
        '
        'BarDockControl41
        '
        Me.BarDockControl41.CausesValidation = False
        Me.BarDockControl41.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl41.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl41.Manager = Nothing
        Me.BarDockControl41.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl43
        '
        Me.BarDockControl43.CausesValidation = False
        Me.BarDockControl43.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl43.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl43.Manager = Nothing
        Me.BarDockControl43.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl44
        '
        Me.BarDockControl44.CausesValidation = False
        Me.BarDockControl44.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl44.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl44.Manager = Nothing
        Me.BarDockControl44.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl45
        '
        Me.BarDockControl45.CausesValidation = False
        Me.BarDockControl45.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl45.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl45.Size = New System.Drawing.Size(492, 0)
        '
        'BarDockControl46
        '
        Me.BarDockControl46.CausesValidation = False
        Me.BarDockControl46.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl46.Location = New System.Drawing.Point(0, 1)
        Me.BarDockControl46.Size = New System.Drawing.Size(492, 31)
        '
        'BarDockControl47
        '
        Me.BarDockControl47.CausesValidation = False
        Me.BarDockControl47.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl47.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl47.Size = New System.Drawing.Size(0, 266)
        '
        'BarDockControl48
        '
        Me.BarDockControl48.CausesValidation = False
        Me.BarDockControl48.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl48.Location = New System.Drawing.Point(492, 0)
        Me.BarDockControl48.Size = New System.Drawing.Size(0, 266)
        '
        'ucDocuments
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.dgDocs)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Controls.Add(Me.BarDockControl11)
        Me.Controls.Add(Me.BarDockControl12)
        Me.Controls.Add(Me.BarDockControl9)
        Me.Controls.Add(Me.BarDockControl15)
        Me.Controls.Add(Me.BarDockControl16)
        Me.Controls.Add(Me.BarDockControl13)
        Me.Controls.Add(Me.BarDockControl19)
        Me.Controls.Add(Me.BarDockControl20)
        Me.Controls.Add(Me.BarDockControl17)
        Me.Controls.Add(Me.BarDockControl23)
        Me.Controls.Add(Me.BarDockControl24)
        Me.Controls.Add(Me.BarDockControl21)
        Me.Controls.Add(Me.BarDockControl27)
        Me.Controls.Add(Me.BarDockControl28)
        Me.Controls.Add(Me.BarDockControl25)
        Me.Controls.Add(Me.BarDockControl35)
        Me.Controls.Add(Me.BarDockControl36)
        Me.Controls.Add(Me.BarDockControl33)
        Me.Controls.Add(Me.BarDockControl31)
        Me.Controls.Add(Me.BarDockControl32)
        Me.Controls.Add(Me.BarDockControl29)
        Me.Controls.Add(Me.BarDockControl39)
        Me.Controls.Add(Me.BarDockControl40)
        Me.Controls.Add(Me.BarDockControl37)
        Me.Controls.Add(Me.BarDockControl43)
        Me.Controls.Add(Me.BarDockControl44)
        Me.Controls.Add(Me.BarDockControl41)
        Me.Controls.Add(Me.BarDockControl47)
        Me.Controls.Add(Me.BarDockControl48)
        Me.Controls.Add(Me.BarDockControl45)
        Me.Name = "ucDocuments"
        Me.Size = New System.Drawing.Size(492, 266)
        CType(Me.dgDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuDocuments.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.lblProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As ControlsLib.DJToolStrip
    Friend WithEvents tsbView As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ofd1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents ViewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents DeleteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmnuDocuments As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDocSize As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWeb As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblProgress As New ControlsLib.DJProgressLabel
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbShowWebDocs As System.Windows.Forms.ToolStripButton
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl7 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl10 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl9 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl11 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl12 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl14 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl13 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl15 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl16 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl18 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl17 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl19 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl20 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl22 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl21 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl23 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl24 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl26 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl25 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl27 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl28 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl34 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl33 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl35 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl36 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl30 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl29 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl31 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl32 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl38 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl37 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl39 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl40 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BarDockControl42 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl41 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl43 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl44 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl46 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl45 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl47 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl48 As DevExpress.XtraBars.BarDockControl
    Public WithEvents dgDocs As ControlsLib.DJDataGridView
End Class
