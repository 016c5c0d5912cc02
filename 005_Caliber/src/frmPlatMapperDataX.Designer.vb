<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPlatMapperDataX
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlatMapperDataX))
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.tsbMappingTypes = New System.Windows.Forms.ToolStripDropDownButton()
        Me.UnitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommonAreaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AssetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubGroupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.LotNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddressUnitFirstToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UnitNumberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colMain = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMappingTypes, Me.ToolStripDropDownButton1})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(186, 25)
        Me.ToolStrip2.TabIndex = 3
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'tsbMappingTypes
        '
        Me.tsbMappingTypes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbMappingTypes.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UnitToolStripMenuItem, Me.CommonAreaToolStripMenuItem, Me.AssetToolStripMenuItem, Me.SubGroupToolStripMenuItem})
        Me.tsbMappingTypes.Image = CType(resources.GetObject("tsbMappingTypes.Image"), System.Drawing.Image)
        Me.tsbMappingTypes.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMappingTypes.Name = "tsbMappingTypes"
        Me.tsbMappingTypes.Size = New System.Drawing.Size(97, 22)
        Me.tsbMappingTypes.Text = "Mapping Type"
        '
        'UnitToolStripMenuItem
        '
        Me.UnitToolStripMenuItem.Checked = True
        Me.UnitToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.UnitToolStripMenuItem.Name = "UnitToolStripMenuItem"
        Me.UnitToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.UnitToolStripMenuItem.Text = "Unit"
        '
        'CommonAreaToolStripMenuItem
        '
        Me.CommonAreaToolStripMenuItem.Name = "CommonAreaToolStripMenuItem"
        Me.CommonAreaToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.CommonAreaToolStripMenuItem.Text = "Common Area"
        '
        'AssetToolStripMenuItem
        '
        Me.AssetToolStripMenuItem.Name = "AssetToolStripMenuItem"
        Me.AssetToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.AssetToolStripMenuItem.Text = "Asset"
        '
        'SubGroupToolStripMenuItem
        '
        Me.SubGroupToolStripMenuItem.Name = "SubGroupToolStripMenuItem"
        Me.SubGroupToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SubGroupToolStripMenuItem.Text = "Sub-Group"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LotNumberToolStripMenuItem, Me.AddressToolStripMenuItem, Me.AddressUnitFirstToolStripMenuItem, Me.UnitNumberToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(57, 22)
        Me.ToolStripDropDownButton1.Text = "Sort by"
        '
        'LotNumberToolStripMenuItem
        '
        Me.LotNumberToolStripMenuItem.Checked = True
        Me.LotNumberToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LotNumberToolStripMenuItem.Name = "LotNumberToolStripMenuItem"
        Me.LotNumberToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.LotNumberToolStripMenuItem.Text = "Lot Number"
        '
        'AddressToolStripMenuItem
        '
        Me.AddressToolStripMenuItem.Name = "AddressToolStripMenuItem"
        Me.AddressToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.AddressToolStripMenuItem.Text = "Address"
        '
        'AddressUnitFirstToolStripMenuItem
        '
        Me.AddressUnitFirstToolStripMenuItem.Name = "AddressUnitFirstToolStripMenuItem"
        Me.AddressUnitFirstToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.AddressUnitFirstToolStripMenuItem.Text = "Address (show Unit # first)"
        '
        'UnitNumberToolStripMenuItem
        '
        Me.UnitNumberToolStripMenuItem.Name = "UnitNumberToolStripMenuItem"
        Me.UnitNumberToolStripMenuItem.Size = New System.Drawing.Size(213, 22)
        Me.UnitNumberToolStripMenuItem.Text = "Unit Number"
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeColumns = False
        Me.dgMain.AllowUserToResizeRows = False
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.ColumnHeadersHeight = 14
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgMain.ColumnHeadersVisible = False
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colMain})
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.Location = New System.Drawing.Point(0, 25)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowTemplate.Height = 14
        Me.dgMain.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(186, 492)
        Me.dgMain.TabIndex = 4
        '
        'colMain
        '
        Me.colMain.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colMain.HeaderText = ""
        Me.colMain.Name = "colMain"
        Me.colMain.ReadOnly = True
        '
        'frmPlatMapperDataX
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(186, 517)
        Me.Controls.Add(Me.dgMain)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPlatMapperData"
        Me.Text = "Plat Mapper Data"
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbMappingTypes As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents UnitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommonAreaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AssetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SubGroupToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents LotNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddressUnitFirstToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UnitNumberToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dgMain As System.Windows.Forms.DataGridView
    Friend WithEvents colMain As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
