<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMaintenanceCompany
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMaintenanceCompany))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgVendors = New ControlsLib.DJWindowsDataGridView()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorLocation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuVendors = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddVendorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveVendorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManageVendorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgEmployees = New ControlsLib.DJWindowsDataGridView()
        Me.colEmployeeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEmployeeHourlyRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuEmployees = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddEmployeeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditEmployeeHourlyRateToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveEmployeeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ManageUsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.dgMaterials = New ControlsLib.DJWindowsDataGridView()
        Me.colMPartNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnitPrice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuMaterials = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl2 = New DevExpress.XtraBars.BarDockControl()
        Me.ManageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VendorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CategoriesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LocationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSalesTaxCode = New ControlsLib.DJTextBox()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl1 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl3 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl4 = New DevExpress.XtraBars.BarDockControl()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barMain = New DevExpress.XtraBars.Bar()
        Me.bbManage = New DevExpress.XtraBars.BarButtonItem()
        Me.popManageDrop = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbiVendors = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiCategories = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiLocations = New DevExpress.XtraBars.BarButtonItem()
        Me.BarDockControl5 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl6 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl7 = New DevExpress.XtraBars.BarDockControl()
        Me.BarDockControl8 = New DevExpress.XtraBars.BarDockControl()
        CType(Me.dgVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuVendors.SuspendLayout()
        CType(Me.dgEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuEmployees.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMaterials, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuMaterials.SuspendLayout()
        CType(Me.txtSalesTaxCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popManageDrop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(4, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Company Vendors:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(297, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Contacts (Employees):"
        '
        'dgVendors
        '
        Me.dgVendors.AllowUserToAddRows = False
        Me.dgVendors.AllowUserToDeleteRows = False
        Me.dgVendors.AllowUserToResizeRows = False
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.AliceBlue
        Me.dgVendors.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle4
        Me.dgVendors.BackgroundColor = System.Drawing.Color.White
        Me.dgVendors.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgVendors.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgVendors.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgVendors.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgVendors.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colVendorName, Me.colVendorLocation})
        Me.dgVendors.ContextMenuStrip = Me.cmnuVendors
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgVendors.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgVendors.EnableHeadersVisualStyles = False
        Me.dgVendors.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgVendors.Location = New System.Drawing.Point(7, 47)
        Me.dgVendors.MultiSelect = False
        Me.dgVendors.Name = "dgVendors"
        Me.dgVendors.ReadOnly = True
        Me.dgVendors.RowHeadersVisible = False
        Me.dgVendors.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgVendors.Size = New System.Drawing.Size(274, 99)
        Me.dgVendors.TabIndex = 3
        '
        'colVendorName
        '
        Me.colVendorName.HeaderText = "Vendor"
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.ReadOnly = True
        '
        'colVendorLocation
        '
        Me.colVendorLocation.HeaderText = "Location"
        Me.colVendorLocation.Name = "colVendorLocation"
        Me.colVendorLocation.ReadOnly = True
        '
        'cmnuVendors
        '
        Me.cmnuVendors.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddVendorToolStripMenuItem, Me.RemoveVendorToolStripMenuItem, Me.ToolStripMenuItem2, Me.ManageVendorsToolStripMenuItem})
        Me.cmnuVendors.Name = "cmnuVendors"
        Me.cmnuVendors.Size = New System.Drawing.Size(164, 76)
        '
        'AddVendorToolStripMenuItem
        '
        Me.AddVendorToolStripMenuItem.Name = "AddVendorToolStripMenuItem"
        Me.AddVendorToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.AddVendorToolStripMenuItem.Text = "Add Vendor"
        '
        'RemoveVendorToolStripMenuItem
        '
        Me.RemoveVendorToolStripMenuItem.Name = "RemoveVendorToolStripMenuItem"
        Me.RemoveVendorToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.RemoveVendorToolStripMenuItem.Text = "Remove Vendor"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(160, 6)
        '
        'ManageVendorsToolStripMenuItem
        '
        Me.ManageVendorsToolStripMenuItem.Name = "ManageVendorsToolStripMenuItem"
        Me.ManageVendorsToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ManageVendorsToolStripMenuItem.Text = "Manage Vendors"
        '
        'dgEmployees
        '
        Me.dgEmployees.AllowUserToAddRows = False
        Me.dgEmployees.AllowUserToDeleteRows = False
        Me.dgEmployees.AllowUserToResizeRows = False
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.AliceBlue
        Me.dgEmployees.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
        Me.dgEmployees.BackgroundColor = System.Drawing.Color.White
        Me.dgEmployees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgEmployees.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgEmployees.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgEmployees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgEmployees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colEmployeeName, Me.colEmployeeHourlyRate})
        Me.dgEmployees.ContextMenuStrip = Me.cmnuEmployees
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgEmployees.DefaultCellStyle = DataGridViewCellStyle6
        Me.dgEmployees.EnableHeadersVisualStyles = False
        Me.dgEmployees.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgEmployees.Location = New System.Drawing.Point(300, 47)
        Me.dgEmployees.MultiSelect = False
        Me.dgEmployees.Name = "dgEmployees"
        Me.dgEmployees.ReadOnly = True
        Me.dgEmployees.RowHeadersVisible = False
        Me.dgEmployees.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgEmployees.Size = New System.Drawing.Size(208, 99)
        Me.dgEmployees.TabIndex = 4
        '
        'colEmployeeName
        '
        Me.colEmployeeName.HeaderText = "Name"
        Me.colEmployeeName.Name = "colEmployeeName"
        Me.colEmployeeName.ReadOnly = True
        '
        'colEmployeeHourlyRate
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colEmployeeHourlyRate.DefaultCellStyle = DataGridViewCellStyle8
        Me.colEmployeeHourlyRate.HeaderText = "Hourly Rate"
        Me.colEmployeeHourlyRate.Name = "colEmployeeHourlyRate"
        Me.colEmployeeHourlyRate.ReadOnly = True
        Me.colEmployeeHourlyRate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cmnuEmployees
        '
        Me.cmnuEmployees.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddEmployeeToolStripMenuItem, Me.EditEmployeeHourlyRateToolStripMenuItem, Me.RemoveEmployeeToolStripMenuItem, Me.ToolStripMenuItem1, Me.ManageUsersToolStripMenuItem})
        Me.cmnuEmployees.Name = "cmnuEmployees"
        Me.cmnuEmployees.Size = New System.Drawing.Size(209, 98)
        '
        'AddEmployeeToolStripMenuItem
        '
        Me.AddEmployeeToolStripMenuItem.Name = "AddEmployeeToolStripMenuItem"
        Me.AddEmployeeToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.AddEmployeeToolStripMenuItem.Text = "Add Vendor Contact"
        '
        'EditEmployeeHourlyRateToolStripMenuItem
        '
        Me.EditEmployeeHourlyRateToolStripMenuItem.Name = "EditEmployeeHourlyRateToolStripMenuItem"
        Me.EditEmployeeHourlyRateToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.EditEmployeeHourlyRateToolStripMenuItem.Text = "Edit Hourly Rate"
        '
        'RemoveEmployeeToolStripMenuItem
        '
        Me.RemoveEmployeeToolStripMenuItem.Name = "RemoveEmployeeToolStripMenuItem"
        Me.RemoveEmployeeToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.RemoveEmployeeToolStripMenuItem.Text = "Remove Vendor Contact"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(205, 6)
        '
        'ManageUsersToolStripMenuItem
        '
        Me.ManageUsersToolStripMenuItem.Name = "ManageUsersToolStripMenuItem"
        Me.ManageUsersToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ManageUsersToolStripMenuItem.Text = "Manage Vendor Contacts"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(354, 335)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 23
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(434, 335)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 24
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'dgMaterials
        '
        Me.dgMaterials.AllowUserToAddRows = False
        Me.dgMaterials.AllowUserToDeleteRows = False
        Me.dgMaterials.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.AliceBlue
        Me.dgMaterials.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgMaterials.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgMaterials.BackgroundColor = System.Drawing.Color.White
        Me.dgMaterials.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgMaterials.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMaterials.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgMaterials.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMaterials.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colMPartNo, Me.colMDescription, Me.colUnitPrice})
        Me.dgMaterials.ContextMenuStrip = Me.cmnuMaterials
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMaterials.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgMaterials.EnableHeadersVisualStyles = False
        Me.dgMaterials.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgMaterials.Location = New System.Drawing.Point(7, 180)
        Me.dgMaterials.MultiSelect = False
        Me.dgMaterials.Name = "dgMaterials"
        Me.dgMaterials.ReadOnly = True
        Me.dgMaterials.RowHeadersVisible = False
        Me.dgMaterials.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMaterials.Size = New System.Drawing.Size(501, 142)
        Me.dgMaterials.TabIndex = 26
        '
        'colMPartNo
        '
        Me.colMPartNo.HeaderText = "Part No."
        Me.colMPartNo.Name = "colMPartNo"
        Me.colMPartNo.ReadOnly = True
        '
        'colMDescription
        '
        Me.colMDescription.HeaderText = "Description"
        Me.colMDescription.Name = "colMDescription"
        Me.colMDescription.ReadOnly = True
        '
        'colUnitPrice
        '
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colUnitPrice.DefaultCellStyle = DataGridViewCellStyle11
        Me.colUnitPrice.HeaderText = "Unit Price"
        Me.colUnitPrice.Name = "colUnitPrice"
        Me.colUnitPrice.ReadOnly = True
        Me.colUnitPrice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'cmnuMaterials
        '
        Me.cmnuMaterials.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItemToolStripMenuItem, Me.EditItemToolStripMenuItem, Me.RemoveItemToolStripMenuItem})
        Me.cmnuMaterials.Name = "cmnuMaterials"
        Me.cmnuMaterials.Size = New System.Drawing.Size(145, 70)
        '
        'AddItemToolStripMenuItem
        '
        Me.AddItemToolStripMenuItem.Name = "AddItemToolStripMenuItem"
        Me.AddItemToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.AddItemToolStripMenuItem.Text = "Add Item"
        '
        'EditItemToolStripMenuItem
        '
        Me.EditItemToolStripMenuItem.Name = "EditItemToolStripMenuItem"
        Me.EditItemToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.EditItemToolStripMenuItem.Text = "Edit Item"
        '
        'RemoveItemToolStripMenuItem
        '
        Me.RemoveItemToolStripMenuItem.Name = "RemoveItemToolStripMenuItem"
        Me.RemoveItemToolStripMenuItem.Size = New System.Drawing.Size(144, 22)
        Me.RemoveItemToolStripMenuItem.Text = "Remove Item"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(4, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(164, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Standard Materials/Services List:"
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 3)
        Me.barDockControlBottom.Size = New System.Drawing.Size(515, 0)
        '
        'BarDockControl2
        '
        Me.BarDockControl2.CausesValidation = False
        Me.BarDockControl2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl2.Location = New System.Drawing.Point(0, 3)
        Me.BarDockControl2.Size = New System.Drawing.Size(515, 29)
        '
        'ManageToolStripMenuItem
        '
        Me.ManageToolStripMenuItem.AccessibleName = ""
        Me.ManageToolStripMenuItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ManageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VendorsToolStripMenuItem, Me.CategoriesToolStripMenuItem, Me.LocationsToolStripMenuItem})
        Me.ManageToolStripMenuItem.Name = "ManageToolStripMenuItem"
        Me.ManageToolStripMenuItem.Size = New System.Drawing.Size(62, 28)
        Me.ManageToolStripMenuItem.Text = "Manage"
        '
        'VendorsToolStripMenuItem
        '
        Me.VendorsToolStripMenuItem.Name = "VendorsToolStripMenuItem"
        Me.VendorsToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.VendorsToolStripMenuItem.Text = "Vendors"
        '
        'CategoriesToolStripMenuItem
        '
        Me.CategoriesToolStripMenuItem.Name = "CategoriesToolStripMenuItem"
        Me.CategoriesToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.CategoriesToolStripMenuItem.Text = "Categories"
        '
        'LocationsToolStripMenuItem
        '
        Me.LocationsToolStripMenuItem.Name = "LocationsToolStripMenuItem"
        Me.LocationsToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.LocationsToolStripMenuItem.Text = "Tax Types"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(4, 342)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(85, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Sales Tax Code:"
        '
        'txtSalesTaxCode
        '
        Me.txtSalesTaxCode.AcceptsReturn = False
        Me.txtSalesTaxCode.AutoCompleteCustomSource = Nothing
        Me.txtSalesTaxCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSalesTaxCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSalesTaxCode.Location = New System.Drawing.Point(91, 339)
        Me.txtSalesTaxCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSalesTaxCode.Name = "txtSalesTaxCode"
        Me.txtSalesTaxCode.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtSalesTaxCode.ShortCutsEnabled = False
        Me.txtSalesTaxCode.Size = New System.Drawing.Size(100, 20)
        Me.txtSalesTaxCode.TabIndex = 30
        Me.txtSalesTaxCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 22)
        Me.barDockControlTop.Size = New System.Drawing.Size(515, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 22)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 346)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(515, 22)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 346)
        '
        'BarDockControl1
        '
        Me.BarDockControl1.CausesValidation = False
        Me.BarDockControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl1.Location = New System.Drawing.Point(0, 22)
        Me.BarDockControl1.Size = New System.Drawing.Size(515, 0)
        '
        'BarDockControl3
        '
        Me.BarDockControl3.CausesValidation = False
        Me.BarDockControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl3.Location = New System.Drawing.Point(0, 22)
        Me.BarDockControl3.Size = New System.Drawing.Size(0, 346)
        '
        'BarDockControl4
        '
        Me.BarDockControl4.CausesValidation = False
        Me.BarDockControl4.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl4.Location = New System.Drawing.Point(515, 22)
        Me.BarDockControl4.Size = New System.Drawing.Size(0, 346)
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.barMain})
        Me.BarManager1.DockControls.Add(Me.BarDockControl5)
        Me.BarManager1.DockControls.Add(Me.BarDockControl6)
        Me.BarManager1.DockControls.Add(Me.BarDockControl7)
        Me.BarManager1.DockControls.Add(Me.BarDockControl8)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbManage, Me.bbiVendors, Me.bbiCategories, Me.bbiLocations})
        Me.BarManager1.MainMenu = Me.barMain
        Me.BarManager1.MaxItemId = 4
        '
        'barMain
        '
        Me.barMain.BarName = "Main menu"
        Me.barMain.DockCol = 0
        Me.barMain.DockRow = 0
        Me.barMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.barMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbManage)})
        Me.barMain.OptionsBar.AllowQuickCustomization = False
        Me.barMain.OptionsBar.DisableCustomization = True
        Me.barMain.OptionsBar.DrawDragBorder = False
        Me.barMain.OptionsBar.MultiLine = True
        Me.barMain.OptionsBar.UseWholeRow = True
        Me.barMain.Text = "Main menu"
        '
        'bbManage
        '
        Me.bbManage.ActAsDropDown = True
        Me.bbManage.AllowDrawArrow = False
        Me.bbManage.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.bbManage.Caption = "Manage"
        Me.bbManage.DropDownControl = Me.popManageDrop
        Me.bbManage.Id = 0
        Me.bbManage.Name = "bbManage"
        '
        'popManageDrop
        '
        Me.popManageDrop.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiVendors), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiCategories), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiLocations)})
        Me.popManageDrop.Manager = Me.BarManager1
        Me.popManageDrop.Name = "popManageDrop"
        '
        'bbiVendors
        '
        Me.bbiVendors.Caption = "Vendors"
        Me.bbiVendors.Id = 1
        Me.bbiVendors.Name = "bbiVendors"
        '
        'bbiCategories
        '
        Me.bbiCategories.Caption = "Categories"
        Me.bbiCategories.Id = 2
        Me.bbiCategories.Name = "bbiCategories"
        '
        'bbiLocations
        '
        Me.bbiLocations.Caption = "Locations"
        Me.bbiLocations.Id = 3
        Me.bbiLocations.Name = "bbiLocations"
        '
        'BarDockControl5
        '
        Me.BarDockControl5.CausesValidation = False
        Me.BarDockControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.BarDockControl5.Location = New System.Drawing.Point(0, 0)
        Me.BarDockControl5.Size = New System.Drawing.Size(515, 22)
        '
        'BarDockControl6
        '
        Me.BarDockControl6.CausesValidation = False
        Me.BarDockControl6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BarDockControl6.Location = New System.Drawing.Point(0, 368)
        Me.BarDockControl6.Size = New System.Drawing.Size(515, 0)
        '
        'BarDockControl7
        '
        Me.BarDockControl7.CausesValidation = False
        Me.BarDockControl7.Dock = System.Windows.Forms.DockStyle.Left
        Me.BarDockControl7.Location = New System.Drawing.Point(0, 22)
        Me.BarDockControl7.Size = New System.Drawing.Size(0, 346)
        '
        'BarDockControl8
        '
        Me.BarDockControl8.CausesValidation = False
        Me.BarDockControl8.Dock = System.Windows.Forms.DockStyle.Right
        Me.BarDockControl8.Location = New System.Drawing.Point(515, 22)
        Me.BarDockControl8.Size = New System.Drawing.Size(0, 346)
        '
        'frmMaintenanceCompany
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(515, 368)
        Me.Controls.Add(Me.txtSalesTaxCode)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgMaterials)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dgEmployees)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dgVendors)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Controls.Add(Me.BarDockControl3)
        Me.Controls.Add(Me.BarDockControl4)
        Me.Controls.Add(Me.BarDockControl1)
        Me.Controls.Add(Me.BarDockControl7)
        Me.Controls.Add(Me.BarDockControl8)
        Me.Controls.Add(Me.BarDockControl6)
        Me.Controls.Add(Me.BarDockControl5)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMaintenanceCompany"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maintenance Company"
        CType(Me.dgVendors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuVendors.ResumeLayout(False)
        CType(Me.dgEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuEmployees.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMaterials, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuMaterials.ResumeLayout(False)
        CType(Me.txtSalesTaxCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popManageDrop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents colVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorLocation As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmnuVendors As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddVendorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveVendorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManageVendorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuEmployees As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddEmployeeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveEmployeeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ManageUsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuMaterials As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditEmployeeHourlyRateToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents colEmployeeName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEmployeeHourlyRate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMPartNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMDescription As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUnitPrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ManageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VendorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CategoriesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LocationsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtSalesTaxCode As ControlsLib.DJTextBox
    Friend WithEvents dgVendors As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgEmployees As ControlsLib.DJWindowsDataGridView
    Friend WithEvents dgMaterials As ControlsLib.DJWindowsDataGridView
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barMain As DevExpress.XtraBars.Bar
    Friend WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl7 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
    Friend WithEvents bbManage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popManageDrop As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbiVendors As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiCategories As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiLocations As DevExpress.XtraBars.BarButtonItem
End Class
