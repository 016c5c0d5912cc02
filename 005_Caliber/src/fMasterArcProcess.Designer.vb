<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fMasterArcProcess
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(fMasterArcProcess))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.mnuRejectionStages = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniRejectionNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniREjectionEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniRejectionDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuApprovalStages = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniNewApprovalStage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniEditApprovalStage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniDeleteApprovalStage = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbTransactionAccount = New ControlsLib.BMComboBox()
        Me.btnManageTypes = New ControlsLib.DJButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.clbAppliesTo = New ControlsLib.TGCheckedListBox()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colStageName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStageCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuStage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewStageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniEditDS = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteStageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuProcess = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuNewArchitecturalProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniEditProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.splitMain = New DevExpress.XtraEditors.SplitContainerControl()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl()
        Me.sbdcStages = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.fsMain = New DevExpress.XtraBars.Bar()
        Me.fsMainFile = New DevExpress.XtraBars.BarButtonItem()
        Me.popFile = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popFileNewProcess = New DevExpress.XtraBars.BarButtonItem()
        Me.popFileClose = New DevExpress.XtraBars.BarButtonItem()
        Me.fsMainEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.popEdit = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.popEditEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.popEditDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.popEditFees = New DevExpress.XtraBars.BarButtonItem()
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.bbiAddStage = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.bbiAddAppr = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEditAppr = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDeleteAppr = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiAddRej = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiEditRej = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDeleteRej = New DevExpress.XtraBars.BarButtonItem()
        Me.chkUncheckAll = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckALl = New DevExpress.XtraEditors.CheckEdit()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.mnuRejectionStages.SuspendLayout()
        Me.mnuApprovalStages.SuspendLayout()
        CType(Me.cmbTransactionAccount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTransactionAccount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnManageTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbAppliesTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuStage.SuspendLayout()
        Me.cmnuProcess.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.SuspendLayout()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.popEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckALl.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn5.HeaderText = "Stage Name"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Width = 125
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridViewTextBoxColumn6.HeaderText = "Stage Code"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 125
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridViewTextBoxColumn8.HeaderText = ""
        Me.DataGridViewTextBoxColumn8.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'mnuRejectionStages
        '
        Me.mnuRejectionStages.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.mnuRejectionStages.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuRejectionStages.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniRejectionNew, Me.mniREjectionEdit, Me.mniRejectionDelete})
        Me.mnuRejectionStages.Name = "cmnuStage"
        Me.mnuRejectionStages.Size = New System.Drawing.Size(165, 76)
        '
        'mniRejectionNew
        '
        Me.mniRejectionNew.Name = "mniRejectionNew"
        Me.mniRejectionNew.Size = New System.Drawing.Size(164, 24)
        Me.mniRejectionNew.Text = "New Stage"
        '
        'mniREjectionEdit
        '
        Me.mniREjectionEdit.Name = "mniREjectionEdit"
        Me.mniREjectionEdit.Size = New System.Drawing.Size(164, 24)
        Me.mniREjectionEdit.Text = "Edit Stage"
        '
        'mniRejectionDelete
        '
        Me.mniRejectionDelete.Name = "mniRejectionDelete"
        Me.mniRejectionDelete.Size = New System.Drawing.Size(164, 24)
        Me.mniRejectionDelete.Text = "Delete Stage"
        '
        'mnuApprovalStages
        '
        Me.mnuApprovalStages.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.mnuApprovalStages.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.mnuApprovalStages.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniNewApprovalStage, Me.mniEditApprovalStage, Me.mniDeleteApprovalStage})
        Me.mnuApprovalStages.Name = "cmnuStage"
        Me.mnuApprovalStages.Size = New System.Drawing.Size(165, 76)
        '
        'mniNewApprovalStage
        '
        Me.mniNewApprovalStage.Name = "mniNewApprovalStage"
        Me.mniNewApprovalStage.Size = New System.Drawing.Size(164, 24)
        Me.mniNewApprovalStage.Text = "New Stage"
        '
        'mniEditApprovalStage
        '
        Me.mniEditApprovalStage.Name = "mniEditApprovalStage"
        Me.mniEditApprovalStage.Size = New System.Drawing.Size(164, 24)
        Me.mniEditApprovalStage.Text = "Edit Stage"
        '
        'mniDeleteApprovalStage
        '
        Me.mniDeleteApprovalStage.Name = "mniDeleteApprovalStage"
        Me.mniDeleteApprovalStage.Size = New System.Drawing.Size(164, 24)
        Me.mniDeleteApprovalStage.Text = "Delete Stage"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Stage Name"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 125
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn2.HeaderText = "Stage Code"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 125
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn4.HeaderText = ""
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(8, 528)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(398, 17)
        Me.Label2.TabIndex = 92
        Me.Label2.Text = "Designated Transaction Account for Architectural Fees/Charges:"
        '
        'cmbTransactionAccount
        '
        Me.cmbTransactionAccount.AutoCompleteCustomSource = resources.GetObject("cmbTransactionAccount.AutoCompleteCustomSource")
        Me.cmbTransactionAccount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbTransactionAccount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbTransactionAccount.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbTransactionAccount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTransactionAccount.DropDownWidth = 0
        Me.cmbTransactionAccount.DroppedDown = False
        Me.cmbTransactionAccount.FormattingEnabled = False
        Me.cmbTransactionAccount.Location = New System.Drawing.Point(11, 548)
        Me.cmbTransactionAccount.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbTransactionAccount.MaxDropDownItems = 7
        Me.cmbTransactionAccount.Name = "cmbTransactionAccount"
        Me.cmbTransactionAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbTransactionAccount.Size = New System.Drawing.Size(418, 22)
        Me.cmbTransactionAccount.Sorted = False
        Me.cmbTransactionAccount.TabIndex = 91
        '
        'btnManageTypes
        '
        Me.btnManageTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnManageTypes.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnManageTypes.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnManageTypes.ImageKey = ""
        Me.btnManageTypes.ImageOptions.ImageIndex = 4
        Me.btnManageTypes.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnManageTypes.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnManageTypes.Location = New System.Drawing.Point(11, 740)
        Me.btnManageTypes.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnManageTypes.Name = "btnManageTypes"
        Me.btnManageTypes.Size = New System.Drawing.Size(165, 34)
        Me.btnManageTypes.TabIndex = 90
        Me.btnManageTypes.Text = "Manage Types"
        Me.btnManageTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnManageTypes.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnManageTypes.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(8, 576)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(193, 17)
        Me.Label8.TabIndex = 89
        Me.Label8.Text = "Applicable Architectural Types:"
        '
        'clbAppliesTo
        '
        Me.clbAppliesTo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbAppliesTo.CheckOnClick = True
        Me.clbAppliesTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbAppliesTo.FormattingEnabled = False
        Me.clbAppliesTo.IntegralHeight = False
        Me.clbAppliesTo.Location = New System.Drawing.Point(11, 596)
        Me.clbAppliesTo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.clbAppliesTo.Name = "clbAppliesTo"
        Me.clbAppliesTo.Size = New System.Drawing.Size(800, 113)
        Me.clbAppliesTo.Sorted = False
        Me.clbAppliesTo.TabIndex = 88
        Me.clbAppliesTo.ThreeDCheckBoxes = False
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageOptions.Image = CType(resources.GetObject("btnDown.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnDown.Location = New System.Drawing.Point(818, 62)
        Me.btnDown.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(29, 31)
        Me.btnDown.TabIndex = 54
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageOptions.Image = CType(resources.GetObject("btnUp.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnUp.Location = New System.Drawing.Point(818, 22)
        Me.btnUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(29, 31)
        Me.btnUp.TabIndex = 53
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 2)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 17)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Stages:"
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
        Me.dgMain.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.AutoSelectFirstRow = True
        Me.dgMain.AutoSizeColumnsMode = Nothing
        Me.dgMain.BackGroundColor = System.Drawing.Color.Empty
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.Cells = Nothing
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgMain.ColumnHeadersHeightSizeMode = 0
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colStageName, Me.colStageCode, Me.colFill})
        Me.dgMain.ContextMenuStrip = Me.cmnuStage
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.DisableReorder = False
        Me.dgMain.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(2, 40)
        Me.dgMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = False
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = 0
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = True
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(794, 459)
        Me.dgMain.TabIndex = 14
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'colStageName
        '
        Me.colStageName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStageName.HeaderText = "Stage Name"
        Me.colStageName.MinimumWidth = 6
        Me.colStageName.Name = "colStageName"
        Me.colStageName.ReadOnly = True
        Me.colStageName.Width = 125
        '
        'colStageCode
        '
        Me.colStageCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colStageCode.DefaultCellStyle = DataGridViewCellStyle6
        Me.colStageCode.HeaderText = "Stage Code"
        Me.colStageCode.MinimumWidth = 6
        Me.colStageCode.Name = "colStageCode"
        Me.colStageCode.ReadOnly = True
        Me.colStageCode.Width = 125
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.colFill.DefaultCellStyle = DataGridViewCellStyle8
        Me.colFill.HeaderText = ""
        Me.colFill.MinimumWidth = 6
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'cmnuStage
        '
        Me.cmnuStage.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmnuStage.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuStage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewStageToolStripMenuItem, Me.mniEditDS, Me.DeleteStageToolStripMenuItem, Me.ToolStripMenuItem4, Me.MoveUpToolStripMenuItem, Me.MoveDownToolStripMenuItem})
        Me.cmnuStage.Name = "cmnuStage"
        Me.cmnuStage.Size = New System.Drawing.Size(165, 130)
        '
        'NewStageToolStripMenuItem
        '
        Me.NewStageToolStripMenuItem.Name = "NewStageToolStripMenuItem"
        Me.NewStageToolStripMenuItem.Size = New System.Drawing.Size(164, 24)
        Me.NewStageToolStripMenuItem.Text = "New Stage"
        '
        'mniEditDS
        '
        Me.mniEditDS.Name = "mniEditDS"
        Me.mniEditDS.Size = New System.Drawing.Size(164, 24)
        Me.mniEditDS.Text = "Edit Stage"
        '
        'DeleteStageToolStripMenuItem
        '
        Me.DeleteStageToolStripMenuItem.Name = "DeleteStageToolStripMenuItem"
        Me.DeleteStageToolStripMenuItem.Size = New System.Drawing.Size(164, 24)
        Me.DeleteStageToolStripMenuItem.Text = "Delete Stage"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(161, 6)
        '
        'MoveUpToolStripMenuItem
        '
        Me.MoveUpToolStripMenuItem.Name = "MoveUpToolStripMenuItem"
        Me.MoveUpToolStripMenuItem.Size = New System.Drawing.Size(164, 24)
        Me.MoveUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.Size = New System.Drawing.Size(164, 24)
        Me.MoveDownToolStripMenuItem.Text = "Move Down"
        '
        'cmnuProcess
        '
        Me.cmnuProcess.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmnuProcess.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuProcess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuNewArchitecturalProcess, Me.mniEditProcess, Me.cmnuDelete})
        Me.cmnuProcess.Name = "cmnuProcess"
        Me.cmnuProcess.Size = New System.Drawing.Size(264, 76)
        '
        'cmnuNewArchitecturalProcess
        '
        Me.cmnuNewArchitecturalProcess.Name = "cmnuNewArchitecturalProcess"
        Me.cmnuNewArchitecturalProcess.Size = New System.Drawing.Size(263, 24)
        Me.cmnuNewArchitecturalProcess.Text = "New Architectural Process"
        '
        'mniEditProcess
        '
        Me.mniEditProcess.Name = "mniEditProcess"
        Me.mniEditProcess.Size = New System.Drawing.Size(263, 24)
        Me.mniEditProcess.Text = "Edit Architectural Process"
        '
        'cmnuDelete
        '
        Me.cmnuDelete.Name = "cmnuDelete"
        Me.cmnuDelete.Size = New System.Drawing.Size(263, 24)
        Me.cmnuDelete.Text = "Delete Architectural Process"
        '
        'pnlBottom
        '
        Me.pnlBottom.BackColor = System.Drawing.Color.Transparent
        Me.pnlBottom.Controls.Add(Me.btnClose)
        Me.pnlBottom.Controls.Add(Me.btnSave)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 818)
        Me.pnlBottom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1169, 44)
        Me.pnlBottom.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.Image = CType(resources.GetObject("btnClose.ImageOptions.Image"), System.Drawing.Image)
        Me.btnClose.ImageOptions.ImageIndex = 3
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(1068, 5)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(92, 34)
        Me.btnClose.TabIndex = 41
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.Image = CType(resources.GetObject("btnSave.ImageOptions.Image"), System.Drawing.Image)
        Me.btnSave.ImageOptions.ImageIndex = 2
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(968, 5)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(92, 34)
        Me.btnSave.TabIndex = 42
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Location = New System.Drawing.Point(0, 29)
        Me.splitMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.splitMain.Name = "splitMain"
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.tvMain)
        Me.splitMain.Panel1.Text = "Panel1"
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.pnlMain)
        Me.splitMain.Panel2.Controls.Add(Me.Label1)
        Me.splitMain.Panel2.Controls.Add(Me.btnUp)
        Me.splitMain.Panel2.Controls.Add(Me.btnManageTypes)
        Me.splitMain.Panel2.Controls.Add(Me.cmbTransactionAccount)
        Me.splitMain.Panel2.Controls.Add(Me.clbAppliesTo)
        Me.splitMain.Panel2.Controls.Add(Me.Label8)
        Me.splitMain.Panel2.Controls.Add(Me.Label2)
        Me.splitMain.Panel2.Controls.Add(Me.btnDown)
        Me.splitMain.Panel2.Controls.Add(Me.chkUncheckAll)
        Me.splitMain.Panel2.Controls.Add(Me.chkCheckALl)
        Me.splitMain.Panel2.Text = "Panel2"
        Me.splitMain.Size = New System.Drawing.Size(1169, 789)
        Me.splitMain.SplitterPosition = 309
        Me.splitMain.TabIndex = 4
        Me.splitMain.Text = "SplitContainerControl1"
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvMain.ContextMenuStrip = Me.cmnuProcess
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.tvMain.MinWidth = 25
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsCustomization.AllowBandMoving = False
        Me.tvMain.OptionsCustomization.AllowBandResizing = False
        Me.tvMain.OptionsCustomization.AllowColumnMoving = False
        Me.tvMain.OptionsCustomization.AllowColumnResizing = False
        Me.tvMain.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.KeepSelectedOnClick = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(309, 789)
        Me.tvMain.TabIndex = 0
        Me.tvMain.TreeLevelWidth = 22
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = " "
        Me.TreeListColumn1.FieldName = "TreeListColumn1"
        Me.TreeListColumn1.MinWidth = 42
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        Me.TreeListColumn1.Width = 94
        '
        'pnlMain
        '
        Me.pnlMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlMain.Controls.Add(Me.sbdcStages)
        Me.pnlMain.Controls.Add(Me.dgMain)
        Me.pnlMain.Location = New System.Drawing.Point(11, 22)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(800, 501)
        Me.pnlMain.TabIndex = 0
        '
        'sbdcStages
        '
        Me.sbdcStages.CausesValidation = False
        Me.sbdcStages.Dock = System.Windows.Forms.DockStyle.Top
        Me.sbdcStages.Location = New System.Drawing.Point(2, 2)
        Me.sbdcStages.Manager = Me.barMain
        Me.sbdcStages.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.sbdcStages.Name = "sbdcStages"
        Me.sbdcStages.Size = New System.Drawing.Size(796, 40)
        Me.sbdcStages.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.AllowCustomization = False
        Me.barMain.AllowMoveBarOnToolbar = False
        Me.barMain.AllowQuickCustomization = False
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.fsMain, Me.Bar1})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.sbdcStages)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.fsMainFile, Me.fsMainEdit, Me.popFileNewProcess, Me.popFileClose, Me.popEditEdit, Me.popEditDelete, Me.popEditFees, Me.bbiAddStage, Me.bbiEdit, Me.bbiDelete, Me.bbiAddAppr, Me.bbiEditAppr, Me.bbiDeleteAppr, Me.bbiAddRej, Me.bbiEditRej, Me.bbiDeleteRej})
        Me.barMain.MainMenu = Me.fsMain
        Me.barMain.MaxItemId = 25
        '
        'fsMain
        '
        Me.fsMain.BarName = "Main menu"
        Me.fsMain.DockCol = 0
        Me.fsMain.DockRow = 0
        Me.fsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.fsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.fsMainFile), New DevExpress.XtraBars.LinkPersistInfo(Me.fsMainEdit)})
        Me.fsMain.OptionsBar.AllowQuickCustomization = False
        Me.fsMain.OptionsBar.DisableClose = True
        Me.fsMain.OptionsBar.DisableCustomization = True
        Me.fsMain.OptionsBar.DrawDragBorder = False
        Me.fsMain.OptionsBar.MultiLine = True
        Me.fsMain.OptionsBar.UseWholeRow = True
        Me.fsMain.Text = "Main menu"
        '
        'fsMainFile
        '
        Me.fsMainFile.ActAsDropDown = True
        Me.fsMainFile.AllowDrawArrow = False
        Me.fsMainFile.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.fsMainFile.Caption = "File"
        Me.fsMainFile.DropDownControl = Me.popFile
        Me.fsMainFile.Id = 3
        Me.fsMainFile.Name = "fsMainFile"
        '
        'popFile
        '
        Me.popFile.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popFileNewProcess), New DevExpress.XtraBars.LinkPersistInfo(Me.popFileClose, True)})
        Me.popFile.Manager = Me.barMain
        Me.popFile.Name = "popFile"
        '
        'popFileNewProcess
        '
        Me.popFileNewProcess.Caption = "New Architectural Process"
        Me.popFileNewProcess.Id = 11
        Me.popFileNewProcess.Name = "popFileNewProcess"
        '
        'popFileClose
        '
        Me.popFileClose.Caption = "Close"
        Me.popFileClose.Id = 12
        Me.popFileClose.Name = "popFileClose"
        '
        'fsMainEdit
        '
        Me.fsMainEdit.ActAsDropDown = True
        Me.fsMainEdit.AllowDrawArrow = False
        Me.fsMainEdit.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.fsMainEdit.Caption = "Edit"
        Me.fsMainEdit.DropDownControl = Me.popEdit
        Me.fsMainEdit.Id = 4
        Me.fsMainEdit.Name = "fsMainEdit"
        '
        'popEdit
        '
        Me.popEdit.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.popEditEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditDelete), New DevExpress.XtraBars.LinkPersistInfo(Me.popEditFees, True)})
        Me.popEdit.Manager = Me.barMain
        Me.popEdit.Name = "popEdit"
        '
        'popEditEdit
        '
        Me.popEditEdit.Caption = "Edit"
        Me.popEditEdit.Id = 13
        Me.popEditEdit.Name = "popEditEdit"
        '
        'popEditDelete
        '
        Me.popEditDelete.Caption = "Delete"
        Me.popEditDelete.Id = 14
        Me.popEditDelete.Name = "popEditDelete"
        '
        'popEditFees
        '
        Me.popEditFees.Caption = "Architectural Fee Types"
        Me.popEditFees.Id = 15
        Me.popEditFees.Name = "popEditFees"
        '
        'Bar1
        '
        Me.Bar1.BarName = "barstages"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiAddStage), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiEdit), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete)})
        Me.Bar1.OptionsBar.DrawBorder = False
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.StandaloneBarDockControl = Me.sbdcStages
        Me.Bar1.Text = "barstages"
        '
        'bbiAddStage
        '
        Me.bbiAddStage.Caption = "Add"
        Me.bbiAddStage.Id = 16
        Me.bbiAddStage.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiAddStage.Name = "bbiAddStage"
        '
        'bbiEdit
        '
        Me.bbiEdit.Caption = "Edit"
        Me.bbiEdit.Id = 17
        Me.bbiEdit.ImageOptions.ImageUri.Uri = "Edit"
        Me.bbiEdit.Name = "bbiEdit"
        '
        'bbiDelete
        '
        Me.bbiDelete.Caption = "Delete"
        Me.bbiDelete.Id = 18
        Me.bbiDelete.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDelete.Name = "bbiDelete"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.barMain
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(1169, 29)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 862)
        Me.barDockControlBottom.Manager = Me.barMain
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(1169, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 29)
        Me.barDockControlLeft.Manager = Me.barMain
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 833)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1169, 29)
        Me.barDockControlRight.Manager = Me.barMain
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 833)
        '
        'bbiAddAppr
        '
        Me.bbiAddAppr.Caption = "Add"
        Me.bbiAddAppr.Id = 19
        Me.bbiAddAppr.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiAddAppr.Name = "bbiAddAppr"
        '
        'bbiEditAppr
        '
        Me.bbiEditAppr.Caption = "Edit"
        Me.bbiEditAppr.Id = 20
        Me.bbiEditAppr.ImageOptions.ImageUri.Uri = "Edit"
        Me.bbiEditAppr.Name = "bbiEditAppr"
        '
        'bbiDeleteAppr
        '
        Me.bbiDeleteAppr.Caption = "Delete"
        Me.bbiDeleteAppr.Id = 21
        Me.bbiDeleteAppr.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDeleteAppr.Name = "bbiDeleteAppr"
        '
        'bbiAddRej
        '
        Me.bbiAddRej.Caption = "Add"
        Me.bbiAddRej.Id = 22
        Me.bbiAddRej.ImageOptions.ImageUri.Uri = "AddItem"
        Me.bbiAddRej.Name = "bbiAddRej"
        '
        'bbiEditRej
        '
        Me.bbiEditRej.Caption = "Edit"
        Me.bbiEditRej.Id = 23
        Me.bbiEditRej.ImageOptions.ImageUri.Uri = "Edit"
        Me.bbiEditRej.Name = "bbiEditRej"
        '
        'bbiDeleteRej
        '
        Me.bbiDeleteRej.Caption = "Delete"
        Me.bbiDeleteRej.Id = 24
        Me.bbiDeleteRej.ImageOptions.ImageUri.Uri = "Delete"
        Me.bbiDeleteRej.Name = "bbiDeleteRej"
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Location = New System.Drawing.Point(100, 711)
        Me.chkUncheckAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkUncheckAll.MenuManager = Me.barMain
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(94, 20)
        Me.chkUncheckAll.TabIndex = 94
        '
        'chkCheckALl
        '
        Me.chkCheckALl.EditValue = True
        Me.chkCheckALl.Location = New System.Drawing.Point(14, 711)
        Me.chkCheckALl.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkCheckALl.MenuManager = Me.barMain
        Me.chkCheckALl.Name = "chkCheckALl"
        Me.chkCheckALl.Properties.Caption = "Check All"
        Me.chkCheckALl.Size = New System.Drawing.Size(94, 20)
        Me.chkCheckALl.TabIndex = 93
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(1144, 5)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 165
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'fMasterArcProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1169, 862)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "fMasterArcProcess"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Processes"
        Me.mnuRejectionStages.ResumeLayout(False)
        Me.mnuApprovalStages.ResumeLayout(False)
        CType(Me.cmbTransactionAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTransactionAccount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnManageTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbAppliesTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuStage.ResumeLayout(False)
        Me.cmnuProcess.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.popEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckALl.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlBottom As Panel
    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents cmnuStage As ContextMenuStrip
    Friend WithEvents NewStageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteStageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmnuProcess As ContextMenuStrip
    Friend WithEvents cmnuNewArchitecturalProcess As ToolStripMenuItem
    Friend WithEvents cmnuDelete As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents MoveUpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents mniEditDS As ToolStripMenuItem
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents Label8 As Label
    Friend WithEvents clbAppliesTo As ControlsLib.TGCheckedListBox
    Friend WithEvents colStageName As DataGridViewTextBoxColumn
    Friend WithEvents colStageCode As DataGridViewTextBoxColumn
    Friend WithEvents colFill As DataGridViewTextBoxColumn
    Friend WithEvents btnManageTypes As ControlsLib.DJButton
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbTransactionAccount As ControlsLib.BMComboBox
    Friend WithEvents mnuApprovalStages As ContextMenuStrip
    Friend WithEvents mniNewApprovalStage As ToolStripMenuItem
    Friend WithEvents mniEditApprovalStage As ToolStripMenuItem
    Friend WithEvents mniDeleteApprovalStage As ToolStripMenuItem
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents mnuRejectionStages As ContextMenuStrip
    Friend WithEvents mniRejectionNew As ToolStripMenuItem
    Friend WithEvents mniREjectionEdit As ToolStripMenuItem
    Friend WithEvents mniRejectionDelete As ToolStripMenuItem
    Friend WithEvents mniEditProcess As ToolStripMenuItem
    Friend WithEvents splitMain As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents barMain As DevExpress.XtraBars.BarManager
    Friend WithEvents fsMain As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents fsMainFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents fsMainEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tvMain As ControlsLib.DJTreeView
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents popFile As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popEdit As DevExpress.XtraBars.PopupMenu
    Friend WithEvents popFileNewProcess As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popFileClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents popEditFees As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents sbdcStages As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents bbiAddStage As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiAddAppr As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEditAppr As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDeleteAppr As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiAddRej As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiEditRej As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDeleteRej As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents chkUncheckAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckALl As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents pbHelp As PictureBox
End Class
