<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcesses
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProcesses))
        Me.RadPanel1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.lstProcesses = New ControlsLib.TGListBox()
        Me.cmProcess = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmProcessNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmProcessEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmProcessDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.splitMain = New DevExpress.XtraEditors.SplitContainerControl()
        Me.splitSecondary = New DevExpress.XtraEditors.SplitContainerControl()
        Me.dgStagesDX = New ControlsLib.DJDataGridView()
        Me.colID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDuration = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colExpiryAction = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsStagesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.tsTypesContainer = New DevExpress.XtraBars.StandaloneBarDockControl()
        Me.barMain = New DevExpress.XtraBars.BarManager(Me.components)
        Me.tsMain = New DevExpress.XtraBars.Bar()
        Me.tsbNewProcessDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditProcessDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteProcessDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsStages = New DevExpress.XtraBars.Bar()
        Me.lblStages = New DevExpress.XtraBars.BarStaticItem()
        Me.tsbNewStageDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditStageDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteStageDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsTypes = New DevExpress.XtraBars.Bar()
        Me.lblSubmissionTypes = New DevExpress.XtraBars.BarStaticItem()
        Me.tsbNewSubmissionTypeDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbEditSubmissionTypeDX = New DevExpress.XtraBars.BarButtonItem()
        Me.tsbDeleteSubmissionTypeDX = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.cmStage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmStageNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmStageEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmStageDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmTypes = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmTypesNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmTypesEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmTypesDelete = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.RadPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPanel1.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmProcess.SuspendLayout()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.SuspendLayout()
        CType(Me.splitSecondary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitSecondary.SuspendLayout()
        CType(Me.dgStagesDX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmStage.SuspendLayout()
        Me.cmTypes.SuspendLayout()
        Me.SuspendLayout()
        '
        'RadPanel1
        '
        Me.RadPanel1.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.RadPanel1.Appearance.Options.UseBackColor = True
        Me.RadPanel1.Controls.Add(Me.btnSave)
        Me.RadPanel1.Controls.Add(Me.btnClose)
        Me.RadPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RadPanel1.Location = New System.Drawing.Point(0, 475)
        Me.RadPanel1.Name = "RadPanel1"
        Me.RadPanel1.Size = New System.Drawing.Size(785, 44)
        Me.RadPanel1.TabIndex = 1
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = My.Resources.Resources.accept
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(634, 8)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(68, 27)
        Me.btnSave.TabIndex = 1
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.delete
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(708, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(68, 27)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'TreeListColumn1
        '
        Me.TreeListColumn1.Caption = " "
        Me.TreeListColumn1.FieldName = "TreeListColumn1"
        Me.TreeListColumn1.MinWidth = 34
        Me.TreeListColumn1.Name = "TreeListColumn1"
        Me.TreeListColumn1.Visible = True
        Me.TreeListColumn1.VisibleIndex = 0
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.TreeListColumn1})
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 30)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsBehavior.Editable = False
        Me.tvMain.OptionsBehavior.KeepSelectedOnClick = False
        Me.tvMain.OptionsCustomization.AllowBandMoving = False
        Me.tvMain.OptionsCustomization.AllowBandResizing = False
        Me.tvMain.OptionsCustomization.AllowColumnMoving = False
        Me.tvMain.OptionsCustomization.AllowColumnResizing = False
        Me.tvMain.OptionsCustomization.AllowQuickHideColumns = False
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvMain.OptionsView.ShowCheckBoxes = True
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(554, 192)
        Me.tvMain.TabIndex = 1
        '
        'lstProcesses
        '
        Me.lstProcesses.ContextMenuStrip = Me.cmProcess
        Me.lstProcesses.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstProcesses.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProcesses.FormattingEnabled = False
        Me.lstProcesses.Location = New System.Drawing.Point(0, 0)
        Me.lstProcesses.Name = "lstProcesses"
        Me.lstProcesses.Size = New System.Drawing.Size(226, 444)
        Me.lstProcesses.Sorted = False
        Me.lstProcesses.TabIndex = 0
        '
        'cmProcess
        '
        Me.cmProcess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmProcessNew, Me.cmProcessEdit, Me.cmProcessDelete})
        Me.cmProcess.Name = "cmProcess"
        Me.cmProcess.Size = New System.Drawing.Size(151, 70)
        '
        'cmProcessNew
        '
        Me.cmProcessNew.Name = "cmProcessNew"
        Me.cmProcessNew.Size = New System.Drawing.Size(150, 22)
        Me.cmProcessNew.Text = "New Process"
        '
        'cmProcessEdit
        '
        Me.cmProcessEdit.Name = "cmProcessEdit"
        Me.cmProcessEdit.Size = New System.Drawing.Size(150, 22)
        Me.cmProcessEdit.Text = "Edit Process"
        '
        'cmProcessDelete
        '
        Me.cmProcessDelete.Name = "cmProcessDelete"
        Me.cmProcessDelete.Size = New System.Drawing.Size(150, 22)
        Me.cmProcessDelete.Text = "Delete Process"
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.Location = New System.Drawing.Point(0, 31)
        Me.splitMain.Name = "splitMain"
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.lstProcesses)
        Me.splitMain.Panel1.Text = "Panel1"
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.splitSecondary)
        Me.splitMain.Panel2.Text = "Panel2"
        Me.splitMain.Size = New System.Drawing.Size(785, 444)
        Me.splitMain.SplitterPosition = 226
        Me.splitMain.TabIndex = 4
        Me.splitMain.Text = "SplitContainerControl1"
        '
        'splitSecondary
        '
        Me.splitSecondary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitSecondary.Horizontal = False
        Me.splitSecondary.Location = New System.Drawing.Point(0, 0)
        Me.splitSecondary.Name = "splitSecondary"
        '
        'splitSecondary.Panel1
        '
        Me.splitSecondary.Panel1.Controls.Add(Me.dgStagesDX)
        Me.splitSecondary.Panel1.Controls.Add(Me.tsStagesContainer)
        Me.splitSecondary.Panel1.Text = "Panel1"
        '
        'splitSecondary.Panel2
        '
        Me.splitSecondary.Panel2.Controls.Add(Me.tvMain)
        Me.splitSecondary.Panel2.Controls.Add(Me.tsTypesContainer)
        Me.splitSecondary.Panel2.Text = "Panel2"
        Me.splitSecondary.Size = New System.Drawing.Size(554, 444)
        Me.splitSecondary.SplitterPosition = 217
        Me.splitSecondary.TabIndex = 0
        Me.splitSecondary.Text = "SplitContainerControl1"
        '
        'dgStagesDX
        '
        Me.dgStagesDX.AllowGridPopupMenu = True
        Me.dgStagesDX.AllowUserToAddRows = False
        Me.dgStagesDX.AllowUserToDeleteRows = False
        Me.dgStagesDX.AllowUserToEditRows = False
        Me.dgStagesDX.AllowUserToOrderColumns = False
        Me.dgStagesDX.AllowUserToResizeColumns = False
        Me.dgStagesDX.AllowUserToResizeRows = False
        Me.dgStagesDX.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgStagesDX.AutoSelectFirstRow = True
        Me.dgStagesDX.AutoSizeColumnsMode = Nothing
        Me.dgStagesDX.BackGroundColor = System.Drawing.Color.Empty
        Me.dgStagesDX.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgStagesDX.Cells = Nothing
        Me.dgStagesDX.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgStagesDX.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgStagesDX.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colID, Me.colName, Me.colCode, Me.colType, Me.colDuration, Me.colExpiryAction})
        Me.dgStagesDX.CurrentCell = Nothing
        Me.dgStagesDX.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgStagesDX.CustomDraw = False
        Me.dgStagesDX.CustomSort = False
        Me.dgStagesDX.DisableColumnChanging = False
        Me.dgStagesDX.DisableReorder = False
        Me.dgStagesDX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgStagesDX.ExtraViewSettingsString = ""
        Me.dgStagesDX.Location = New System.Drawing.Point(0, 30)
        Me.dgStagesDX.MultiSelect = False
        Me.dgStagesDX.Name = "dgStagesDX"
        Me.dgStagesDX.ReadOnly = False
        Me.dgStagesDX.RowHeadersVisible = False
        Me.dgStagesDX.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgStagesDX.Rows = CType(resources.GetObject("dgStagesDX.Rows"), System.Collections.ArrayList)
        Me.dgStagesDX.RowsDefaultCellStyle = Nothing
        Me.dgStagesDX.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgStagesDX.SelectionMode = True
        Me.dgStagesDX.ShowEditingIcon = False
        Me.dgStagesDX.Size = New System.Drawing.Size(554, 187)
        Me.dgStagesDX.TabIndex = 3
        Me.dgStagesDX.ViewSettingsFolderName = "Caliber"
        '
        'colID
        '
        Me.colID.HeaderText = "ID"
        Me.colID.Name = "colID"
        '
        'colName
        '
        Me.colName.HeaderText = "Stage Name"
        Me.colName.Name = "colName"
        '
        'colCode
        '
        Me.colCode.HeaderText = "Code"
        Me.colCode.Name = "colCode"
        '
        'colType
        '
        Me.colType.HeaderText = "Type"
        Me.colType.Name = "colType"
        '
        'colDuration
        '
        Me.colDuration.HeaderText = "Duration (days)"
        Me.colDuration.Name = "colDuration"
        '
        'colExpiryAction
        '
        Me.colExpiryAction.HeaderText = "Expiry Action"
        Me.colExpiryAction.Name = "colExpiryAction"
        '
        'tsStagesContainer
        '
        Me.tsStagesContainer.CausesValidation = False
        Me.tsStagesContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsStagesContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsStagesContainer.Name = "tsStagesContainer"
        Me.tsStagesContainer.Size = New System.Drawing.Size(554, 30)
        Me.tsStagesContainer.Text = "StandaloneBarDockControl1"
        '
        'tsTypesContainer
        '
        Me.tsTypesContainer.CausesValidation = False
        Me.tsTypesContainer.Dock = System.Windows.Forms.DockStyle.Top
        Me.tsTypesContainer.Location = New System.Drawing.Point(0, 0)
        Me.tsTypesContainer.Name = "tsTypesContainer"
        Me.tsTypesContainer.Size = New System.Drawing.Size(554, 30)
        Me.tsTypesContainer.Text = "StandaloneBarDockControl1"
        '
        'barMain
        '
        Me.barMain.AllowShowToolbarsPopup = False
        Me.barMain.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.tsMain, Me.tsStages, Me.tsTypes})
        Me.barMain.DockControls.Add(Me.barDockControlTop)
        Me.barMain.DockControls.Add(Me.barDockControlBottom)
        Me.barMain.DockControls.Add(Me.barDockControlLeft)
        Me.barMain.DockControls.Add(Me.barDockControlRight)
        Me.barMain.DockControls.Add(Me.tsStagesContainer)
        Me.barMain.DockControls.Add(Me.tsTypesContainer)
        Me.barMain.Form = Me
        Me.barMain.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsbNewProcessDX, Me.tsbEditProcessDX, Me.tsbDeleteProcessDX, Me.tsbNewStageDX, Me.tsbEditStageDX, Me.tsbDeleteStageDX, Me.tsbNewSubmissionTypeDX, Me.tsbEditSubmissionTypeDX, Me.tsbDeleteSubmissionTypeDX, Me.lblStages, Me.lblSubmissionTypes})
        Me.barMain.MaxItemId = 13
        '
        'tsMain
        '
        Me.tsMain.BarName = "Tools"
        Me.tsMain.DockCol = 0
        Me.tsMain.DockRow = 0
        Me.tsMain.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.tsMain.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewProcessDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditProcessDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteProcessDX)})
        Me.tsMain.OptionsBar.AllowQuickCustomization = False
        Me.tsMain.OptionsBar.DisableClose = True
        Me.tsMain.OptionsBar.DisableCustomization = True
        Me.tsMain.OptionsBar.DrawDragBorder = False
        Me.tsMain.OptionsBar.UseWholeRow = True
        Me.tsMain.Text = "Tools"
        '
        'tsbNewProcessDX
        '
        Me.tsbNewProcessDX.Caption = "New Process"
        Me.tsbNewProcessDX.Id = 0
        Me.tsbNewProcessDX.ImageUri.Uri = "AddItem"
        Me.tsbNewProcessDX.Name = "tsbNewProcessDX"
        '
        'tsbEditProcessDX
        '
        Me.tsbEditProcessDX.Caption = "Edit Process"
        Me.tsbEditProcessDX.Id = 1
        Me.tsbEditProcessDX.ImageUri.Uri = "Edit"
        Me.tsbEditProcessDX.Name = "tsbEditProcessDX"
        '
        'tsbDeleteProcessDX
        '
        Me.tsbDeleteProcessDX.Caption = "Delete Process"
        Me.tsbDeleteProcessDX.Id = 2
        Me.tsbDeleteProcessDX.ImageUri.Uri = "Delete"
        Me.tsbDeleteProcessDX.Name = "tsbDeleteProcessDX"
        '
        'tsStages
        '
        Me.tsStages.BarName = "Stages"
        Me.tsStages.DockCol = 0
        Me.tsStages.DockRow = 0
        Me.tsStages.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsStages.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.lblStages), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewStageDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditStageDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteStageDX)})
        Me.tsStages.OptionsBar.AllowQuickCustomization = False
        Me.tsStages.OptionsBar.DisableClose = True
        Me.tsStages.OptionsBar.DisableCustomization = True
        Me.tsStages.OptionsBar.DrawDragBorder = False
        Me.tsStages.OptionsBar.UseWholeRow = True
        Me.tsStages.StandaloneBarDockControl = Me.tsStagesContainer
        Me.tsStages.Text = "Stages"
        '
        'lblStages
        '
        Me.lblStages.Caption = "Stages"
        Me.lblStages.Id = 11
        Me.lblStages.Name = "lblStages"
        Me.lblStages.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'tsbNewStageDX
        '
        Me.tsbNewStageDX.Caption = "New Stage"
        Me.tsbNewStageDX.Id = 3
        Me.tsbNewStageDX.ImageUri.Uri = "AddItem"
        Me.tsbNewStageDX.Name = "tsbNewStageDX"
        '
        'tsbEditStageDX
        '
        Me.tsbEditStageDX.Caption = "Edit Stage"
        Me.tsbEditStageDX.Id = 4
        Me.tsbEditStageDX.ImageUri.Uri = "Edit"
        Me.tsbEditStageDX.Name = "tsbEditStageDX"
        '
        'tsbDeleteStageDX
        '
        Me.tsbDeleteStageDX.Caption = "Delete Stage"
        Me.tsbDeleteStageDX.Id = 5
        Me.tsbDeleteStageDX.ImageUri.Uri = "Delete"
        Me.tsbDeleteStageDX.Name = "tsbDeleteStageDX"
        '
        'tsTypes
        '
        Me.tsTypes.BarName = "Types"
        Me.tsTypes.DockCol = 0
        Me.tsTypes.DockRow = 0
        Me.tsTypes.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.tsTypes.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.lblSubmissionTypes), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbNewSubmissionTypeDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbEditSubmissionTypeDX), New DevExpress.XtraBars.LinkPersistInfo(Me.tsbDeleteSubmissionTypeDX)})
        Me.tsTypes.OptionsBar.AllowQuickCustomization = False
        Me.tsTypes.OptionsBar.DisableClose = True
        Me.tsTypes.OptionsBar.DisableCustomization = True
        Me.tsTypes.OptionsBar.DrawDragBorder = False
        Me.tsTypes.OptionsBar.UseWholeRow = True
        Me.tsTypes.StandaloneBarDockControl = Me.tsTypesContainer
        Me.tsTypes.Text = "Types"
        '
        'lblSubmissionTypes
        '
        Me.lblSubmissionTypes.Caption = "Architectural Submission Types"
        Me.lblSubmissionTypes.Id = 12
        Me.lblSubmissionTypes.Name = "lblSubmissionTypes"
        Me.lblSubmissionTypes.TextAlignment = System.Drawing.StringAlignment.Near
        '
        'tsbNewSubmissionTypeDX
        '
        Me.tsbNewSubmissionTypeDX.Caption = "Add Submission Type"
        Me.tsbNewSubmissionTypeDX.Id = 7
        Me.tsbNewSubmissionTypeDX.ImageUri.Uri = "AddItem"
        Me.tsbNewSubmissionTypeDX.Name = "tsbNewSubmissionTypeDX"
        '
        'tsbEditSubmissionTypeDX
        '
        Me.tsbEditSubmissionTypeDX.Caption = "Edit Submission Type"
        Me.tsbEditSubmissionTypeDX.Id = 8
        Me.tsbEditSubmissionTypeDX.ImageUri.Uri = "Edit"
        Me.tsbEditSubmissionTypeDX.Name = "tsbEditSubmissionTypeDX"
        '
        'tsbDeleteSubmissionTypeDX
        '
        Me.tsbDeleteSubmissionTypeDX.Caption = "Delete Submission Type"
        Me.tsbDeleteSubmissionTypeDX.Id = 9
        Me.tsbDeleteSubmissionTypeDX.ImageUri.Uri = "Delete"
        Me.tsbDeleteSubmissionTypeDX.Name = "tsbDeleteSubmissionTypeDX"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Size = New System.Drawing.Size(785, 31)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 519)
        Me.barDockControlBottom.Size = New System.Drawing.Size(785, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 31)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 488)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(785, 31)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 488)
        '
        'cmStage
        '
        Me.cmStage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmStageNew, Me.cmStageEdit, Me.cmStageDelete})
        Me.cmStage.Name = "cmStage"
        Me.cmStage.Size = New System.Drawing.Size(140, 70)
        '
        'cmStageNew
        '
        Me.cmStageNew.Name = "cmStageNew"
        Me.cmStageNew.Size = New System.Drawing.Size(139, 22)
        Me.cmStageNew.Text = "New Stage"
        '
        'cmStageEdit
        '
        Me.cmStageEdit.Name = "cmStageEdit"
        Me.cmStageEdit.Size = New System.Drawing.Size(139, 22)
        Me.cmStageEdit.Text = "Edit Stage"
        '
        'cmStageDelete
        '
        Me.cmStageDelete.Name = "cmStageDelete"
        Me.cmStageDelete.Size = New System.Drawing.Size(139, 22)
        Me.cmStageDelete.Text = "Delete Stage"
        '
        'cmTypes
        '
        Me.cmTypes.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmTypesNew, Me.cmTypesEdit, Me.cmTypesDelete})
        Me.cmTypes.Name = "cmTypes"
        Me.cmTypes.Size = New System.Drawing.Size(201, 70)
        '
        'cmTypesNew
        '
        Me.cmTypesNew.Name = "cmTypesNew"
        Me.cmTypesNew.Size = New System.Drawing.Size(200, 22)
        Me.cmTypesNew.Text = "New Submission Type"
        '
        'cmTypesEdit
        '
        Me.cmTypesEdit.Name = "cmTypesEdit"
        Me.cmTypesEdit.Size = New System.Drawing.Size(200, 22)
        Me.cmTypesEdit.Text = "Edit Submission Type"
        '
        'cmTypesDelete
        '
        Me.cmTypesDelete.Name = "cmTypesDelete"
        Me.cmTypesDelete.Size = New System.Drawing.Size(200, 22)
        Me.cmTypesDelete.Text = "Delete Submission Type"
        '
        'frmProcesses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(785, 519)
        Me.Controls.Add(Me.splitMain)
        Me.Controls.Add(Me.RadPanel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmProcesses"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Architectural Processes"
        CType(Me.RadPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPanel1.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstProcesses, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmProcess.ResumeLayout(False)
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        CType(Me.splitSecondary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitSecondary.ResumeLayout(False)
        CType(Me.dgStagesDX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.barMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmStage.ResumeLayout(False)
        Me.cmTypes.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents RadPanel1 As DevExpress.XtraEditors.PanelControl
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents lstProcesses As ControlsLib.TGListBox
    Private WithEvents tvMain As ControlsLib.DJTreeView
    Private WithEvents splitMain As DevExpress.XtraEditors.SplitContainerControl
    Private WithEvents splitSecondary As DevExpress.XtraEditors.SplitContainerControl
    Private WithEvents tsStagesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents tsTypesContainer As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents barMain As DevExpress.XtraBars.BarManager
    Private WithEvents tsMain As DevExpress.XtraBars.Bar
    Private WithEvents tsbNewProcessDX As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbEditProcessDX As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbDeleteProcessDX As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsStages As DevExpress.XtraBars.Bar
    Private WithEvents lblStages As DevExpress.XtraBars.BarStaticItem
    Private WithEvents tsbNewStageDX As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbEditStageDX As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbDeleteStageDX As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsTypes As DevExpress.XtraBars.Bar
    Private WithEvents lblSubmissionTypes As DevExpress.XtraBars.BarStaticItem
    Private WithEvents tsbNewSubmissionTypeDX As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbEditSubmissionTypeDX As DevExpress.XtraBars.BarButtonItem
    Private WithEvents tsbDeleteSubmissionTypeDX As DevExpress.XtraBars.BarButtonItem
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Private WithEvents cmProcess As ContextMenuStrip
    Private WithEvents cmStage As ContextMenuStrip
    Private WithEvents cmProcessNew As ToolStripMenuItem
    Private WithEvents cmProcessEdit As ToolStripMenuItem
    Private WithEvents cmProcessDelete As ToolStripMenuItem
    Private WithEvents cmStageNew As ToolStripMenuItem
    Private WithEvents cmStageEdit As ToolStripMenuItem
    Private WithEvents cmStageDelete As ToolStripMenuItem
    Private WithEvents cmTypes As ContextMenuStrip
    Private WithEvents cmTypesNew As ToolStripMenuItem
    Private WithEvents cmTypesEdit As ToolStripMenuItem
    Private WithEvents cmTypesDelete As ToolStripMenuItem
    Private WithEvents dgStagesDX As ControlsLib.DJDataGridView
    Private WithEvents colID As DataGridViewTextBoxColumn
    Private WithEvents colName As DataGridViewTextBoxColumn
    Private WithEvents colCode As DataGridViewTextBoxColumn
    Private WithEvents colType As DataGridViewTextBoxColumn
    Private WithEvents colDuration As DataGridViewTextBoxColumn
    Private WithEvents colExpiryAction As DataGridViewTextBoxColumn
End Class
