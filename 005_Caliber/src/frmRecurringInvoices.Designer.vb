Partial Class frmRecurringInvoices
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecurringInvoices))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New DevExpress.XtraEditors.PanelControl()
        Me.chkClntUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkClntCheckAll = New ControlsLib.TGCheckBox()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.chkSchedule = New ControlsLib.TGCheckBox()
        Me.dpLastUsedBefore = New ControlsLib.BMDatePicker()
        Me.chkLastUsedBefore = New ControlsLib.TGCheckBox()
        Me.clstCategories = New ControlsLib.TGCheckedListBox()
        Me.mnuCategories = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteCategoryToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label2 = New ControlsLib.DJLabel()
        Me.clstClients = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New ControlsLib.DJLabel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayeeTypeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPayee = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastUsed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewLineItemsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditDescriptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditScheduleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsePreviousAmountsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.RemoveFromRecurringListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateInvoiceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mniPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.DjButton1 = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPrint = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnGenerateInvoices = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.chkClntUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClntUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClntCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClntCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchedule.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpLastUsedBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpLastUsedBefore.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastUsedBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.mnuCategories.SuspendLayout()
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.DjButton1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGenerateInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1027, 593)
        Me.SplitContainer1.SplitterDistance = 281
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Appearance.Options.UseBackColor = True
        Me.Panel1.Controls.Add(Me.chkClntUncheckAll)
        Me.Panel1.Controls.Add(Me.chkClntCheckAll)
        Me.Panel1.Controls.Add(Me.chkUncheckAll)
        Me.Panel1.Controls.Add(Me.chkCheckAll)
        Me.Panel1.Controls.Add(Me.chkSchedule)
        Me.Panel1.Controls.Add(Me.dpLastUsedBefore)
        Me.Panel1.Controls.Add(Me.chkLastUsedBefore)
        Me.Panel1.Controls.Add(Me.clstCategories)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.clstClients)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(281, 593)
        Me.Panel1.TabIndex = 0
        '
        'chkClntUncheckAll
        '
        Me.chkClntUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkClntUncheckAll.AutoCheck = False
        Me.chkClntUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClntUncheckAll.Location = New System.Drawing.Point(255, 3)
        Me.chkClntUncheckAll.Name = "chkClntUncheckAll"
        Me.chkClntUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClntUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkClntUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkClntUncheckAll.Properties.AutoHeight = False
        Me.chkClntUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClntUncheckAll.Size = New System.Drawing.Size(15, 19)
        Me.chkClntUncheckAll.TabIndex = 14
        Me.chkClntUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClntUncheckAll.UseVisualStyleBackColor = False
        '
        'chkClntCheckAll
        '
        Me.chkClntCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkClntCheckAll.AutoCheck = False
        Me.chkClntCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClntCheckAll.EditValue = True
        Me.chkClntCheckAll.Location = New System.Drawing.Point(238, 3)
        Me.chkClntCheckAll.Name = "chkClntCheckAll"
        Me.chkClntCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClntCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkClntCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkClntCheckAll.Properties.AutoHeight = False
        Me.chkClntCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClntCheckAll.Size = New System.Drawing.Size(15, 19)
        Me.chkClntCheckAll.TabIndex = 13
        Me.chkClntCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClntCheckAll.UseVisualStyleBackColor = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(255, 408)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(15, 19)
        Me.chkUncheckAll.TabIndex = 12
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(238, 408)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(15, 19)
        Me.chkCheckAll.TabIndex = 11
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'chkSchedule
        '
        Me.chkSchedule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSchedule.AutoCheck = False
        Me.chkSchedule.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSchedule.EditValue = True
        Me.chkSchedule.Location = New System.Drawing.Point(9, 568)
        Me.chkSchedule.Name = "chkSchedule"
        Me.chkSchedule.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSchedule.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSchedule.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSchedule.Properties.AutoHeight = False
        Me.chkSchedule.Properties.Caption = "Current Items on Schedule"
        Me.chkSchedule.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSchedule.Size = New System.Drawing.Size(162, 19)
        Me.chkSchedule.TabIndex = 10
        Me.chkSchedule.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSchedule.UseVisualStyleBackColor = False
        '
        'dpLastUsedBefore
        '
        Me.dpLastUsedBefore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.dpLastUsedBefore.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dpLastUsedBefore.Checked = False
        Me.dpLastUsedBefore.CustomFormat = "d"
        Me.dpLastUsedBefore.DisplayWhenDisabled = False
        Me.dpLastUsedBefore.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dpLastUsedBefore.Enabled = False
        Me.dpLastUsedBefore.Format = Nothing
        Me.dpLastUsedBefore.Location = New System.Drawing.Point(118, 543)
        Me.dpLastUsedBefore.Name = "dpLastUsedBefore"
        Me.dpLastUsedBefore.OverrideParentEnabledCheck = False
        Me.dpLastUsedBefore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.dpLastUsedBefore.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Down)})
        Me.dpLastUsedBefore.Properties.NullText = " "
        Me.dpLastUsedBefore.ShowCheckBox = False
        Me.dpLastUsedBefore.Size = New System.Drawing.Size(83, 20)
        Me.dpLastUsedBefore.TabIndex = 9
        Me.dpLastUsedBefore.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'chkLastUsedBefore
        '
        Me.chkLastUsedBefore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLastUsedBefore.AutoCheck = False
        Me.chkLastUsedBefore.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastUsedBefore.Location = New System.Drawing.Point(9, 545)
        Me.chkLastUsedBefore.Name = "chkLastUsedBefore"
        Me.chkLastUsedBefore.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLastUsedBefore.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkLastUsedBefore.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLastUsedBefore.Properties.AutoHeight = False
        Me.chkLastUsedBefore.Properties.Caption = "Last Used Before:"
        Me.chkLastUsedBefore.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLastUsedBefore.Size = New System.Drawing.Size(115, 19)
        Me.chkLastUsedBefore.TabIndex = 8
        Me.chkLastUsedBefore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastUsedBefore.UseVisualStyleBackColor = False
        '
        'clstCategories
        '
        Me.clstCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstCategories.CheckOnClick = True
        Me.clstCategories.ContextMenuStrip = Me.mnuCategories
        Me.clstCategories.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstCategories.FormattingEnabled = False
        Me.clstCategories.IntegralHeight = False
        Me.clstCategories.Location = New System.Drawing.Point(9, 428)
        Me.clstCategories.Name = "clstCategories"
        Me.clstCategories.Size = New System.Drawing.Size(263, 100)
        Me.clstCategories.Sorted = False
        Me.clstCategories.TabIndex = 7
        Me.clstCategories.ThreeDCheckBoxes = False
        '
        'mnuCategories
        '
        Me.mnuCategories.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.mnuCategories.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddCategoryToolStripMenuItem, Me.EditCategoryToolStripMenuItem, Me.DeleteCategoryToolStripMenuItem})
        Me.mnuCategories.Name = "mnuCategories"
        Me.mnuCategories.Size = New System.Drawing.Size(159, 70)
        '
        'AddCategoryToolStripMenuItem
        '
        Me.AddCategoryToolStripMenuItem.Name = "AddCategoryToolStripMenuItem"
        Me.AddCategoryToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.AddCategoryToolStripMenuItem.Text = "Add Category"
        '
        'EditCategoryToolStripMenuItem
        '
        Me.EditCategoryToolStripMenuItem.Name = "EditCategoryToolStripMenuItem"
        Me.EditCategoryToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.EditCategoryToolStripMenuItem.Text = "Edit Category"
        '
        'DeleteCategoryToolStripMenuItem
        '
        Me.DeleteCategoryToolStripMenuItem.Name = "DeleteCategoryToolStripMenuItem"
        Me.DeleteCategoryToolStripMenuItem.Size = New System.Drawing.Size(158, 22)
        Me.DeleteCategoryToolStripMenuItem.Text = "Delete Category"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(6, 412)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Categories:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'clstClients
        '
        Me.clstClients.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstClients.CheckOnClick = True
        Me.clstClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstClients.FormattingEnabled = False
        Me.clstClients.IntegralHeight = False
        Me.clstClients.Location = New System.Drawing.Point(9, 22)
        Me.clstClients.Name = "clstClients"
        Me.clstClients.Size = New System.Drawing.Size(263, 372)
        Me.clstClients.Sorted = False
        Me.clstClients.TabIndex = 4
        Me.clstClients.ThreeDCheckBoxes = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Clients:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Controls.Add(Me.dgMain)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(742, 593)
        Me.Panel2.TabIndex = 2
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
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = Nothing
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colClient, Me.colPayeeTypeName, Me.colPayee, Me.colDescription, Me.colCategory, Me.colAmount, Me.colLastUsed})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.DisableReorder = False
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.MultiSelect = True
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = False
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = True
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(742, 558)
        Me.dgMain.TabIndex = 1
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'colCheck
        '
        Me.colCheck.HeaderText = "Select"
        Me.colCheck.MinimumWidth = 30
        Me.colCheck.Name = "colCheck"
        Me.colCheck.Width = 30
        '
        'colClient
        '
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colClient.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colPayeeTypeName
        '
        Me.colPayeeTypeName.HeaderText = "Payee Type"
        Me.colPayeeTypeName.Name = "colPayeeTypeName"
        Me.colPayeeTypeName.ReadOnly = True
        '
        'colPayee
        '
        Me.colPayee.HeaderText = "Payee"
        Me.colPayee.Name = "colPayee"
        Me.colPayee.ReadOnly = True
        Me.colPayee.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colPayee.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colDescription
        '
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        '
        'colCategory
        '
        Me.colCategory.HeaderText = "Category"
        Me.colCategory.Name = "colCategory"
        Me.colCategory.ReadOnly = True
        '
        'colAmount
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "C2"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        Me.colAmount.ReadOnly = True
        '
        'colLastUsed
        '
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colLastUsed.DefaultCellStyle = DataGridViewCellStyle4
        Me.colLastUsed.HeaderText = "Last Used"
        Me.colLastUsed.Name = "colLastUsed"
        Me.colLastUsed.ReadOnly = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewLineItemsToolStripMenuItem, Me.EditDescriptionToolStripMenuItem, Me.EditScheduleToolStripMenuItem, Me.UsePreviousAmountsToolStripMenuItem, Me.ToolStripMenuItem1, Me.RemoveFromRecurringListToolStripMenuItem, Me.GenerateInvoiceToolStripMenuItem, Me.ToolStripSeparator1, Me.mniPrint})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(256, 170)
        '
        'ViewLineItemsToolStripMenuItem
        '
        Me.ViewLineItemsToolStripMenuItem.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold)
        Me.ViewLineItemsToolStripMenuItem.Name = "ViewLineItemsToolStripMenuItem"
        Me.ViewLineItemsToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.ViewLineItemsToolStripMenuItem.Text = "View Line Items"
        '
        'EditDescriptionToolStripMenuItem
        '
        Me.EditDescriptionToolStripMenuItem.Name = "EditDescriptionToolStripMenuItem"
        Me.EditDescriptionToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.EditDescriptionToolStripMenuItem.Text = "Edit Description"
        '
        'EditScheduleToolStripMenuItem
        '
        Me.EditScheduleToolStripMenuItem.Name = "EditScheduleToolStripMenuItem"
        Me.EditScheduleToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.EditScheduleToolStripMenuItem.Text = "Edit Schedule"
        '
        'UsePreviousAmountsToolStripMenuItem
        '
        Me.UsePreviousAmountsToolStripMenuItem.Name = "UsePreviousAmountsToolStripMenuItem"
        Me.UsePreviousAmountsToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.UsePreviousAmountsToolStripMenuItem.Text = "Use Previous Amounts"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(252, 6)
        '
        'RemoveFromRecurringListToolStripMenuItem
        '
        Me.RemoveFromRecurringListToolStripMenuItem.Name = "RemoveFromRecurringListToolStripMenuItem"
        Me.RemoveFromRecurringListToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.RemoveFromRecurringListToolStripMenuItem.Text = "Remove from Memorized Invoices"
        '
        'GenerateInvoiceToolStripMenuItem
        '
        Me.GenerateInvoiceToolStripMenuItem.Name = "GenerateInvoiceToolStripMenuItem"
        Me.GenerateInvoiceToolStripMenuItem.Size = New System.Drawing.Size(255, 22)
        Me.GenerateInvoiceToolStripMenuItem.Text = "Generate Invoice"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(252, 6)
        '
        'mniPrint
        '
        Me.mniPrint.Name = "mniPrint"
        Me.mniPrint.Size = New System.Drawing.Size(255, 22)
        Me.mniPrint.Text = "Print List"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.DjButton1)
        Me.Panel3.Controls.Add(Me.btnPrint)
        Me.Panel3.Controls.Add(Me.btnGenerateInvoices)
        Me.Panel3.Controls.Add(Me.btnClose)
        Me.Panel3.Location = New System.Drawing.Point(0, 558)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(742, 35)
        Me.Panel3.TabIndex = 2
        '
        'DjButton1
        '
        Me.DjButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DjButton1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.DjButton1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.DjButton1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DjButton1.ImageKey = ""
        Me.DjButton1.ImageOptions.ImageIndex = 5
        Me.DjButton1.ImageOptions.ImageList = Me.ImageList1
        Me.DjButton1.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.DjButton1.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.DjButton1.Location = New System.Drawing.Point(321, 3)
        Me.DjButton1.Name = "DjButton1"
        Me.DjButton1.Size = New System.Drawing.Size(178, 27)
        Me.DjButton1.TabIndex = 44
        Me.DjButton1.Text = "Remove Checked Invoices"
        Me.DjButton1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DjButton1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.DjButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.DjButton1.UseVisualStyleBackColor = False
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
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.ImageKey = ""
        Me.btnPrint.ImageOptions.ImageIndex = 0
        Me.btnPrint.ImageOptions.ImageList = Me.ImageList2
        Me.btnPrint.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnPrint.Location = New System.Drawing.Point(4, 6)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(28, 24)
        Me.btnPrint.TabIndex = 43
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "PrintHS.bmp")
        '
        'btnGenerateInvoices
        '
        Me.btnGenerateInvoices.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateInvoices.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerateInvoices.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.ImageKey = ""
        Me.btnGenerateInvoices.ImageOptions.ImageIndex = 3
        Me.btnGenerateInvoices.ImageOptions.ImageList = Me.ImageList1
        Me.btnGenerateInvoices.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnGenerateInvoices.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnGenerateInvoices.Location = New System.Drawing.Point(516, 3)
        Me.btnGenerateInvoices.Name = "btnGenerateInvoices"
        Me.btnGenerateInvoices.Size = New System.Drawing.Size(140, 27)
        Me.btnGenerateInvoices.TabIndex = 41
        Me.btnGenerateInvoices.Text = " Generate Invoices"
        Me.btnGenerateInvoices.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnGenerateInvoices.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(662, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 42
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.HeaderText = ""
        Me.DataGridViewCheckBoxColumn1.MinimumWidth = 30
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 30
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "Client"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "Payee Type"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "Payee"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "Category"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn6.HeaderText = "Amount"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "Last Used"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'frmRecurringInvoices
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1027, 593)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRecurringInvoices"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Memorized Invoices"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkClntUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClntUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClntCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClntCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchedule.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpLastUsedBefore.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpLastUsedBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastUsedBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstCategories, System.ComponentModel.ISupportInitialize).EndInit()
        Me.mnuCategories.ResumeLayout(False)
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        CType(Me.DjButton1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGenerateInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
