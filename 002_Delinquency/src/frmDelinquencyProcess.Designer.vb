<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelinquencyProcess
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyProcess))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.cmnuProcess = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuNewDelinquencyProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniCopyProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveProcessUpRaisePriorityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveProcessDownLowerPriorityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.pbDelProcMain = New System.Windows.Forms.PictureBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.llDelete = New ControlsLib.DJLinkLabel()
        Me.llEdit = New ControlsLib.DJLinkLabel()
        Me.btnDownNormal = New ControlsLib.DJButton()
        Me.btnUpNormal = New ControlsLib.DJButton()
        Me.llAdd = New ControlsLib.DJLinkLabel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colStageName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStageCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTemplate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNextActionDays = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAssessFine = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSendLetter = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSendStatement = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colIncludeCoupon = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colINcludeReports = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colDoNotAcceptPayment = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colNoWeb = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmnuStage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewStageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniEditDS = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteStageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniCopyStage = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar()
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbiNewNotificationProcess = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiClose = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem()
        Me.PopupMenu2 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.bbiRename = New DevExpress.XtraBars.BarButtonItem()
        Me.bbiDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuProcess.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.pbDelProcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDownNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUpNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuStage.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList2.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 22)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvMain)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlMain)
        Me.SplitContainer1.Size = New System.Drawing.Size(792, 545)
        Me.SplitContainer1.SplitterDistance = 264
        Me.SplitContainer1.TabIndex = 2
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.ContextMenuStrip = Me.cmnuProcess
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFullFocus
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(264, 545)
        Me.tvMain.TabIndex = 1
        '
        'cmnuProcess
        '
        Me.cmnuProcess.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.cmnuProcess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuNewDelinquencyProcess, Me.cmnuRename, Me.cmnuDelete, Me.mniCopyProcess, Me.MoveProcessUpRaisePriorityToolStripMenuItem, Me.MoveProcessDownLowerPriorityToolStripMenuItem})
        Me.cmnuProcess.Name = "cmnuProcess"
        Me.cmnuProcess.Size = New System.Drawing.Size(266, 136)
        '
        'cmnuNewDelinquencyProcess
        '
        Me.cmnuNewDelinquencyProcess.Name = "cmnuNewDelinquencyProcess"
        Me.cmnuNewDelinquencyProcess.Size = New System.Drawing.Size(265, 22)
        Me.cmnuNewDelinquencyProcess.Text = "New Delinquency Process"
        '
        'cmnuRename
        '
        Me.cmnuRename.Name = "cmnuRename"
        Me.cmnuRename.Size = New System.Drawing.Size(265, 22)
        Me.cmnuRename.Text = "Edit Delinquency Process"
        '
        'cmnuDelete
        '
        Me.cmnuDelete.Name = "cmnuDelete"
        Me.cmnuDelete.Size = New System.Drawing.Size(265, 22)
        Me.cmnuDelete.Text = "Delete Delinquency Process"
        '
        'mniCopyProcess
        '
        Me.mniCopyProcess.Name = "mniCopyProcess"
        Me.mniCopyProcess.Size = New System.Drawing.Size(265, 22)
        Me.mniCopyProcess.Text = "Copy Delinquency Process"
        '
        'MoveProcessUpRaisePriorityToolStripMenuItem
        '
        Me.MoveProcessUpRaisePriorityToolStripMenuItem.Name = "MoveProcessUpRaisePriorityToolStripMenuItem"
        Me.MoveProcessUpRaisePriorityToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.MoveProcessUpRaisePriorityToolStripMenuItem.Text = "Move Process Up (Raise Priority)"
        '
        'MoveProcessDownLowerPriorityToolStripMenuItem
        '
        Me.MoveProcessDownLowerPriorityToolStripMenuItem.Name = "MoveProcessDownLowerPriorityToolStripMenuItem"
        Me.MoveProcessDownLowerPriorityToolStripMenuItem.Size = New System.Drawing.Size(265, 22)
        Me.MoveProcessDownLowerPriorityToolStripMenuItem.Text = "Move Process Down (Lower Priority)"
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.pbDelProcMain)
        Me.pnlMain.Controls.Add(Me.Label2)
        Me.pnlMain.Controls.Add(Me.llDelete)
        Me.pnlMain.Controls.Add(Me.llEdit)
        Me.pnlMain.Controls.Add(Me.btnDownNormal)
        Me.pnlMain.Controls.Add(Me.btnUpNormal)
        Me.pnlMain.Controls.Add(Me.llAdd)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Controls.Add(Me.dgMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(524, 545)
        Me.pnlMain.TabIndex = 0
        '
        'pbDelProcMain
        '
        Me.pbDelProcMain.BackColor = System.Drawing.Color.Transparent
        Me.pbDelProcMain.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbDelProcMain.Image = CType(resources.GetObject("pbDelProcMain.Image"), System.Drawing.Image)
        Me.pbDelProcMain.Location = New System.Drawing.Point(49, 3)
        Me.pbDelProcMain.Name = "pbDelProcMain"
        Me.pbDelProcMain.Size = New System.Drawing.Size(16, 16)
        Me.pbDelProcMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbDelProcMain.TabIndex = 125
        Me.pbDelProcMain.TabStop = False
        Me.pbDelProcMain.Tag = "77"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(154, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(319, 13)
        Me.Label2.TabIndex = 53
        Me.Label2.Text = "Order from lowest stage (top) to most advanced stage (bottom)."
        '
        'llDelete
        '
        Me.llDelete.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llDelete.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llDelete.Appearance.Options.UseBackColor = True
        Me.llDelete.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llDelete.LinkColor = System.Drawing.Color.LightGoldenrodYellow
        Me.llDelete.Location = New System.Drawing.Point(450, 510)
        Me.llDelete.Name = "llDelete"
        Me.llDelete.Size = New System.Drawing.Size(31, 13)
        Me.llDelete.TabIndex = 52
        Me.llDelete.TabStop = True
        Me.llDelete.Text = "Delete"
        Me.llDelete.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'llEdit
        '
        Me.llEdit.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llEdit.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llEdit.Appearance.Options.UseBackColor = True
        Me.llEdit.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llEdit.LinkColor = System.Drawing.Color.LightGoldenrodYellow
        Me.llEdit.Location = New System.Drawing.Point(421, 510)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(18, 13)
        Me.llEdit.TabIndex = 51
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "Edit"
        Me.llEdit.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'btnDownNormal
        '
        Me.btnDownNormal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownNormal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDownNormal.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDownNormal.Enabled = False
        Me.btnDownNormal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownNormal.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDownNormal.ImageKey = ""
        Me.btnDownNormal.ImageOptions.Image = CType(resources.GetObject("btnDownNormal.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDownNormal.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnDownNormal.Location = New System.Drawing.Point(494, 49)
        Me.btnDownNormal.Name = "btnDownNormal"
        Me.btnDownNormal.Size = New System.Drawing.Size(23, 25)
        Me.btnDownNormal.TabIndex = 40
        Me.btnDownNormal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDownNormal.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDownNormal.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDownNormal.UseVisualStyleBackColor = False
        '
        'btnUpNormal
        '
        Me.btnUpNormal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpNormal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpNormal.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpNormal.Enabled = False
        Me.btnUpNormal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUpNormal.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUpNormal.ImageKey = ""
        Me.btnUpNormal.ImageOptions.Image = CType(resources.GetObject("btnUpNormal.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUpNormal.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.BottomRight
        Me.btnUpNormal.Location = New System.Drawing.Point(494, 20)
        Me.btnUpNormal.Name = "btnUpNormal"
        Me.btnUpNormal.Size = New System.Drawing.Size(23, 25)
        Me.btnUpNormal.TabIndex = 39
        Me.btnUpNormal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpNormal.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpNormal.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUpNormal.UseVisualStyleBackColor = False
        '
        'llAdd
        '
        Me.llAdd.ActiveLinkColor = System.Drawing.Color.Empty
        Me.llAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llAdd.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.llAdd.Appearance.Options.UseBackColor = True
        Me.llAdd.DisabledLinkColor = System.Drawing.Color.Empty
        Me.llAdd.LinkColor = System.Drawing.Color.LightGoldenrodYellow
        Me.llAdd.Location = New System.Drawing.Point(389, 510)
        Me.llAdd.Name = "llAdd"
        Me.llAdd.Size = New System.Drawing.Size(19, 13)
        Me.llAdd.TabIndex = 50
        Me.llAdd.TabStop = True
        Me.llAdd.Text = "Add"
        Me.llAdd.VisitedLinkColor = System.Drawing.Color.Empty
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Stages:"
        '
        'dgMain
        '
        Me.dgMain.AllowGridPopupMenu = False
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
        Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colStageName, Me.colStageCode, Me.colTemplate, Me.colNextActionDays, Me.colAssessFine, Me.colSendLetter, Me.colSendStatement, Me.colIncludeCoupon, Me.colINcludeReports, Me.colDoNotAcceptPayment, Me.colNoWeb})
        Me.dgMain.ContextMenuStrip = Me.cmnuStage
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = True
        Me.dgMain.DisableReorder = False
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(8, 20)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.ReadOnly = True
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgMain.Rows = CType(resources.GetObject("dgMain.Rows"), System.Collections.ArrayList)
        Me.dgMain.RowsDefaultCellStyle = Nothing
        Me.dgMain.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgMain.SelectionMode = True
        Me.dgMain.ShowEditingIcon = False
        Me.dgMain.Size = New System.Drawing.Size(480, 482)
        Me.dgMain.TabIndex = 14
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'colStageName
        '
        Me.colStageName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStageName.HeaderText = "Stage Name"
        Me.colStageName.Name = "colStageName"
        Me.colStageName.ReadOnly = True
        Me.colStageName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colStageCode
        '
        Me.colStageCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colStageCode.DefaultCellStyle = DataGridViewCellStyle1
        Me.colStageCode.HeaderText = "Stage Code"
        Me.colStageCode.Name = "colStageCode"
        Me.colStageCode.ReadOnly = True
        Me.colStageCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colTemplate
        '
        Me.colTemplate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTemplate.DefaultCellStyle = DataGridViewCellStyle2
        Me.colTemplate.HeaderText = "Template"
        Me.colTemplate.Name = "colTemplate"
        Me.colTemplate.ReadOnly = True
        Me.colTemplate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colNextActionDays
        '
        Me.colNextActionDays.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNextActionDays.DefaultCellStyle = DataGridViewCellStyle3
        Me.colNextActionDays.HeaderText = "Next Action Days"
        Me.colNextActionDays.Name = "colNextActionDays"
        Me.colNextActionDays.ReadOnly = True
        Me.colNextActionDays.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colAssessFine
        '
        Me.colAssessFine.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Wingdings", 8.25!)
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAssessFine.DefaultCellStyle = DataGridViewCellStyle4
        Me.colAssessFine.HeaderText = "Assess Fees"
        Me.colAssessFine.Name = "colAssessFine"
        Me.colAssessFine.ReadOnly = True
        Me.colAssessFine.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colSendLetter
        '
        Me.colSendLetter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Wingdings", 8.25!)
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSendLetter.DefaultCellStyle = DataGridViewCellStyle5
        Me.colSendLetter.HeaderText = "Send Letter"
        Me.colSendLetter.MinimumWidth = 70
        Me.colSendLetter.Name = "colSendLetter"
        Me.colSendLetter.ReadOnly = True
        '
        'colSendStatement
        '
        Me.colSendStatement.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.colSendStatement.DefaultCellStyle = DataGridViewCellStyle6
        Me.colSendStatement.HeaderText = "Send Statement"
        Me.colSendStatement.Name = "colSendStatement"
        Me.colSendStatement.ReadOnly = True
        '
        'colIncludeCoupon
        '
        Me.colIncludeCoupon.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.colIncludeCoupon.DefaultCellStyle = DataGridViewCellStyle7
        Me.colIncludeCoupon.HeaderText = "Include Coupon"
        Me.colIncludeCoupon.Name = "colIncludeCoupon"
        Me.colIncludeCoupon.ReadOnly = True
        '
        'colINcludeReports
        '
        Me.colINcludeReports.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.colINcludeReports.DefaultCellStyle = DataGridViewCellStyle8
        Me.colINcludeReports.HeaderText = "Include on Reports"
        Me.colINcludeReports.Name = "colINcludeReports"
        Me.colINcludeReports.ReadOnly = True
        '
        'colDoNotAcceptPayment
        '
        Me.colDoNotAcceptPayment.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.colDoNotAcceptPayment.DefaultCellStyle = DataGridViewCellStyle9
        Me.colDoNotAcceptPayment.HeaderText = "Do Not Accept Payment"
        Me.colDoNotAcceptPayment.Name = "colDoNotAcceptPayment"
        Me.colDoNotAcceptPayment.ReadOnly = True
        '
        'colNoWeb
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Wingdings", 8.25!)
        Me.colNoWeb.DefaultCellStyle = DataGridViewCellStyle10
        Me.colNoWeb.HeaderText = "Do Not Allow Web Login"
        Me.colNoWeb.Name = "colNoWeb"
        Me.colNoWeb.ReadOnly = True
        Me.colNoWeb.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'cmnuStage
        '
        Me.cmnuStage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewStageToolStripMenuItem, Me.mniEditDS, Me.DeleteStageToolStripMenuItem, Me.mniCopyStage, Me.ToolStripMenuItem4, Me.MoveUpToolStripMenuItem, Me.MoveDownToolStripMenuItem})
        Me.cmnuStage.Name = "cmnuStage"
        Me.cmnuStage.Size = New System.Drawing.Size(140, 142)
        '
        'NewStageToolStripMenuItem
        '
        Me.NewStageToolStripMenuItem.Name = "NewStageToolStripMenuItem"
        Me.NewStageToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.NewStageToolStripMenuItem.Text = "New Stage"
        '
        'mniEditDS
        '
        Me.mniEditDS.Name = "mniEditDS"
        Me.mniEditDS.Size = New System.Drawing.Size(139, 22)
        Me.mniEditDS.Text = "Edit Stage"
        '
        'DeleteStageToolStripMenuItem
        '
        Me.DeleteStageToolStripMenuItem.Name = "DeleteStageToolStripMenuItem"
        Me.DeleteStageToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.DeleteStageToolStripMenuItem.Text = "Delete Stage"
        '
        'mniCopyStage
        '
        Me.mniCopyStage.Name = "mniCopyStage"
        Me.mniCopyStage.Size = New System.Drawing.Size(139, 22)
        Me.mniCopyStage.Text = "Copy Stage"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(136, 6)
        '
        'MoveUpToolStripMenuItem
        '
        Me.MoveUpToolStripMenuItem.Name = "MoveUpToolStripMenuItem"
        Me.MoveUpToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.MoveUpToolStripMenuItem.Text = "Move Up"
        '
        'MoveDownToolStripMenuItem
        '
        Me.MoveDownToolStripMenuItem.Name = "MoveDownToolStripMenuItem"
        Me.MoveDownToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.MoveDownToolStripMenuItem.Text = "Move Down"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 567)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(792, 35)
        Me.Panel1.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 3
        Me.btnClose.ImageOptions.ImageList = Me.ImageList2
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(711, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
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
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 2
        Me.btnSave.ImageOptions.ImageList = Me.ImageList2
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(631, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 42
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiNewNotificationProcess, Me.bbiClose, Me.BarButtonItem3, Me.bbiRename, Me.bbiDelete, Me.BarButtonItem6})
        Me.BarManager1.MainMenu = Me.Bar1
        Me.BarManager1.MaxItemId = 6
        '
        'Bar1
        '
        Me.Bar1.BarName = "Custom 2"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem6)})
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.DisableCustomization = True
        Me.Bar1.OptionsBar.DrawDragBorder = False
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.OptionsBar.UseWholeRow = True
        Me.Bar1.Text = "Custom 2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.AccessibleName = "FileToolStripMenuItem"
        Me.BarButtonItem3.ActAsDropDown = True
        Me.BarButtonItem3.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem3.AllowDrawArrow = False
        Me.BarButtonItem3.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem3.Caption = "File"
        Me.BarButtonItem3.DropDownControl = Me.PopupMenu1
        Me.BarButtonItem3.Hint = Nothing
        Me.BarButtonItem3.Id = 0
        Me.BarButtonItem3.Name = "BarButtonItem3"
        Me.BarButtonItem3.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiNewNotificationProcess), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiClose, True)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'bbiNewNotificationProcess
        '
        Me.bbiNewNotificationProcess.AccessibleName = "NewNotificationProcessToolStripMenuItem"
        Me.bbiNewNotificationProcess.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiNewNotificationProcess.Caption = "New Delinquency Process"
        Me.bbiNewNotificationProcess.Hint = Nothing
        Me.bbiNewNotificationProcess.Id = 2
        Me.bbiNewNotificationProcess.Name = "bbiNewNotificationProcess"
        Me.bbiNewNotificationProcess.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiClose
        '
        Me.bbiClose.AccessibleName = "CloseToolStripMenuItem"
        Me.bbiClose.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiClose.Caption = "Close"
        Me.bbiClose.Hint = Nothing
        Me.bbiClose.Id = 3
        Me.bbiClose.Name = "bbiClose"
        Me.bbiClose.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.AccessibleName = "EditToolStripMenuItem"
        Me.BarButtonItem6.ActAsDropDown = True
        Me.BarButtonItem6.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.BarButtonItem6.AllowDrawArrow = False
        Me.BarButtonItem6.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.BarButtonItem6.Caption = "Edit"
        Me.BarButtonItem6.DropDownControl = Me.PopupMenu2
        Me.BarButtonItem6.Hint = Nothing
        Me.BarButtonItem6.Id = 1
        Me.BarButtonItem6.Name = "BarButtonItem6"
        Me.BarButtonItem6.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'PopupMenu2
        '
        Me.PopupMenu2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiRename), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiDelete)})
        Me.PopupMenu2.Manager = Me.BarManager1
        Me.PopupMenu2.Name = "PopupMenu2"
        '
        'bbiRename
        '
        Me.bbiRename.AccessibleName = "RenameToolStripMenuItem"
        Me.bbiRename.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiRename.Caption = "Edit"
        Me.bbiRename.Hint = Nothing
        Me.bbiRename.Id = 4
        Me.bbiRename.Name = "bbiRename"
        Me.bbiRename.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'bbiDelete
        '
        Me.bbiDelete.AccessibleName = "DeleteToolStripMenuItem"
        Me.bbiDelete.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        Me.bbiDelete.Caption = "Delete"
        Me.bbiDelete.Hint = Nothing
        Me.bbiDelete.Id = 5
        Me.bbiDelete.Name = "bbiDelete"
        Me.bbiDelete.PaintStyle = DevExpress.XtraBars.BarItemPaintStyle.CaptionInMenu
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(792, 22)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 602)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(792, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 22)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 580)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(792, 22)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 580)
        '
        'frmDelinquencyProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(792, 602)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDelinquencyProcess"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delinquency Processes"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuProcess.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.pbDelProcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDownNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUpNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuStage.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PopupMenu2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents tvMain As ControlsLib.DJTreeView
    Friend WithEvents pnlMain As Panel
    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents Label1 As Label
    Friend WithEvents cmnuStage As ContextMenuStrip
    Friend WithEvents NewStageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteStageToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents cmnuProcess As ContextMenuStrip
    Friend WithEvents cmnuNewDelinquencyProcess As ToolStripMenuItem
    Friend WithEvents cmnuRename As ToolStripMenuItem
    Friend WithEvents cmnuDelete As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents MoveUpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnDownNormal As ControlsLib.DJButton
    Friend WithEvents btnUpNormal As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents llDelete As ControlsLib.DJLinkLabel
    Friend WithEvents llEdit As ControlsLib.DJLinkLabel
    Friend WithEvents llAdd As ControlsLib.DJLinkLabel
    Friend WithEvents mniEditDS As ToolStripMenuItem
    Friend WithEvents MoveProcessUpRaisePriorityToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MoveProcessDownLowerPriorityToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents colStageName As DataGridViewTextBoxColumn
    Friend WithEvents colStageCode As DataGridViewTextBoxColumn
    Friend WithEvents colTemplate As DataGridViewTextBoxColumn
    Friend WithEvents colNextActionDays As DataGridViewTextBoxColumn
    Friend WithEvents colAssessFine As DataGridViewCheckBoxColumn
    Friend WithEvents colSendLetter As DataGridViewCheckBoxColumn
    Friend WithEvents colSendStatement As DataGridViewCheckBoxColumn
    Friend WithEvents colIncludeCoupon As DataGridViewCheckBoxColumn
    Friend WithEvents colINcludeReports As DataGridViewCheckBoxColumn
    Friend WithEvents colDoNotAcceptPayment As DataGridViewCheckBoxColumn
    Friend WithEvents colNoWeb As DataGridViewCheckBoxColumn
    Friend WithEvents Label2 As Label
    Friend WithEvents mniCopyProcess As ToolStripMenuItem
    Friend WithEvents mniCopyStage As ToolStripMenuItem
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbiNewNotificationProcess As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu2 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents bbiRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents bbiDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents pbDelProcMain As PictureBox
End Class
