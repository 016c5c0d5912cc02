<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecurringWorkOrders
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecurringWorkOrders))
        Me.Panel1 = New DevExpress.XtraEditors.PanelControl()
        Me.chkCatUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCatCheckAll = New ControlsLib.TGCheckBox()
        Me.chkClientUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkClientCheckAll = New ControlsLib.TGCheckBox()
        Me.chkSchedule = New ControlsLib.TGCheckBox()
        Me.dpLastUsedBefore = New ControlsLib.BMDatePicker()
        Me.chkLastUsedBefore = New ControlsLib.TGCheckBox()
        Me.clstCategories = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.clstClients = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLocation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMaintCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMaintItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendor = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRecurrenceCategory = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastUsed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveFromRecurringListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateMaintItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New DevExpress.XtraEditors.PanelControl()
        Me.btnGenerateInvoices = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.splitMain = New DevExpress.XtraEditors.SplitContainerControl()
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.chkCatUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCatCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClientCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchedule.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpLastUsedBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpLastUsedBefore.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dpLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastUsedBefore, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstCategories, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.btnGenerateInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Appearance.Options.UseBackColor = True
        Me.Panel1.Controls.Add(Me.chkCatUncheckAll)
        Me.Panel1.Controls.Add(Me.chkCatCheckAll)
        Me.Panel1.Controls.Add(Me.chkClientUncheckAll)
        Me.Panel1.Controls.Add(Me.chkClientCheckAll)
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
        Me.Panel1.Size = New System.Drawing.Size(224, 556)
        Me.Panel1.TabIndex = 0
        '
        'chkCatUncheckAll
        '
        Me.chkCatUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCatUncheckAll.AutoCheck = False
        Me.chkCatUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCatUncheckAll.Location = New System.Drawing.Point(198, 372)
        Me.chkCatUncheckAll.Name = "chkCatUncheckAll"
        Me.chkCatUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCatUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCatUncheckAll.Properties.Caption = ""
        Me.chkCatUncheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkCatUncheckAll.TabIndex = 19
        Me.chkCatUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCatUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCatCheckAll
        '
        Me.chkCatCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCatCheckAll.AutoCheck = False
        Me.chkCatCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCatCheckAll.EditValue = True
        Me.chkCatCheckAll.Location = New System.Drawing.Point(175, 372)
        Me.chkCatCheckAll.Name = "chkCatCheckAll"
        Me.chkCatCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCatCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCatCheckAll.Properties.Caption = ""
        Me.chkCatCheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkCatCheckAll.TabIndex = 18
        Me.chkCatCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCatCheckAll.UseVisualStyleBackColor = False
        '
        'chkClientUncheckAll
        '
        Me.chkClientUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkClientUncheckAll.AutoCheck = False
        Me.chkClientUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientUncheckAll.Location = New System.Drawing.Point(198, 3)
        Me.chkClientUncheckAll.Name = "chkClientUncheckAll"
        Me.chkClientUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientUncheckAll.Properties.Caption = ""
        Me.chkClientUncheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkClientUncheckAll.TabIndex = 17
        Me.chkClientUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientUncheckAll.UseVisualStyleBackColor = False
        '
        'chkClientCheckAll
        '
        Me.chkClientCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkClientCheckAll.AutoCheck = False
        Me.chkClientCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientCheckAll.EditValue = True
        Me.chkClientCheckAll.Location = New System.Drawing.Point(175, 3)
        Me.chkClientCheckAll.Name = "chkClientCheckAll"
        Me.chkClientCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClientCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkClientCheckAll.Properties.Caption = ""
        Me.chkClientCheckAll.Size = New System.Drawing.Size(17, 19)
        Me.chkClientCheckAll.TabIndex = 16
        Me.chkClientCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClientCheckAll.UseVisualStyleBackColor = False
        '
        'chkSchedule
        '
        Me.chkSchedule.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkSchedule.AutoCheck = False
        Me.chkSchedule.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSchedule.EditValue = True
        Me.chkSchedule.Location = New System.Drawing.Point(9, 531)
        Me.chkSchedule.Name = "chkSchedule"
        Me.chkSchedule.Properties.Caption = "Current Items on Schedule"
        Me.chkSchedule.Size = New System.Drawing.Size(151, 19)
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
        Me.dpLastUsedBefore.Enabled = False
        Me.dpLastUsedBefore.Format = Nothing
        Me.dpLastUsedBefore.Location = New System.Drawing.Point(118, 506)
        Me.dpLastUsedBefore.Name = "dpLastUsedBefore"
        Me.dpLastUsedBefore.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpLastUsedBefore.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dpLastUsedBefore.Properties.NullText = " "
        Me.dpLastUsedBefore.ShowCheckBox = False
        Me.dpLastUsedBefore.Size = New System.Drawing.Size(83, 20)
        Me.dpLastUsedBefore.TabIndex = 9
        '
        'chkLastUsedBefore
        '
        Me.chkLastUsedBefore.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkLastUsedBefore.AutoCheck = False
        Me.chkLastUsedBefore.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastUsedBefore.Location = New System.Drawing.Point(9, 508)
        Me.chkLastUsedBefore.Name = "chkLastUsedBefore"
        Me.chkLastUsedBefore.Properties.Caption = "Last Used Before:"
        Me.chkLastUsedBefore.Size = New System.Drawing.Size(111, 19)
        Me.chkLastUsedBefore.TabIndex = 8
        Me.chkLastUsedBefore.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastUsedBefore.UseVisualStyleBackColor = False
        '
        'clstCategories
        '
        Me.clstCategories.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstCategories.CheckOnClick = True
        Me.clstCategories.FormattingEnabled = False
        Me.clstCategories.IntegralHeight = False
        Me.clstCategories.Location = New System.Drawing.Point(9, 391)
        Me.clstCategories.Name = "clstCategories"
        Me.clstCategories.Size = New System.Drawing.Size(206, 100)
        Me.clstCategories.Sorted = False
        Me.clstCategories.TabIndex = 7
        Me.clstCategories.ThreeDCheckBoxes = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 375)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Categories:"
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
        Me.clstClients.Size = New System.Drawing.Size(206, 324)
        Me.clstClients.Sorted = False
        Me.clstClients.TabIndex = 4
        Me.clstClients.ThreeDCheckBoxes = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Clients:"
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
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.AliceBlue
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = Nothing
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colClient, Me.colLocation, Me.colMaintCategory, Me.colMaintItem, Me.colVendor, Me.colRecurrenceCategory, Me.colLastUsed})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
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
        Me.dgMain.Size = New System.Drawing.Size(657, 521)
        Me.dgMain.TabIndex = 1
        '
        'colCheck
        '
        Me.colCheck.HeaderText = ""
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
        'colLocation
        '
        Me.colLocation.HeaderText = "Location"
        Me.colLocation.Name = "colLocation"
        Me.colLocation.ReadOnly = True
        '
        'colMaintCategory
        '
        Me.colMaintCategory.HeaderText = "Maint. Category"
        Me.colMaintCategory.Name = "colMaintCategory"
        Me.colMaintCategory.ReadOnly = True
        '
        'colMaintItem
        '
        Me.colMaintItem.HeaderText = "Maint. Item"
        Me.colMaintItem.Name = "colMaintItem"
        Me.colMaintItem.ReadOnly = True
        Me.colMaintItem.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colMaintItem.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colVendor
        '
        Me.colVendor.HeaderText = "Vendor"
        Me.colVendor.Name = "colVendor"
        Me.colVendor.ReadOnly = True
        '
        'colRecurrenceCategory
        '
        Me.colRecurrenceCategory.HeaderText = "Category"
        Me.colRecurrenceCategory.Name = "colRecurrenceCategory"
        Me.colRecurrenceCategory.ReadOnly = True
        '
        'colLastUsed
        '
        Me.colLastUsed.HeaderText = "Last Used"
        Me.colLastUsed.Name = "colLastUsed"
        Me.colLastUsed.ReadOnly = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveFromRecurringListToolStripMenuItem, Me.GenerateMaintItemToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(305, 48)
        '
        'RemoveFromRecurringListToolStripMenuItem
        '
        Me.RemoveFromRecurringListToolStripMenuItem.Name = "RemoveFromRecurringListToolStripMenuItem"
        Me.RemoveFromRecurringListToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.RemoveFromRecurringListToolStripMenuItem.Text = "Remove from Memorized Maintenance Items"
        '
        'GenerateMaintItemToolStripMenuItem
        '
        Me.GenerateMaintItemToolStripMenuItem.Name = "GenerateMaintItemToolStripMenuItem"
        Me.GenerateMaintItemToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.GenerateMaintItemToolStripMenuItem.Text = "Generate Maintenance Item"
        '
        'Panel3
        '
        Me.Panel3.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Appearance.Options.UseBackColor = True
        Me.Panel3.Controls.Add(Me.btnGenerateInvoices)
        Me.Panel3.Controls.Add(Me.btnClose)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel3.Location = New System.Drawing.Point(0, 521)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(657, 35)
        Me.Panel3.TabIndex = 2
        '
        'btnGenerateInvoices
        '
        Me.btnGenerateInvoices.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnGenerateInvoices.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGenerateInvoices.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.ImageIndex = 3
        Me.btnGenerateInvoices.ImageKey = ""
        Me.btnGenerateInvoices.ImageList = Me.ImageList1
        Me.btnGenerateInvoices.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnGenerateInvoices.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnGenerateInvoices.Location = New System.Drawing.Point(415, 3)
        Me.btnGenerateInvoices.Name = "btnGenerateInvoices"
        Me.btnGenerateInvoices.Size = New System.Drawing.Size(156, 27)
        Me.btnGenerateInvoices.TabIndex = 41
        Me.btnGenerateInvoices.Text = " Generate Maint. Items"
        Me.btnGenerateInvoices.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGenerateInvoices.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnGenerateInvoices.UseVisualStyleBackColor = False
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
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(577, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 42
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Location = New System.Drawing.Point(0, 0)
        Me.splitMain.Name = "splitMain"
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.Panel1)
        Me.splitMain.Panel1.Text = "Panel1"
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.dgMain)
        Me.splitMain.Panel2.Controls.Add(Me.Panel3)
        Me.splitMain.Panel2.Text = "Panel2"
        Me.splitMain.Size = New System.Drawing.Size(886, 556)
        Me.splitMain.SplitterPosition = 224
        Me.splitMain.TabIndex = 3
        Me.splitMain.Text = "SplitContainerControl1"
        '
        'frmRecurringWorkOrders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(886, 556)
        Me.Controls.Add(Me.splitMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRecurringWorkOrders"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Memorized Maintenance Items"
        CType(Me.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkCatUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCatCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClientCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchedule.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpLastUsedBefore.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dpLastUsedBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastUsedBefore.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastUsedBefore, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstCategories, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.Panel3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        CType(Me.btnGenerateInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents chkSchedule As ControlsLib.TGCheckBox
    Private WithEvents dpLastUsedBefore As ControlsLib.BMDatePicker
    Private WithEvents chkLastUsedBefore As ControlsLib.TGCheckBox
    Private WithEvents clstCategories As ControlsLib.TGCheckedListBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents clstClients As ControlsLib.TGCheckedListBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents dgMain As ControlsLib.DJDataGridView
    Private WithEvents Panel3 As DevExpress.XtraEditors.PanelControl
    Private WithEvents btnGenerateInvoices As ControlsLib.DJButton
    Private WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Private WithEvents RemoveFromRecurringListToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents GenerateMaintItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents colCheck As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents colClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colLocation As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colMaintCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colMaintItem As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colVendor As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colRecurrenceCategory As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colLastUsed As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Panel1 As DevExpress.XtraEditors.PanelControl
    Private WithEvents splitMain As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents chkClientUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkClientCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCatUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCatCheckAll As ControlsLib.TGCheckBox
End Class
