<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReserveAssetManagement
    Inherits Common_Objects.ToolboxBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReserveAssetManagement))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tcPages = New System.Windows.Forms.TabControl()
        Me.tpBanking = New System.Windows.Forms.TabPage()
        Me.dgBankingAssets = New ControlsLib.DJDataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStartDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEndDat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFiller = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpReserves = New System.Windows.Forms.TabPage()
        Me.dgReserves = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReserveType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReservesDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReserveAllocation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReserveExpriation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReserveLifespan = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReserveRemainingTIme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReserveReplacementCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpBillable = New System.Windows.Forms.TabPage()
        Me.dgBillableAssets = New ControlsLib.DJDataGridView()
        Me.colBillableAssetName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBillableType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBillableDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUnit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmountToBill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tpMaterialAssets = New System.Windows.Forms.TabPage()
        Me.dgMaterialAssets = New ControlsLib.DJDataGridView()
        Me.colMaterialNAme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMaterialType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colQuantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMaterialDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMaterialNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsbView = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbNew = New System.Windows.Forms.ToolStripButton()
        Me.tsbEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDelete = New System.Windows.Forms.ToolStripButton()
        Me.tcPages.SuspendLayout()
        Me.tpBanking.SuspendLayout()
        CType(Me.dgBankingAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpReserves.SuspendLayout()
        CType(Me.dgReserves, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpBillable.SuspendLayout()
        CType(Me.dgBillableAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpMaterialAssets.SuspendLayout()
        CType(Me.dgMaterialAssets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcPages
        '
        Me.tcPages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcPages.Controls.Add(Me.tpBanking)
        Me.tcPages.Controls.Add(Me.tpReserves)
        Me.tcPages.Controls.Add(Me.tpBillable)
        Me.tcPages.Controls.Add(Me.tpMaterialAssets)
        Me.tcPages.Location = New System.Drawing.Point(0, 0)
        Me.tcPages.Name = "tcPages"
        Me.tcPages.SelectedIndex = 3
        Me.tcPages.Size = New System.Drawing.Size(834, 516)
        Me.tcPages.TabIndex = 0
        '
        'tpBanking
        '
        Me.tpBanking.Controls.Add(Me.dgBankingAssets)
        Me.tpBanking.Location = New System.Drawing.Point(4, 22)
        Me.tpBanking.Name = "tpBanking"
        Me.tpBanking.Size = New System.Drawing.Size(826, 490)
        Me.tpBanking.TabIndex = 4
        Me.tpBanking.Text = "Banking Assets"
        '
        'dgBankingAssets
        '
        Me.dgBankingAssets.AllowGridPopupMenu = True
        Me.dgBankingAssets.AllowUserToAddRows = False
        Me.dgBankingAssets.AllowUserToDeleteRows = True
        Me.dgBankingAssets.AllowUserToEditRows = False
        Me.dgBankingAssets.AllowUserToOrderColumns = False
        Me.dgBankingAssets.AllowUserToResizeColumns = False
        Me.dgBankingAssets.AllowUserToResizeRows = False
        Me.dgBankingAssets.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgBankingAssets.AutoSelectFirstRow = True
        Me.dgBankingAssets.AutoSizeColumnsMode = Nothing
        Me.dgBankingAssets.BackGroundColor = System.Drawing.Color.Empty
        Me.dgBankingAssets.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgBankingAssets.Cells = Nothing
        Me.dgBankingAssets.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgBankingAssets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgBankingAssets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.DataGridViewTextBoxColumn19, Me.DataGridViewTextBoxColumn20, Me.DataGridViewTextBoxColumn21, Me.colStartDate, Me.colEndDat, Me.colRate, Me.colNote, Me.colFiller})
        Me.dgBankingAssets.CurrentCell = Nothing
        Me.dgBankingAssets.CustomDraw = False
        Me.dgBankingAssets.CustomSort = False
        Me.dgBankingAssets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgBankingAssets.Location = New System.Drawing.Point(0, 0)
        Me.dgBankingAssets.MultiSelect = False
        Me.dgBankingAssets.Name = "dgBankingAssets"
        Me.dgBankingAssets.ReadOnly = True
        Me.dgBankingAssets.RowHeadersVisible = False
        Me.dgBankingAssets.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgBankingAssets.Rows = CType(resources.GetObject("dgBankingAssets.Rows"), System.Collections.ArrayList)
        Me.dgBankingAssets.RowsDefaultCellStyle = Nothing
        Me.dgBankingAssets.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgBankingAssets.SelectionMode = True
        Me.dgBankingAssets.ShowEditingIcon = False
        Me.dgBankingAssets.Size = New System.Drawing.Size(826, 490)
        Me.dgBankingAssets.TabIndex = 0
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        '
        'DataGridViewTextBoxColumn19
        '
        Me.DataGridViewTextBoxColumn19.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn19.HeaderText = "Type"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        '
        'DataGridViewTextBoxColumn20
        '
        Me.DataGridViewTextBoxColumn20.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn20.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        '
        'DataGridViewTextBoxColumn21
        '
        Me.DataGridViewTextBoxColumn21.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn21.HeaderText = "GL Account"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        '
        'colStartDate
        '
        Me.colStartDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStartDate.HeaderText = "Start Date"
        Me.colStartDate.Name = "colStartDate"
        Me.colStartDate.ReadOnly = True
        '
        'colEndDat
        '
        Me.colEndDat.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colEndDat.HeaderText = "Maturity Date"
        Me.colEndDat.Name = "colEndDat"
        Me.colEndDat.ReadOnly = True
        '
        'colRate
        '
        Me.colRate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colRate.HeaderText = "Rate"
        Me.colRate.Name = "colRate"
        Me.colRate.ReadOnly = True
        '
        'colNote
        '
        Me.colNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colNote.HeaderText = "Note"
        Me.colNote.Name = "colNote"
        Me.colNote.ReadOnly = True
        '
        'colFiller
        '
        Me.colFiller.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFiller.HeaderText = ""
        Me.colFiller.Name = "colFiller"
        Me.colFiller.ReadOnly = True
        '
        'tpReserves
        '
        Me.tpReserves.Controls.Add(Me.dgReserves)
        Me.tpReserves.Location = New System.Drawing.Point(4, 22)
        Me.tpReserves.Name = "tpReserves"
        Me.tpReserves.Size = New System.Drawing.Size(826, 490)
        Me.tpReserves.TabIndex = 5
        Me.tpReserves.Text = "Reserves"
        '
        'dgReserves
        '
        Me.dgReserves.AllowGridPopupMenu = True
        Me.dgReserves.AllowUserToAddRows = False
        Me.dgReserves.AllowUserToDeleteRows = False
        Me.dgReserves.AllowUserToEditRows = False
        Me.dgReserves.AllowUserToOrderColumns = False
        Me.dgReserves.AllowUserToResizeColumns = False
        Me.dgReserves.AllowUserToResizeRows = False
        Me.dgReserves.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgReserves.AutoSelectFirstRow = True
        Me.dgReserves.AutoSizeColumnsMode = Nothing
        Me.dgReserves.BackGroundColor = System.Drawing.Color.Empty
        Me.dgReserves.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgReserves.Cells = Nothing
        Me.dgReserves.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgReserves.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgReserves.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.colReserveType, Me.colReservesDescription, Me.colReserveAllocation, Me.colReserveExpriation, Me.colReserveLifespan, Me.colReserveRemainingTIme, Me.colReserveReplacementCost, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6})
        Me.dgReserves.CurrentCell = Nothing
        Me.dgReserves.CustomDraw = False
        Me.dgReserves.CustomSort = False
        Me.dgReserves.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgReserves.Location = New System.Drawing.Point(0, 0)
        Me.dgReserves.MultiSelect = False
        Me.dgReserves.Name = "dgReserves"
        Me.dgReserves.ReadOnly = True
        Me.dgReserves.RowHeadersVisible = False
        Me.dgReserves.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgReserves.Rows = CType(resources.GetObject("dgReserves.Rows"), System.Collections.ArrayList)
        Me.dgReserves.RowsDefaultCellStyle = Nothing
        Me.dgReserves.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgReserves.SelectionMode = True
        Me.dgReserves.ShowEditingIcon = False
        Me.dgReserves.Size = New System.Drawing.Size(826, 490)
        Me.dgReserves.TabIndex = 1
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Name"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'colReserveType
        '
        Me.colReserveType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colReserveType.HeaderText = "Type"
        Me.colReserveType.Name = "colReserveType"
        Me.colReserveType.ReadOnly = True
        '
        'colReservesDescription
        '
        Me.colReservesDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colReservesDescription.HeaderText = "Description"
        Me.colReservesDescription.Name = "colReservesDescription"
        Me.colReservesDescription.ReadOnly = True
        '
        'colReserveAllocation
        '
        Me.colReserveAllocation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colReserveAllocation.HeaderText = "Reserve Allocation"
        Me.colReserveAllocation.Name = "colReserveAllocation"
        Me.colReserveAllocation.ReadOnly = True
        '
        'colReserveExpriation
        '
        Me.colReserveExpriation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colReserveExpriation.DefaultCellStyle = DataGridViewCellStyle1
        Me.colReserveExpriation.HeaderText = "Expiration"
        Me.colReserveExpriation.Name = "colReserveExpriation"
        Me.colReserveExpriation.ReadOnly = True
        '
        'colReserveLifespan
        '
        Me.colReserveLifespan.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colReserveLifespan.HeaderText = "Lifespan"
        Me.colReserveLifespan.Name = "colReserveLifespan"
        Me.colReserveLifespan.ReadOnly = True
        '
        'colReserveRemainingTIme
        '
        Me.colReserveRemainingTIme.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colReserveRemainingTIme.HeaderText = "Remaining Time"
        Me.colReserveRemainingTIme.Name = "colReserveRemainingTIme"
        Me.colReserveRemainingTIme.ReadOnly = True
        '
        'colReserveReplacementCost
        '
        Me.colReserveReplacementCost.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colReserveReplacementCost.DefaultCellStyle = DataGridViewCellStyle2
        Me.colReserveReplacementCost.HeaderText = "Replacement Cost"
        Me.colReserveReplacementCost.Name = "colReserveReplacementCost"
        Me.colReserveReplacementCost.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "Note"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn6.HeaderText = ""
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'tpBillable
        '
        Me.tpBillable.Controls.Add(Me.dgBillableAssets)
        Me.tpBillable.Location = New System.Drawing.Point(4, 22)
        Me.tpBillable.Name = "tpBillable"
        Me.tpBillable.Size = New System.Drawing.Size(826, 490)
        Me.tpBillable.TabIndex = 6
        Me.tpBillable.Text = "Billable Assets"
        '
        'dgBillableAssets
        '
        Me.dgBillableAssets.AllowGridPopupMenu = True
        Me.dgBillableAssets.AllowUserToAddRows = False
        Me.dgBillableAssets.AllowUserToDeleteRows = False
        Me.dgBillableAssets.AllowUserToEditRows = False
        Me.dgBillableAssets.AllowUserToOrderColumns = False
        Me.dgBillableAssets.AllowUserToResizeColumns = False
        Me.dgBillableAssets.AllowUserToResizeRows = False
        Me.dgBillableAssets.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgBillableAssets.AutoSelectFirstRow = True
        Me.dgBillableAssets.AutoSizeColumnsMode = Nothing
        Me.dgBillableAssets.BackGroundColor = System.Drawing.Color.Empty
        Me.dgBillableAssets.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgBillableAssets.Cells = Nothing
        Me.dgBillableAssets.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgBillableAssets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgBillableAssets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBillableAssetName, Me.colBillableType, Me.colBillableDescription, Me.colUnit, Me.colAmountToBill, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12})
        Me.dgBillableAssets.CurrentCell = Nothing
        Me.dgBillableAssets.CustomDraw = False
        Me.dgBillableAssets.CustomSort = False
        Me.dgBillableAssets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgBillableAssets.Location = New System.Drawing.Point(0, 0)
        Me.dgBillableAssets.MultiSelect = False
        Me.dgBillableAssets.Name = "dgBillableAssets"
        Me.dgBillableAssets.ReadOnly = True
        Me.dgBillableAssets.RowHeadersVisible = False
        Me.dgBillableAssets.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgBillableAssets.Rows = CType(resources.GetObject("dgBillableAssets.Rows"), System.Collections.ArrayList)
        Me.dgBillableAssets.RowsDefaultCellStyle = Nothing
        Me.dgBillableAssets.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgBillableAssets.SelectionMode = True
        Me.dgBillableAssets.ShowEditingIcon = False
        Me.dgBillableAssets.Size = New System.Drawing.Size(826, 490)
        Me.dgBillableAssets.TabIndex = 1
        '
        'colBillableAssetName
        '
        Me.colBillableAssetName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colBillableAssetName.HeaderText = "Name"
        Me.colBillableAssetName.Name = "colBillableAssetName"
        Me.colBillableAssetName.ReadOnly = True
        '
        'colBillableType
        '
        Me.colBillableType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colBillableType.HeaderText = "Type"
        Me.colBillableType.Name = "colBillableType"
        Me.colBillableType.ReadOnly = True
        '
        'colBillableDescription
        '
        Me.colBillableDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colBillableDescription.HeaderText = "Description"
        Me.colBillableDescription.Name = "colBillableDescription"
        Me.colBillableDescription.ReadOnly = True
        '
        'colUnit
        '
        Me.colUnit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUnit.HeaderText = "Unit"
        Me.colUnit.Name = "colUnit"
        Me.colUnit.ReadOnly = True
        '
        'colAmountToBill
        '
        Me.colAmountToBill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmountToBill.DefaultCellStyle = DataGridViewCellStyle3
        Me.colAmountToBill.HeaderText = "Amount To Bill"
        Me.colAmountToBill.Name = "colAmountToBill"
        Me.colAmountToBill.ReadOnly = True
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn11.HeaderText = "Note"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn12.HeaderText = ""
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'tpMaterialAssets
        '
        Me.tpMaterialAssets.Controls.Add(Me.dgMaterialAssets)
        Me.tpMaterialAssets.Location = New System.Drawing.Point(4, 22)
        Me.tpMaterialAssets.Name = "tpMaterialAssets"
        Me.tpMaterialAssets.Size = New System.Drawing.Size(826, 490)
        Me.tpMaterialAssets.TabIndex = 7
        Me.tpMaterialAssets.Text = "Material Assets"
        '
        'dgMaterialAssets
        '
        Me.dgMaterialAssets.AllowGridPopupMenu = True
        Me.dgMaterialAssets.AllowUserToAddRows = False
        Me.dgMaterialAssets.AllowUserToDeleteRows = False
        Me.dgMaterialAssets.AllowUserToEditRows = False
        Me.dgMaterialAssets.AllowUserToOrderColumns = False
        Me.dgMaterialAssets.AllowUserToResizeColumns = False
        Me.dgMaterialAssets.AllowUserToResizeRows = False
        Me.dgMaterialAssets.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgMaterialAssets.AutoSelectFirstRow = True
        Me.dgMaterialAssets.AutoSizeColumnsMode = Nothing
        Me.dgMaterialAssets.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMaterialAssets.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMaterialAssets.Cells = Nothing
        Me.dgMaterialAssets.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgMaterialAssets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMaterialAssets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colMaterialNAme, Me.colMaterialType, Me.colQuantity, Me.colMaterialDescription, Me.colMaterialNote, Me.DataGridViewTextBoxColumn18})
        Me.dgMaterialAssets.CurrentCell = Nothing
        Me.dgMaterialAssets.CustomDraw = False
        Me.dgMaterialAssets.CustomSort = False
        Me.dgMaterialAssets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMaterialAssets.Location = New System.Drawing.Point(0, 0)
        Me.dgMaterialAssets.MultiSelect = False
        Me.dgMaterialAssets.Name = "dgMaterialAssets"
        Me.dgMaterialAssets.ReadOnly = True
        Me.dgMaterialAssets.RowHeadersVisible = False
        Me.dgMaterialAssets.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgMaterialAssets.Rows = CType(resources.GetObject("dgMaterialAssets.Rows"), System.Collections.ArrayList)
        Me.dgMaterialAssets.RowsDefaultCellStyle = Nothing
        Me.dgMaterialAssets.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMaterialAssets.SelectionMode = True
        Me.dgMaterialAssets.ShowEditingIcon = False
        Me.dgMaterialAssets.Size = New System.Drawing.Size(826, 490)
        Me.dgMaterialAssets.TabIndex = 1
        '
        'colMaterialNAme
        '
        Me.colMaterialNAme.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMaterialNAme.HeaderText = "Name"
        Me.colMaterialNAme.Name = "colMaterialNAme"
        Me.colMaterialNAme.ReadOnly = True
        '
        'colMaterialType
        '
        Me.colMaterialType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMaterialType.HeaderText = "Type"
        Me.colMaterialType.Name = "colMaterialType"
        Me.colMaterialType.ReadOnly = True
        '
        'colQuantity
        '
        Me.colQuantity.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colQuantity.HeaderText = "Quantity"
        Me.colQuantity.Name = "colQuantity"
        Me.colQuantity.ReadOnly = True
        '
        'colMaterialDescription
        '
        Me.colMaterialDescription.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMaterialDescription.HeaderText = "Description"
        Me.colMaterialDescription.Name = "colMaterialDescription"
        Me.colMaterialDescription.ReadOnly = True
        '
        'colMaterialNote
        '
        Me.colMaterialNote.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colMaterialNote.HeaderText = "Note"
        Me.colMaterialNote.Name = "colMaterialNote"
        Me.colMaterialNote.ReadOnly = True
        '
        'DataGridViewTextBoxColumn18
        '
        Me.DataGridViewTextBoxColumn18.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn18.HeaderText = ""
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbView, Me.ToolStripSeparator1, Me.tsbNew, Me.tsbEdit, Me.tsbDelete})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 519)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(834, 25)
        Me.ToolStrip1.TabIndex = 4
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsbView
        '
        Me.tsbView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbView.Enabled = False
        Me.tsbView.Image = CType(resources.GetObject("tsbView.Image"), System.Drawing.Image)
        Me.tsbView.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbView.Name = "tsbView"
        Me.tsbView.Size = New System.Drawing.Size(23, 22)
        Me.tsbView.Text = "View"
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
        Me.tsbNew.Text = "New Asset"
        '
        'tsbEdit
        '
        Me.tsbEdit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbEdit.Enabled = False
        Me.tsbEdit.Image = CType(resources.GetObject("tsbEdit.Image"), System.Drawing.Image)
        Me.tsbEdit.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbEdit.Name = "tsbEdit"
        Me.tsbEdit.Size = New System.Drawing.Size(23, 22)
        Me.tsbEdit.Text = "Edit Asset"
        '
        'tsbDelete
        '
        Me.tsbDelete.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDelete.Enabled = False
        Me.tsbDelete.Image = CType(resources.GetObject("tsbDelete.Image"), System.Drawing.Image)
        Me.tsbDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelete.Name = "tsbDelete"
        Me.tsbDelete.Size = New System.Drawing.Size(23, 22)
        Me.tsbDelete.Text = "Delete Asset"
        '
        'frmReserveAssetManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.tcPages)
        Me.Name = "frmReserveAssetManagement"
        Me.Size = New System.Drawing.Size(834, 544)
        Me.tcPages.ResumeLayout(False)
        Me.tpBanking.ResumeLayout(False)
        CType(Me.dgBankingAssets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpReserves.ResumeLayout(False)
        CType(Me.dgReserves, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpBillable.ResumeLayout(False)
        CType(Me.dgBillableAssets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpMaterialAssets.ResumeLayout(False)
        CType(Me.dgMaterialAssets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents tcPages As TabControl
    Friend WithEvents tpBanking As TabPage
    Friend WithEvents tpReserves As TabPage
    Friend WithEvents tpBillable As TabPage
    Friend WithEvents tpMaterialAssets As TabPage
    Friend WithEvents dgBankingAssets As ControlsLib.DJDataGridView
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents tsbView As ToolStripButton
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents tsbNew As ToolStripButton
    Friend WithEvents tsbEdit As ToolStripButton
    Friend WithEvents tsbDelete As ToolStripButton
    Friend WithEvents dgReserves As ControlsLib.DJDataGridView
    Friend WithEvents dgBillableAssets As ControlsLib.DJDataGridView
    Friend WithEvents dgMaterialAssets As ControlsLib.DJDataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents colReserveType As DataGridViewTextBoxColumn
    Friend WithEvents colReservesDescription As DataGridViewTextBoxColumn
    Friend WithEvents colReserveAllocation As DataGridViewTextBoxColumn
    Friend WithEvents colReserveExpriation As DataGridViewTextBoxColumn
    Friend WithEvents colReserveLifespan As DataGridViewTextBoxColumn
    Friend WithEvents colReserveRemainingTIme As DataGridViewTextBoxColumn
    Friend WithEvents colReserveReplacementCost As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents colName As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn19 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn20 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn21 As DataGridViewTextBoxColumn
    Friend WithEvents colStartDate As DataGridViewTextBoxColumn
    Friend WithEvents colEndDat As DataGridViewTextBoxColumn
    Friend WithEvents colRate As DataGridViewTextBoxColumn
    Friend WithEvents colNote As DataGridViewTextBoxColumn
    Friend WithEvents colFiller As DataGridViewTextBoxColumn
    Friend WithEvents colBillableAssetName As DataGridViewTextBoxColumn
    Friend WithEvents colBillableType As DataGridViewTextBoxColumn
    Friend WithEvents colBillableDescription As DataGridViewTextBoxColumn
    Friend WithEvents colUnit As DataGridViewTextBoxColumn
    Friend WithEvents colAmountToBill As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn11 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn12 As DataGridViewTextBoxColumn
    Friend WithEvents colMaterialNAme As DataGridViewTextBoxColumn
    Friend WithEvents colMaterialType As DataGridViewTextBoxColumn
    Friend WithEvents colQuantity As DataGridViewTextBoxColumn
    Friend WithEvents colMaterialDescription As DataGridViewTextBoxColumn
    Friend WithEvents colMaterialNote As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn18 As DataGridViewTextBoxColumn
End Class
