<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigArchitecturalStageOverride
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigArchitecturalStageOverride))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.nudStageLength = New ControlsLib.DJNumericUpDown()
        Me.lblDuration = New System.Windows.Forms.Label()
        Me.dgFees = New ControlsLib.DJDataGridView()
        Me.colExclude = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmFees = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddFeeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditFeeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteFeeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgArcDocs = New ControlsLib.DJDataGridView()
        Me.colExcludeDoc = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmDocs = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteDocumentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.dgReqItems = New ControlsLib.DJDataGridView()
        Me.colIncludeReqItem = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmReqItems = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.txtStageName = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.chkAutoAdvance = New ControlsLib.TGCheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtStageCode = New ControlsLib.DJTextBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dgTemplates = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkAutoReject = New ControlsLib.TGCheckBox()
        Me.chkAutoApprove = New ControlsLib.TGCheckBox()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsFees = New DevExpress.XtraBars.Bar()
        Me.tsFeesAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFeesEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFeesDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFeesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tsArcDocs = New DevExpress.XtraBars.Bar()
        Me.tsArcDocsAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsArcDocsEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsArcDocsDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsArcDocsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tsReqItems = New DevExpress.XtraBars.Bar()
        Me.tsReqItemsAdd = New DevExpress.XtraBars.BarButtonItem()
        Me.tsReqItemsEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsReqItemsDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.tsReqItemsContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pnlFees = New DevExpress.XtraEditors.PanelControl()
        Me.pnlArcDocs = New DevExpress.XtraEditors.PanelControl()
        Me.pnlTemplates = New DevExpress.XtraEditors.PanelControl()
        Me.pnlReqItems = New DevExpress.XtraEditors.PanelControl()
        CType(Me.nudStageLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudStageLength.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmFees.SuspendLayout()
        CType(Me.dgArcDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmDocs.SuspendLayout()
        CType(Me.dgReqItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmReqItems.SuspendLayout()
        CType(Me.txtStageName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoAdvance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoAdvance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtStageCode.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoReject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoReject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApprove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoApprove.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFees.SuspendLayout()
        CType(Me.pnlArcDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlArcDocs.SuspendLayout()
        CType(Me.pnlTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTemplates.SuspendLayout()
        CType(Me.pnlReqItems, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlReqItems.SuspendLayout()
        Me.SuspendLayout()
        '
        'nudStageLength
        '
        Me.nudStageLength.DecimalPlaces = 0
        Me.nudStageLength.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStageLength.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudStageLength.Location = New System.Drawing.Point(103, 38)
        Me.nudStageLength.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudStageLength.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudStageLength.Name = "nudStageLength"
        Me.nudStageLength.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudStageLength.Size = New System.Drawing.Size(59, 20)
        Me.nudStageLength.TabIndex = 0
        Me.nudStageLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudStageLength.ThousandsSeparator = ","
        '
        'lblDuration
        '
        Me.lblDuration.AutoSize = True
        Me.lblDuration.BackColor = System.Drawing.Color.Transparent
        Me.lblDuration.Location = New System.Drawing.Point(11, 40)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(88, 13)
        Me.lblDuration.TabIndex = 1
        Me.lblDuration.Text = "Number of Days:"
        '
        'dgFees
        '
        Me.dgFees.AllowGridPopupMenu = True
        Me.dgFees.AllowUserToAddRows = False
        Me.dgFees.AllowUserToDeleteRows = False
        Me.dgFees.AllowUserToEditRows = False
        Me.dgFees.AllowUserToOrderColumns = False
        Me.dgFees.AllowUserToResizeColumns = False
        Me.dgFees.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgFees.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgFees.AutoSelectFirstRow = True
        Me.dgFees.AutoSizeColumnsMode = Nothing
        Me.dgFees.BackGroundColor = System.Drawing.Color.Empty
        Me.dgFees.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgFees.Cells = Nothing
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgFees.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgFees.ColumnHeadersHeightSizeMode = 0
        Me.dgFees.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colExclude, Me.colName, Me.colAmount, Me.colDesc, Me.colFill})
        Me.dgFees.ContextMenuStrip = Me.cmFees
        Me.dgFees.CurrentCell = Nothing
        Me.dgFees.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFees.CustomDraw = False
        Me.dgFees.CustomSort = False
        Me.dgFees.DisableColumnChanging = False
        Me.dgFees.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgFees.Location = New System.Drawing.Point(2, 2)
        Me.dgFees.MultiSelect = False
        Me.dgFees.Name = "dgFees"
        Me.dgFees.ReadOnly = False
        Me.dgFees.RowHeadersVisible = False
        Me.dgFees.RowHeadersWidthSizeMode = 0
        Me.dgFees.Rows = CType(resources.GetObject("dgFees.Rows"), System.Collections.ArrayList)
        Me.dgFees.RowsDefaultCellStyle = Nothing
        Me.dgFees.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgFees.SelectionMode = True
        Me.dgFees.ShowEditingIcon = False
        Me.dgFees.Size = New System.Drawing.Size(388, 155)
        Me.dgFees.TabIndex = 54
        '
        'colExclude
        '
        Me.colExclude.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.[None]
        Me.colExclude.HeaderText = "Include"
        Me.colExclude.MinimumWidth = 56
        Me.colExclude.Name = "colExclude"
        Me.colExclude.Width = 56
        '
        'colName
        '
        Me.colName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colName.HeaderText = "Fee Type"
        Me.colName.Name = "colName"
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAmount.HeaderText = "Amount"
        Me.colAmount.Name = "colAmount"
        '
        'colDesc
        '
        Me.colDesc.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDesc.HeaderText = "Description"
        Me.colDesc.Name = "colDesc"
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        '
        'cmFees
        '
        Me.cmFees.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmFees.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddFeeToolStripMenuItem, Me.EditFeeToolStripMenuItem, Me.DeleteFeeToolStripMenuItem})
        Me.cmFees.Name = "cmFees"
        Me.cmFees.Size = New System.Drawing.Size(129, 70)
        '
        'AddFeeToolStripMenuItem
        '
        Me.AddFeeToolStripMenuItem.Name = "AddFeeToolStripMenuItem"
        Me.AddFeeToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.AddFeeToolStripMenuItem.Text = "Add Fee"
        '
        'EditFeeToolStripMenuItem
        '
        Me.EditFeeToolStripMenuItem.Name = "EditFeeToolStripMenuItem"
        Me.EditFeeToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.EditFeeToolStripMenuItem.Text = "Edit Fee"
        '
        'DeleteFeeToolStripMenuItem
        '
        Me.DeleteFeeToolStripMenuItem.Name = "DeleteFeeToolStripMenuItem"
        Me.DeleteFeeToolStripMenuItem.Size = New System.Drawing.Size(128, 22)
        Me.DeleteFeeToolStripMenuItem.Text = "Delete Fee"
        '
        'dgArcDocs
        '
        Me.dgArcDocs.AllowGridPopupMenu = True
        Me.dgArcDocs.AllowUserToAddRows = False
        Me.dgArcDocs.AllowUserToDeleteRows = False
        Me.dgArcDocs.AllowUserToEditRows = False
        Me.dgArcDocs.AllowUserToOrderColumns = False
        Me.dgArcDocs.AllowUserToResizeColumns = False
        Me.dgArcDocs.AllowUserToResizeRows = False
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgArcDocs.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle3
        Me.dgArcDocs.AutoSelectFirstRow = True
        Me.dgArcDocs.AutoSizeColumnsMode = Nothing
        Me.dgArcDocs.BackGroundColor = System.Drawing.Color.Empty
        Me.dgArcDocs.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgArcDocs.Cells = Nothing
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgArcDocs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgArcDocs.ColumnHeadersHeightSizeMode = 0
        Me.dgArcDocs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colExcludeDoc, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4})
        Me.dgArcDocs.ContextMenuStrip = Me.cmDocs
        Me.dgArcDocs.CurrentCell = Nothing
        Me.dgArcDocs.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgArcDocs.CustomDraw = False
        Me.dgArcDocs.CustomSort = False
        Me.dgArcDocs.DisableColumnChanging = False
        Me.dgArcDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgArcDocs.Location = New System.Drawing.Point(2, 2)
        Me.dgArcDocs.MultiSelect = False
        Me.dgArcDocs.Name = "dgArcDocs"
        Me.dgArcDocs.ReadOnly = False
        Me.dgArcDocs.RowHeadersVisible = False
        Me.dgArcDocs.RowHeadersWidthSizeMode = 0
        Me.dgArcDocs.Rows = CType(resources.GetObject("dgArcDocs.Rows"), System.Collections.ArrayList)
        Me.dgArcDocs.RowsDefaultCellStyle = Nothing
        Me.dgArcDocs.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgArcDocs.SelectionMode = True
        Me.dgArcDocs.ShowEditingIcon = False
        Me.dgArcDocs.Size = New System.Drawing.Size(388, 155)
        Me.dgArcDocs.TabIndex = 59
        '
        'colExcludeDoc
        '
        Me.colExcludeDoc.HeaderText = "Include"
        Me.colExcludeDoc.MinimumWidth = 52
        Me.colExcludeDoc.Name = "colExcludeDoc"
        Me.colExcludeDoc.ReadOnly = True
        Me.colExcludeDoc.Width = 52
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Document Type"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'cmDocs
        '
        Me.cmDocs.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmDocs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddDocumentToolStripMenuItem, Me.EditDocumentToolStripMenuItem, Me.DeleteDocumentToolStripMenuItem})
        Me.cmDocs.Name = "ContextMenuStrip1"
        Me.cmDocs.Size = New System.Drawing.Size(167, 70)
        '
        'AddDocumentToolStripMenuItem
        '
        Me.AddDocumentToolStripMenuItem.Name = "AddDocumentToolStripMenuItem"
        Me.AddDocumentToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.AddDocumentToolStripMenuItem.Text = "Add Document"
        '
        'EditDocumentToolStripMenuItem
        '
        Me.EditDocumentToolStripMenuItem.Name = "EditDocumentToolStripMenuItem"
        Me.EditDocumentToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.EditDocumentToolStripMenuItem.Text = "Edit Document"
        '
        'DeleteDocumentToolStripMenuItem
        '
        Me.DeleteDocumentToolStripMenuItem.Name = "DeleteDocumentToolStripMenuItem"
        Me.DeleteDocumentToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.DeleteDocumentToolStripMenuItem.Text = "Delete Document"
        '
        'dgReqItems
        '
        Me.dgReqItems.AllowGridPopupMenu = True
        Me.dgReqItems.AllowUserToAddRows = False
        Me.dgReqItems.AllowUserToDeleteRows = False
        Me.dgReqItems.AllowUserToEditRows = False
        Me.dgReqItems.AllowUserToOrderColumns = False
        Me.dgReqItems.AllowUserToResizeColumns = False
        Me.dgReqItems.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgReqItems.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgReqItems.AutoSelectFirstRow = True
        Me.dgReqItems.AutoSizeColumnsMode = Nothing
        Me.dgReqItems.BackGroundColor = System.Drawing.Color.Empty
        Me.dgReqItems.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgReqItems.Cells = Nothing
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgReqItems.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgReqItems.ColumnHeadersHeightSizeMode = 0
        Me.dgReqItems.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIncludeReqItem, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8})
        Me.dgReqItems.ContextMenuStrip = Me.cmReqItems
        Me.dgReqItems.CurrentCell = Nothing
        Me.dgReqItems.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgReqItems.CustomDraw = False
        Me.dgReqItems.CustomSort = False
        Me.dgReqItems.DisableColumnChanging = False
        Me.dgReqItems.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgReqItems.Location = New System.Drawing.Point(2, 2)
        Me.dgReqItems.MultiSelect = False
        Me.dgReqItems.Name = "dgReqItems"
        Me.dgReqItems.ReadOnly = False
        Me.dgReqItems.RowHeadersVisible = False
        Me.dgReqItems.RowHeadersWidthSizeMode = 0
        Me.dgReqItems.Rows = CType(resources.GetObject("dgReqItems.Rows"), System.Collections.ArrayList)
        Me.dgReqItems.RowsDefaultCellStyle = Nothing
        Me.dgReqItems.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgReqItems.SelectionMode = True
        Me.dgReqItems.ShowEditingIcon = False
        Me.dgReqItems.Size = New System.Drawing.Size(388, 155)
        Me.dgReqItems.TabIndex = 64
        '
        'colIncludeReqItem
        '
        Me.colIncludeReqItem.HeaderText = "Include"
        Me.colIncludeReqItem.MinimumWidth = 52
        Me.colIncludeReqItem.Name = "colIncludeReqItem"
        Me.colIncludeReqItem.ReadOnly = True
        Me.colIncludeReqItem.Width = 52
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn7.HeaderText = "Description"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn8.HeaderText = ""
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'cmReqItems
        '
        Me.cmReqItems.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmReqItems.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddItemToolStripMenuItem, Me.EditItemToolStripMenuItem, Me.DeleteItemToolStripMenuItem})
        Me.cmReqItems.Name = "ContextMenuStrip1"
        Me.cmReqItems.Size = New System.Drawing.Size(135, 70)
        '
        'AddItemToolStripMenuItem
        '
        Me.AddItemToolStripMenuItem.Name = "AddItemToolStripMenuItem"
        Me.AddItemToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.AddItemToolStripMenuItem.Text = "Add Item"
        '
        'EditItemToolStripMenuItem
        '
        Me.EditItemToolStripMenuItem.Name = "EditItemToolStripMenuItem"
        Me.EditItemToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.EditItemToolStripMenuItem.Text = "Edit Item"
        '
        'DeleteItemToolStripMenuItem
        '
        Me.DeleteItemToolStripMenuItem.Name = "DeleteItemToolStripMenuItem"
        Me.DeleteItemToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.DeleteItemToolStripMenuItem.Text = "Delete Item"
        '
        'txtStageName
        '
        Me.txtStageName.AcceptsReturn = False
        Me.txtStageName.AutoCompleteCustomSource = Nothing
        Me.txtStageName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStageName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStageName.Location = New System.Drawing.Point(86, 12)
        Me.txtStageName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStageName.Name = "txtStageName"
        Me.txtStageName.PasswordChar = ""
        Me.txtStageName.Properties.ReadOnly = True
        Me.txtStageName.ShortCutsEnabled = False
        Me.txtStageName.Size = New System.Drawing.Size(189, 20)
        Me.txtStageName.TabIndex = 68
        Me.txtStageName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(11, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 69
        Me.Label2.Text = "Stage Name:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(422, 297)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 13)
        Me.Label3.TabIndex = 70
        Me.Label3.Text = "Required Items:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(11, 297)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 71
        Me.Label4.Text = "Documents:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(14, 89)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 72
        Me.Label5.Text = "Applicable Fees:"
        '
        'chkAutoAdvance
        '
        Me.chkAutoAdvance.AutoCheck = False
        Me.chkAutoAdvance.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoAdvance.Location = New System.Drawing.Point(486, 13)
        Me.chkAutoAdvance.Name = "chkAutoAdvance"
        Me.chkAutoAdvance.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoAdvance.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoAdvance.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoAdvance.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAutoAdvance.Properties.AutoHeight = False
        Me.chkAutoAdvance.Properties.Caption = "Auto Advance to Next Stage when duration expires."
        Me.chkAutoAdvance.Size = New System.Drawing.Size(291, 19)
        Me.chkAutoAdvance.TabIndex = 76
        Me.chkAutoAdvance.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoAdvance.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(286, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 78
        Me.Label6.Text = "Stage Code:"
        '
        'txtStageCode
        '
        Me.txtStageCode.AcceptsReturn = False
        Me.txtStageCode.AutoCompleteCustomSource = Nothing
        Me.txtStageCode.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtStageCode.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtStageCode.Location = New System.Drawing.Point(361, 12)
        Me.txtStageCode.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtStageCode.Name = "txtStageCode"
        Me.txtStageCode.PasswordChar = ""
        Me.txtStageCode.Properties.ReadOnly = True
        Me.txtStageCode.ShortCutsEnabled = False
        Me.txtStageCode.Size = New System.Drawing.Size(83, 20)
        Me.txtStageCode.TabIndex = 77
        Me.txtStageCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 3
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(743, 510)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 80
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "OptionsHS.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 2
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(663, 510)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 79
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(424, 89)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(156, 13)
        Me.Label7.TabIndex = 85
        Me.Label7.Text = "Architectural Template Letters:"
        '
        'dgTemplates
        '
        Me.dgTemplates.AllowGridPopupMenu = True
        Me.dgTemplates.AllowUserToAddRows = False
        Me.dgTemplates.AllowUserToDeleteRows = False
        Me.dgTemplates.AllowUserToEditRows = False
        Me.dgTemplates.AllowUserToOrderColumns = False
        Me.dgTemplates.AllowUserToResizeColumns = False
        Me.dgTemplates.AllowUserToResizeRows = False
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.dgTemplates.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle7
        Me.dgTemplates.AutoSelectFirstRow = True
        Me.dgTemplates.AutoSizeColumnsMode = Nothing
        Me.dgTemplates.BackGroundColor = System.Drawing.Color.Empty
        Me.dgTemplates.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgTemplates.Cells = Nothing
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTemplates.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgTemplates.ColumnHeadersHeightSizeMode = 0
        Me.dgTemplates.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn9})
        Me.dgTemplates.CurrentCell = Nothing
        Me.dgTemplates.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgTemplates.CustomDraw = False
        Me.dgTemplates.CustomSort = False
        Me.dgTemplates.DisableColumnChanging = False
        Me.dgTemplates.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgTemplates.Location = New System.Drawing.Point(2, 2)
        Me.dgTemplates.MultiSelect = False
        Me.dgTemplates.Name = "dgTemplates"
        Me.dgTemplates.ReadOnly = False
        Me.dgTemplates.RowHeadersVisible = False
        Me.dgTemplates.RowHeadersWidthSizeMode = 0
        Me.dgTemplates.Rows = CType(resources.GetObject("dgTemplates.Rows"), System.Collections.ArrayList)
        Me.dgTemplates.RowsDefaultCellStyle = Nothing
        Me.dgTemplates.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgTemplates.SelectionMode = True
        Me.dgTemplates.ShowEditingIcon = False
        Me.dgTemplates.Size = New System.Drawing.Size(388, 185)
        Me.dgTemplates.TabIndex = 81
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "Include"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn6.HeaderText = "Template"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn9.HeaderText = ""
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        '
        'chkAutoReject
        '
        Me.chkAutoReject.AutoCheck = False
        Me.chkAutoReject.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoReject.Location = New System.Drawing.Point(486, 36)
        Me.chkAutoReject.Name = "chkAutoReject"
        Me.chkAutoReject.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoReject.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoReject.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoReject.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAutoReject.Properties.AutoHeight = False
        Me.chkAutoReject.Properties.Caption = "Auto Reject when duration expires."
        Me.chkAutoReject.Size = New System.Drawing.Size(207, 19)
        Me.chkAutoReject.TabIndex = 87
        Me.chkAutoReject.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoReject.UseVisualStyleBackColor = False
        '
        'chkAutoApprove
        '
        Me.chkAutoApprove.AutoCheck = False
        Me.chkAutoApprove.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApprove.Location = New System.Drawing.Point(486, 59)
        Me.chkAutoApprove.Name = "chkAutoApprove"
        Me.chkAutoApprove.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAutoApprove.Properties.Appearance.Options.UseBackColor = True
        Me.chkAutoApprove.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoApprove.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAutoApprove.Properties.AutoHeight = False
        Me.chkAutoApprove.Properties.Caption = "Auto Approve when duration expires."
        Me.chkAutoApprove.Size = New System.Drawing.Size(219, 19)
        Me.chkAutoApprove.TabIndex = 88
        Me.chkAutoApprove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoApprove.UseVisualStyleBackColor = False
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsFees, Me.tsArcDocs, Me.tsReqItems})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsFeesContainer)
        Me.barMain.DockControls.Add(Me.tsArcDocsContainer)
        Me.barMain.DockControls.Add(Me.tsReqItemsContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsFeesAdd, Me.tsFeesEdit, Me.tsFeesDelete, Me.tsArcDocsAdd, Me.tsArcDocsEdit, Me.tsArcDocsDelete, Me.tsReqItemsAdd, Me.tsReqItemsEdit, Me.tsReqItemsDelete})
        Me.barMain.MaxItemId = 9
        '
        'tsFees
        '
        Me.tsFees.BarName = "Fees"
        Me.tsFees.DockCol = 0
        Me.tsFees.DockRow = 0
        Me.tsFees.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsFees.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsFeesAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFeesEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFeesDelete)})
        Me.tsFees.OptionsBar.AllowQuickCustomization = False
        Me.tsFees.OptionsBar.DisableClose = True
        Me.tsFees.OptionsBar.DisableCustomization = True
        Me.tsFees.OptionsBar.DrawDragBorder = False
        Me.tsFees.OptionsBar.UseWholeRow = True
        Me.tsFees.StandaloneBarDockControl = Me.tsFeesContainer
        Me.tsFees.Text = "Fees"
        '
        'tsFeesAdd
        '
        Me.tsFeesAdd.Caption = "Add Fee"
        Me.tsFeesAdd.Id = 0
        Me.tsFeesAdd.ImageUri.Uri = "AddItem"
        Me.tsFeesAdd.Name = "tsFeesAdd"
        '
        'tsFeesEdit
        '
        Me.tsFeesEdit.Caption = "Edit Fee"
        Me.tsFeesEdit.Id = 1
        Me.tsFeesEdit.ImageUri.Uri = "Edit"
        Me.tsFeesEdit.Name = "tsFeesEdit"
        '
        'tsFeesDelete
        '
        Me.tsFeesDelete.Caption = "Delete Fee"
        Me.tsFeesDelete.Id = 2
        Me.tsFeesDelete.ImageUri.Uri = "Delete"
        Me.tsFeesDelete.Name = "tsFeesDelete"
        '
        'tsFeesContainer
        '
        Me.tsFeesContainer.CausesValidation = False
        Me.tsFeesContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsFeesContainer.Location = New System.Drawing.Point(2, 157)
        Me.tsFeesContainer.Name = "tsFeesContainer"
        Me.tsFeesContainer.Size = New System.Drawing.Size(388, 30)
        Me.tsFeesContainer.Text = "StandaloneBarDockControl1"
        '
        'tsArcDocs
        '
        Me.tsArcDocs.BarName = "Documents"
        Me.tsArcDocs.DockCol = 0
        Me.tsArcDocs.DockRow = 0
        Me.tsArcDocs.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsArcDocs.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsArcDocsAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.tsArcDocsEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsArcDocsDelete)})
        Me.tsArcDocs.OptionsBar.AllowQuickCustomization = False
        Me.tsArcDocs.OptionsBar.DisableClose = True
        Me.tsArcDocs.OptionsBar.DisableCustomization = True
        Me.tsArcDocs.OptionsBar.DrawDragBorder = False
        Me.tsArcDocs.OptionsBar.UseWholeRow = True
        Me.tsArcDocs.StandaloneBarDockControl = Me.tsArcDocsContainer
        Me.tsArcDocs.Text = "Documents"
        '
        'tsArcDocsAdd
        '
        Me.tsArcDocsAdd.Caption = "Add Document"
        Me.tsArcDocsAdd.Id = 3
        Me.tsArcDocsAdd.ImageUri.Uri = "AddItem"
        Me.tsArcDocsAdd.Name = "tsArcDocsAdd"
        '
        'tsArcDocsEdit
        '
        Me.tsArcDocsEdit.Caption = "Edit Document"
        Me.tsArcDocsEdit.Id = 4
        Me.tsArcDocsEdit.ImageUri.Uri = "Edit"
        Me.tsArcDocsEdit.Name = "tsArcDocsEdit"
        '
        'tsArcDocsDelete
        '
        Me.tsArcDocsDelete.Caption = "Delete Document"
        Me.tsArcDocsDelete.Id = 5
        Me.tsArcDocsDelete.ImageUri.Uri = "Delete"
        Me.tsArcDocsDelete.Name = "tsArcDocsDelete"
        '
        'tsArcDocsContainer
        '
        Me.tsArcDocsContainer.CausesValidation = False
        Me.tsArcDocsContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsArcDocsContainer.Location = New System.Drawing.Point(2, 157)
        Me.tsArcDocsContainer.Name = "tsArcDocsContainer"
        Me.tsArcDocsContainer.Size = New System.Drawing.Size(388, 30)
        Me.tsArcDocsContainer.Text = "StandaloneBarDockControl1"
        '
        'tsReqItems
        '
        Me.tsReqItems.BarName = "Required Items"
        Me.tsReqItems.DockCol = 0
        Me.tsReqItems.DockRow = 0
        Me.tsReqItems.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsReqItems.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsReqItemsAdd), New DevExpress.XtraBars.LinkPersistInfo(Me.tsReqItemsEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.tsReqItemsDelete)})
        Me.tsReqItems.OptionsBar.AllowQuickCustomization = False
        Me.tsReqItems.OptionsBar.DisableClose = True
        Me.tsReqItems.OptionsBar.DisableCustomization = True
        Me.tsReqItems.OptionsBar.DrawDragBorder = False
        Me.tsReqItems.OptionsBar.UseWholeRow = True
        Me.tsReqItems.StandaloneBarDockControl = Me.tsReqItemsContainer
        Me.tsReqItems.Text = "Required Items"
        '
        'tsReqItemsAdd
        '
        Me.tsReqItemsAdd.Caption = "Add Item"
        Me.tsReqItemsAdd.Id = 6
        Me.tsReqItemsAdd.ImageUri.Uri = "AddItem"
        Me.tsReqItemsAdd.Name = "tsReqItemsAdd"
        '
        'tsReqItemsEdit
        '
        Me.tsReqItemsEdit.Caption = "Edit Item"
        Me.tsReqItemsEdit.Id = 7
        Me.tsReqItemsEdit.ImageUri.Uri = "Edit"
        Me.tsReqItemsEdit.Name = "tsReqItemsEdit"
        '
        'tsReqItemsDelete
        '
        Me.tsReqItemsDelete.Caption = "Delete Item"
        Me.tsReqItemsDelete.Id = 8
        Me.tsReqItemsDelete.ImageUri.Uri = "Delete"
        Me.tsReqItemsDelete.Name = "tsReqItemsDelete"
        '
        'tsReqItemsContainer
        '
        Me.tsReqItemsContainer.CausesValidation = False
        Me.tsReqItemsContainer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsReqItemsContainer.Location = New System.Drawing.Point(2, 157)
        Me.tsReqItemsContainer.Name = "tsReqItemsContainer"
        Me.tsReqItemsContainer.Size = New System.Drawing.Size(388, 30)
        Me.tsReqItemsContainer.Text = "StandaloneBarDockControl1"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(829, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 549)
        Me.barDockControlBottom.Size = New System.Drawing.Size(829, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 549)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(829, 0)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 549)
        '
        'pnlFees
        '
        Me.pnlFees.Controls.Add(Me.dgFees)
        Me.pnlFees.Controls.Add(Me.tsFeesContainer)
        Me.pnlFees.Location = New System.Drawing.Point(15, 105)
        Me.pnlFees.Name = "pnlFees"
        Me.pnlFees.Size = New System.Drawing.Size(392, 189)
        Me.pnlFees.TabIndex = 93
        '
        'pnlArcDocs
        '
        Me.pnlArcDocs.Controls.Add(Me.dgArcDocs)
        Me.pnlArcDocs.Controls.Add(Me.tsArcDocsContainer)
        Me.pnlArcDocs.Location = New System.Drawing.Point(13, 313)
        Me.pnlArcDocs.Name = "pnlArcDocs"
        Me.pnlArcDocs.Size = New System.Drawing.Size(392, 189)
        Me.pnlArcDocs.TabIndex = 94
        '
        'pnlTemplates
        '
        Me.pnlTemplates.Controls.Add(Me.dgTemplates)
        Me.pnlTemplates.Location = New System.Drawing.Point(425, 105)
        Me.pnlTemplates.Name = "pnlTemplates"
        Me.pnlTemplates.Size = New System.Drawing.Size(392, 189)
        Me.pnlTemplates.TabIndex = 95
        '
        'pnlReqItems
        '
        Me.pnlReqItems.Controls.Add(Me.dgReqItems)
        Me.pnlReqItems.Controls.Add(Me.tsReqItemsContainer)
        Me.pnlReqItems.Location = New System.Drawing.Point(425, 313)
        Me.pnlReqItems.Name = "pnlReqItems"
        Me.pnlReqItems.Size = New System.Drawing.Size(392, 189)
        Me.pnlReqItems.TabIndex = 96
        '
        'frmConfigArchitecturalStageOverride
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(829, 549)
        Me.Controls.Add(Me.pnlReqItems)
        Me.Controls.Add(Me.pnlTemplates)
        Me.Controls.Add(Me.pnlArcDocs)
        Me.Controls.Add(Me.pnlFees)
        Me.Controls.Add(Me.chkAutoApprove)
        Me.Controls.Add(Me.chkAutoReject)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtStageCode)
        Me.Controls.Add(Me.chkAutoAdvance)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtStageName)
        Me.Controls.Add(Me.lblDuration)
        Me.Controls.Add(Me.nudStageLength)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigArchitecturalStageOverride"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Stage"
        CType(Me.nudStageLength.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudStageLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmFees.ResumeLayout(False)
        CType(Me.dgArcDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmDocs.ResumeLayout(False)
        CType(Me.dgReqItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmReqItems.ResumeLayout(False)
        CType(Me.txtStageName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoAdvance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoAdvance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtStageCode.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoReject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoReject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApprove.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoApprove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFees.ResumeLayout(False)
        CType(Me.pnlArcDocs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlArcDocs.ResumeLayout(False)
        CType(Me.pnlTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTemplates.ResumeLayout(False)
        CType(Me.pnlReqItems, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlReqItems.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents nudStageLength As ControlsLib.DJNumericUpDown
    Private WithEvents lblDuration As System.Windows.Forms.Label
    Private WithEvents dgFees As ControlsLib.DJDataGridView
    Private WithEvents dgArcDocs As ControlsLib.DJDataGridView
    Private WithEvents dgReqItems As ControlsLib.DJDataGridView
    Private WithEvents txtStageName As ControlsLib.DJTextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents chkAutoAdvance As ControlsLib.TGCheckBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents txtStageCode As ControlsLib.DJTextBox
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents dgTemplates As ControlsLib.DJDataGridView
    Private WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents chkAutoReject As ControlsLib.TGCheckBox
    Private WithEvents chkAutoApprove As ControlsLib.TGCheckBox
    Private WithEvents cmFees As System.Windows.Forms.ContextMenuStrip
    Private WithEvents AddFeeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents EditFeeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents DeleteFeeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents cmDocs As System.Windows.Forms.ContextMenuStrip
    Private WithEvents cmReqItems As System.Windows.Forms.ContextMenuStrip
    Private WithEvents AddDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents EditDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents DeleteDocumentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents AddItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents EditItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents DeleteItemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents colExclude As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colExcludeDoc As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents colIncludeReqItem As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents barMain As DevExpress.XtraBars.BarManager
    Private WithEvents tsFees As DevExpress.XtraBars.Bar
    Private WithEvents tsFeesAdd As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsFeesEdit As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsFeesDelete As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsFeesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents tsArcDocs As DevExpress.XtraBars.Bar
    Private WithEvents tsArcDocsAdd As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsArcDocsEdit As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsArcDocsDelete As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsArcDocsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents tsReqItems As DevExpress.XtraBars.Bar
    Private WithEvents tsReqItemsAdd As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsReqItemsEdit As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsReqItemsDelete As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsReqItemsContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents pnlReqItems As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlTemplates As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlArcDocs As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlFees As DevExpress.XtraEditors.PanelControl
End Class
