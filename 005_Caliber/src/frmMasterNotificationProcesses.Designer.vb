<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMasterNotificationProcesses
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMasterNotificationProcesses))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.TreeListColumn1 = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.cmnuProcess = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmnuNewNotificationProcess = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRename = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.chkDefaultProcess = New ControlsLib.TGCheckBox()
        Me.gbStageDetails = New System.Windows.Forms.GroupBox()
        Me.nudFollowUp = New DevExpress.XtraEditors.SpinEdit()
        Me.nudAutoAssess = New DevExpress.XtraEditors.SpinEdit()
        Me.chkAutoAssessFine = New ControlsLib.TGCheckBox()
        Me.cboAutoAssess = New ControlsLib.BMComboBox()
        Me.chkAllowUserOverride = New ControlsLib.TGCheckBox()
        Me.chkSendOnClose = New ControlsLib.TGCheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.chkSendLetter = New ControlsLib.TGCheckBox()
        Me.chkAssessFine = New ControlsLib.TGCheckBox()
        Me.txtFineAmount = New ControlsLib.DJTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboTemplates = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDownNormal = New ControlsLib.DJButton()
        Me.btnUpNormal = New ControlsLib.DJButton()
        Me.dgMain = New ControlsLib.DJDataGridView()
        Me.colSendLetter = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colTemplate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNextActionDays = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFineAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAssessFine = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmnuStage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.NewStageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteStageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MoveUpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MoveDownToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar2 = New DevExpress.XtraBars.Bar()
        Me.tsFile = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFilePopup = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tsFileNewNotificationProcess = New DevExpress.XtraBars.BarButtonItem()
        Me.tsFileClose = New DevExpress.XtraBars.BarButtonItem()
        Me.tsEdit = New DevExpress.XtraBars.BarButtonItem()
        Me.tsEditPopup = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.tsEditRename = New DevExpress.XtraBars.BarButtonItem()
        Me.tsEditDelete = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.Panel1.SuspendLayout()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuProcess.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        CType(Me.chkDefaultProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultProcess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbStageDetails.SuspendLayout()
        CType(Me.nudFollowUp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudAutoAssess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoAssessFine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAutoAssessFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAutoAssess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAutoAssess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowUserOverride, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowUserOverride.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendOnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendOnClose.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessFine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFineAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDownNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUpNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuStage.SuspendLayout()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsFilePopup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsEditPopup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 672)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(990, 44)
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
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(894, 6)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(92, 34)
        Me.btnClose.TabIndex = 31
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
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
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 2
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(794, 6)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(92, 34)
        Me.btnSave.TabIndex = 32
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 29)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.BackgroundImage = My.Resources.Resources.bg_dark
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvMain)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlMain)
        Me.SplitContainer1.Size = New System.Drawing.Size(990, 643)
        Me.SplitContainer1.SplitterDistance = 330
        Me.SplitContainer1.SplitterWidth = 5
        Me.SplitContainer1.TabIndex = 2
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
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.KeepSelectedOnClick = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.None
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(330, 643)
        Me.tvMain.TabIndex = 1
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
        'cmnuProcess
        '
        Me.cmnuProcess.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuProcess.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmnuNewNotificationProcess, Me.cmnuRename, Me.cmnuDelete})
        Me.cmnuProcess.Name = "cmnuProcess"
        Me.cmnuProcess.Size = New System.Drawing.Size(245, 76)
        '
        'cmnuNewNotificationProcess
        '
        Me.cmnuNewNotificationProcess.Name = "cmnuNewNotificationProcess"
        Me.cmnuNewNotificationProcess.Size = New System.Drawing.Size(244, 24)
        Me.cmnuNewNotificationProcess.Text = "New Notification Process"
        '
        'cmnuRename
        '
        Me.cmnuRename.Name = "cmnuRename"
        Me.cmnuRename.Size = New System.Drawing.Size(244, 24)
        Me.cmnuRename.Text = "Rename"
        '
        'cmnuDelete
        '
        Me.cmnuDelete.Name = "cmnuDelete"
        Me.cmnuDelete.Size = New System.Drawing.Size(244, 24)
        Me.cmnuDelete.Text = "Delete"
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.chkDefaultProcess)
        Me.pnlMain.Controls.Add(Me.gbStageDetails)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Controls.Add(Me.btnDownNormal)
        Me.pnlMain.Controls.Add(Me.btnUpNormal)
        Me.pnlMain.Controls.Add(Me.dgMain)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(655, 643)
        Me.pnlMain.TabIndex = 0
        '
        'chkDefaultProcess
        '
        Me.chkDefaultProcess.AutoCheck = False
        Me.chkDefaultProcess.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkDefaultProcess.Enabled = False
        Me.chkDefaultProcess.Location = New System.Drawing.Point(10, 8)
        Me.chkDefaultProcess.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkDefaultProcess.Name = "chkDefaultProcess"
        Me.chkDefaultProcess.Properties.Appearance.Options.UseTextOptions = True
        Me.chkDefaultProcess.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultProcess.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkDefaultProcess.Properties.AutoHeight = False
        Me.chkDefaultProcess.Properties.Caption = "Default Notification Process"
        Me.chkDefaultProcess.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultProcess.Size = New System.Drawing.Size(229, 22)
        Me.chkDefaultProcess.TabIndex = 41
        Me.chkDefaultProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultProcess.ToolTip = "The default notification process will be used as the notification process for all" &
    " newly created clients."
        Me.chkDefaultProcess.UseVisualStyleBackColor = False
        '
        'gbStageDetails
        '
        Me.gbStageDetails.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbStageDetails.Controls.Add(Me.nudFollowUp)
        Me.gbStageDetails.Controls.Add(Me.nudAutoAssess)
        Me.gbStageDetails.Controls.Add(Me.chkAutoAssessFine)
        Me.gbStageDetails.Controls.Add(Me.cboAutoAssess)
        Me.gbStageDetails.Controls.Add(Me.chkAllowUserOverride)
        Me.gbStageDetails.Controls.Add(Me.chkSendOnClose)
        Me.gbStageDetails.Controls.Add(Me.Label6)
        Me.gbStageDetails.Controls.Add(Me.chkSendLetter)
        Me.gbStageDetails.Controls.Add(Me.chkAssessFine)
        Me.gbStageDetails.Controls.Add(Me.txtFineAmount)
        Me.gbStageDetails.Controls.Add(Me.Label5)
        Me.gbStageDetails.Controls.Add(Me.Label4)
        Me.gbStageDetails.Controls.Add(Me.Label3)
        Me.gbStageDetails.Controls.Add(Me.cboTemplates)
        Me.gbStageDetails.Controls.Add(Me.Label2)
        Me.gbStageDetails.Location = New System.Drawing.Point(10, 322)
        Me.gbStageDetails.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbStageDetails.Name = "gbStageDetails"
        Me.gbStageDetails.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.gbStageDetails.Size = New System.Drawing.Size(600, 305)
        Me.gbStageDetails.TabIndex = 18
        Me.gbStageDetails.TabStop = False
        Me.gbStageDetails.Text = "Stage Details"
        '
        'nudFollowUp
        '
        Me.nudFollowUp.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFollowUp.Location = New System.Drawing.Point(119, 245)
        Me.nudFollowUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.nudFollowUp.Name = "nudFollowUp"
        Me.nudFollowUp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudFollowUp.Properties.Mask.EditMask = "########0"
        Me.nudFollowUp.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.nudFollowUp.Size = New System.Drawing.Size(70, 22)
        Me.nudFollowUp.TabIndex = 40
        '
        'nudAutoAssess
        '
        Me.nudAutoAssess.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAutoAssess.Location = New System.Drawing.Point(364, 195)
        Me.nudAutoAssess.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.nudAutoAssess.Name = "nudAutoAssess"
        Me.nudAutoAssess.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudAutoAssess.Properties.MaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.nudAutoAssess.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudAutoAssess.Size = New System.Drawing.Size(61, 22)
        Me.nudAutoAssess.TabIndex = 39
        '
        'chkAutoAssessFine
        '
        Me.chkAutoAssessFine.AutoCheck = False
        Me.chkAutoAssessFine.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoAssessFine.Enabled = False
        Me.chkAutoAssessFine.Location = New System.Drawing.Point(56, 195)
        Me.chkAutoAssessFine.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAutoAssessFine.Name = "chkAutoAssessFine"
        Me.chkAutoAssessFine.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAutoAssessFine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoAssessFine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAutoAssessFine.Properties.AutoHeight = False
        Me.chkAutoAssessFine.Properties.Caption = "Automatically assess fines until closed:  Every"
        Me.chkAutoAssessFine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAutoAssessFine.Size = New System.Drawing.Size(300, 24)
        Me.chkAutoAssessFine.TabIndex = 36
        Me.chkAutoAssessFine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAutoAssessFine.UseVisualStyleBackColor = False
        '
        'cboAutoAssess
        '
        Me.cboAutoAssess.AutoCompleteCustomSource = resources.GetObject("cboAutoAssess.AutoCompleteCustomSource")
        Me.cboAutoAssess.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboAutoAssess.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboAutoAssess.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboAutoAssess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAutoAssess.DropDownWidth = 0
        Me.cboAutoAssess.DroppedDown = False
        Me.cboAutoAssess.Enabled = False
        Me.cboAutoAssess.FormattingEnabled = False
        Me.cboAutoAssess.Items.Add("days")
        Me.cboAutoAssess.Items.Add("weeks")
        Me.cboAutoAssess.Items.Add("months")
        Me.cboAutoAssess.Location = New System.Drawing.Point(432, 195)
        Me.cboAutoAssess.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboAutoAssess.MaxDropDownItems = 10
        Me.cboAutoAssess.Name = "cboAutoAssess"
        Me.cboAutoAssess.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboAutoAssess.Properties.DropDownRows = 10
        Me.cboAutoAssess.Size = New System.Drawing.Size(88, 22)
        Me.cboAutoAssess.Sorted = False
        Me.cboAutoAssess.TabIndex = 38
        '
        'chkAllowUserOverride
        '
        Me.chkAllowUserOverride.AutoCheck = False
        Me.chkAllowUserOverride.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowUserOverride.Location = New System.Drawing.Point(56, 275)
        Me.chkAllowUserOverride.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAllowUserOverride.Name = "chkAllowUserOverride"
        Me.chkAllowUserOverride.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowUserOverride.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowUserOverride.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllowUserOverride.Properties.AutoHeight = False
        Me.chkAllowUserOverride.Properties.Caption = "Allow User to Override with a Specific Date"
        Me.chkAllowUserOverride.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowUserOverride.Size = New System.Drawing.Size(308, 24)
        Me.chkAllowUserOverride.TabIndex = 35
        Me.chkAllowUserOverride.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowUserOverride.UseVisualStyleBackColor = False
        Me.chkAllowUserOverride.Visible = False
        '
        'chkSendOnClose
        '
        Me.chkSendOnClose.AutoCheck = False
        Me.chkSendOnClose.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendOnClose.Enabled = False
        Me.chkSendOnClose.Location = New System.Drawing.Point(56, 86)
        Me.chkSendOnClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSendOnClose.Name = "chkSendOnClose"
        Me.chkSendOnClose.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendOnClose.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendOnClose.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendOnClose.Properties.AutoHeight = False
        Me.chkSendOnClose.Properties.Caption = "Send on Close"
        Me.chkSendOnClose.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendOnClose.Size = New System.Drawing.Size(125, 24)
        Me.chkSendOnClose.TabIndex = 34
        Me.chkSendOnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendOnClose.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(339, 152)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(254, 34)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Enter multiple, escalating fines using a semi-colon (;) as separator"
        '
        'chkSendLetter
        '
        Me.chkSendLetter.AutoCheck = False
        Me.chkSendLetter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetter.Location = New System.Drawing.Point(18, 25)
        Me.chkSendLetter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSendLetter.Name = "chkSendLetter"
        Me.chkSendLetter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendLetter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendLetter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendLetter.Properties.AutoHeight = False
        Me.chkSendLetter.Properties.Caption = "Send a Letter"
        Me.chkSendLetter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendLetter.Size = New System.Drawing.Size(116, 24)
        Me.chkSendLetter.TabIndex = 30
        Me.chkSendLetter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetter.UseVisualStyleBackColor = False
        '
        'chkAssessFine
        '
        Me.chkAssessFine.AutoCheck = False
        Me.chkAssessFine.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFine.Location = New System.Drawing.Point(18, 130)
        Me.chkAssessFine.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAssessFine.Name = "chkAssessFine"
        Me.chkAssessFine.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAssessFine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssessFine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAssessFine.Properties.AutoHeight = False
        Me.chkAssessFine.Properties.Caption = "Assess a Fine"
        Me.chkAssessFine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAssessFine.Size = New System.Drawing.Size(116, 24)
        Me.chkAssessFine.TabIndex = 29
        Me.chkAssessFine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFine.UseVisualStyleBackColor = False
        '
        'txtFineAmount
        '
        Me.txtFineAmount.AcceptsReturn = False
        Me.txtFineAmount.AutoCompleteCustomSource = Nothing
        Me.txtFineAmount.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFineAmount.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFineAmount.Location = New System.Drawing.Point(151, 156)
        Me.txtFineAmount.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFineAmount.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFineAmount.Name = "txtFineAmount"
        Me.txtFineAmount.PasswordChar = ""
        Me.txtFineAmount.ShortCutsEnabled = False
        Me.txtFineAmount.Size = New System.Drawing.Size(180, 22)
        Me.txtFineAmount.TabIndex = 28
        Me.txtFineAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(52, 160)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(106, 17)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "Fine Amount:  $"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(191, 246)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(37, 17)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "days"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(14, 246)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 17)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Next action in:"
        '
        'cboTemplates
        '
        Me.cboTemplates.AutoCompleteCustomSource = resources.GetObject("cboTemplates.AutoCompleteCustomSource")
        Me.cboTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTemplates.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.DropDownWidth = 0
        Me.cboTemplates.DroppedDown = False
        Me.cboTemplates.Enabled = False
        Me.cboTemplates.FormattingEnabled = False
        Me.cboTemplates.Location = New System.Drawing.Point(124, 52)
        Me.cboTemplates.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cboTemplates.MaxDropDownItems = 10
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboTemplates.Properties.DropDownRows = 10
        Me.cboTemplates.Size = New System.Drawing.Size(325, 22)
        Me.cboTemplates.Sorted = False
        Me.cboTemplates.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(52, 56)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 17)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Template:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 34)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 17)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Stages:"
        '
        'btnDownNormal
        '
        Me.btnDownNormal.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDownNormal.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDownNormal.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDownNormal.Enabled = False
        Me.btnDownNormal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDownNormal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDownNormal.ImageKey = ""
        Me.btnDownNormal.ImageOptions.Image = CType(resources.GetObject("btnDownNormal.ImageOptions.Image"), System.Drawing.Image)
        Me.btnDownNormal.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnDownNormal.Location = New System.Drawing.Point(618, 90)
        Me.btnDownNormal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnDownNormal.Name = "btnDownNormal"
        Me.btnDownNormal.Size = New System.Drawing.Size(29, 31)
        Me.btnDownNormal.TabIndex = 16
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
        Me.btnUpNormal.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpNormal.ImageKey = ""
        Me.btnUpNormal.ImageOptions.Image = CType(resources.GetObject("btnUpNormal.ImageOptions.Image"), System.Drawing.Image)
        Me.btnUpNormal.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnUpNormal.Location = New System.Drawing.Point(618, 54)
        Me.btnUpNormal.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnUpNormal.Name = "btnUpNormal"
        Me.btnUpNormal.Size = New System.Drawing.Size(29, 31)
        Me.btnUpNormal.TabIndex = 15
        Me.btnUpNormal.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpNormal.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUpNormal.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUpNormal.UseVisualStyleBackColor = False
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
        Me.dgMain.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSendLetter, Me.colTemplate, Me.colNextActionDays, Me.colFineAmount, Me.colAssessFine})
        Me.dgMain.ContextMenuStrip = Me.cmnuStage
        Me.dgMain.CurrentCell = Nothing
        Me.dgMain.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgMain.CustomDraw = False
        Me.dgMain.CustomSort = False
        Me.dgMain.DisableColumnChanging = False
        Me.dgMain.DisableReorder = False
        Me.dgMain.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(10, 54)
        Me.dgMain.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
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
        Me.dgMain.Size = New System.Drawing.Size(600, 249)
        Me.dgMain.TabIndex = 14
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'colSendLetter
        '
        Me.colSendLetter.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colSendLetter.HeaderText = "Send Letter"
        Me.colSendLetter.MinimumWidth = 70
        Me.colSendLetter.Name = "colSendLetter"
        Me.colSendLetter.ReadOnly = True
        Me.colSendLetter.Width = 125
        '
        'colTemplate
        '
        Me.colTemplate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTemplate.DefaultCellStyle = DataGridViewCellStyle1
        Me.colTemplate.HeaderText = "Template"
        Me.colTemplate.MinimumWidth = 6
        Me.colTemplate.Name = "colTemplate"
        Me.colTemplate.ReadOnly = True
        Me.colTemplate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTemplate.Width = 125
        '
        'colNextActionDays
        '
        Me.colNextActionDays.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNextActionDays.DefaultCellStyle = DataGridViewCellStyle2
        Me.colNextActionDays.HeaderText = "Next Action Days"
        Me.colNextActionDays.MinimumWidth = 6
        Me.colNextActionDays.Name = "colNextActionDays"
        Me.colNextActionDays.ReadOnly = True
        Me.colNextActionDays.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNextActionDays.Width = 125
        '
        'colFineAmount
        '
        Me.colFineAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colFineAmount.DefaultCellStyle = DataGridViewCellStyle3
        Me.colFineAmount.HeaderText = "Fine Amount"
        Me.colFineAmount.MinimumWidth = 6
        Me.colFineAmount.Name = "colFineAmount"
        Me.colFineAmount.ReadOnly = True
        Me.colFineAmount.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colFineAmount.Width = 125
        '
        'colAssessFine
        '
        Me.colAssessFine.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Wingdings", 8.25!)
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colAssessFine.DefaultCellStyle = DataGridViewCellStyle4
        Me.colAssessFine.HeaderText = "Assess Fine"
        Me.colAssessFine.MinimumWidth = 6
        Me.colAssessFine.Name = "colAssessFine"
        Me.colAssessFine.ReadOnly = True
        Me.colAssessFine.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colAssessFine.Width = 125
        '
        'cmnuStage
        '
        Me.cmnuStage.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.cmnuStage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewStageToolStripMenuItem, Me.DeleteStageToolStripMenuItem, Me.ToolStripMenuItem4, Me.MoveUpToolStripMenuItem, Me.MoveDownToolStripMenuItem})
        Me.cmnuStage.Name = "cmnuStage"
        Me.cmnuStage.Size = New System.Drawing.Size(165, 106)
        '
        'NewStageToolStripMenuItem
        '
        Me.NewStageToolStripMenuItem.Name = "NewStageToolStripMenuItem"
        Me.NewStageToolStripMenuItem.Size = New System.Drawing.Size(164, 24)
        Me.NewStageToolStripMenuItem.Text = "New Stage"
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
        'BarManager1
        '
        Me.BarManager1.AllowShowToolbarsPopup = False
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar2})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.tsFile, Me.tsEdit, Me.tsFileNewNotificationProcess, Me.tsFileClose, Me.tsEditRename, Me.tsEditDelete})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 6
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsFile), New DevExpress.XtraBars.LinkPersistInfo(Me.tsEdit)})
        Me.Bar2.OptionsBar.AllowQuickCustomization = False
        Me.Bar2.OptionsBar.DisableClose = True
        Me.Bar2.OptionsBar.DisableCustomization = True
        Me.Bar2.OptionsBar.DrawDragBorder = False
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'tsFile
        '
        Me.tsFile.ActAsDropDown = True
        Me.tsFile.AllowDrawArrow = False
        Me.tsFile.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tsFile.Caption = "File"
        Me.tsFile.DropDownControl = Me.tsFilePopup
        Me.tsFile.Id = 0
        Me.tsFile.Name = "tsFile"
        '
        'tsFilePopup
        '
        Me.tsFilePopup.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsFileNewNotificationProcess), New DevExpress.XtraBars.LinkPersistInfo(Me.tsFileClose, True)})
        Me.tsFilePopup.Manager = Me.BarManager1
        Me.tsFilePopup.Name = "tsFilePopup"
        '
        'tsFileNewNotificationProcess
        '
        Me.tsFileNewNotificationProcess.Caption = "New Notification Process"
        Me.tsFileNewNotificationProcess.Id = 2
        Me.tsFileNewNotificationProcess.Name = "tsFileNewNotificationProcess"
        '
        'tsFileClose
        '
        Me.tsFileClose.Caption = "Close"
        Me.tsFileClose.Id = 3
        Me.tsFileClose.Name = "tsFileClose"
        '
        'tsEdit
        '
        Me.tsEdit.ActAsDropDown = True
        Me.tsEdit.AllowDrawArrow = False
        Me.tsEdit.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.DropDown
        Me.tsEdit.Caption = "Edit"
        Me.tsEdit.DropDownControl = Me.tsEditPopup
        Me.tsEdit.Id = 1
        Me.tsEdit.Name = "tsEdit"
        '
        'tsEditPopup
        '
        Me.tsEditPopup.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.tsEditRename), New DevExpress.XtraBars.LinkPersistInfo(Me.tsEditDelete)})
        Me.tsEditPopup.Manager = Me.BarManager1
        Me.tsEditPopup.Name = "tsEditPopup"
        '
        'tsEditRename
        '
        Me.tsEditRename.Caption = "Rename"
        Me.tsEditRename.Id = 4
        Me.tsEditRename.Name = "tsEditRename"
        '
        'tsEditDelete
        '
        Me.tsEditDelete.Caption = "Delete"
        Me.tsEditDelete.Id = 5
        Me.tsEditDelete.Name = "tsEditDelete"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlTop.Size = New System.Drawing.Size(990, 29)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 716)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlBottom.Size = New System.Drawing.Size(990, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 29)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 687)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(990, 29)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 687)
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(966, 5)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 164
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'frmMasterNotificationProcesses
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(990, 716)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MinimumSize = New System.Drawing.Size(749, 492)
        Me.Name = "frmMasterNotificationProcesses"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Master Notification Processes"
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuProcess.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        CType(Me.chkDefaultProcess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultProcess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbStageDetails.ResumeLayout(False)
        Me.gbStageDetails.PerformLayout()
        CType(Me.nudFollowUp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudAutoAssess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoAssessFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAutoAssessFine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAutoAssess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAutoAssess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowUserOverride.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowUserOverride, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendOnClose.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendOnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessFine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFineAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDownNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUpNormal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuStage.ResumeLayout(False)
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsFilePopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsEditPopup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents tvMain As ControlsLib.DJTreeView
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents btnDownNormal As ControlsLib.DJButton
    Friend WithEvents btnUpNormal As ControlsLib.DJButton
    Friend WithEvents dgMain As ControlsLib.DJDataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmnuStage As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents NewStageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeleteStageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gbStageDetails As System.Windows.Forms.GroupBox
    Friend WithEvents chkSendLetter As ControlsLib.TGCheckBox
    Friend WithEvents chkAssessFine As ControlsLib.TGCheckBox
    Friend WithEvents txtFineAmount As ControlsLib.DJTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboTemplates As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmnuProcess As ContextMenuStrip
    Friend WithEvents cmnuNewNotificationProcess As ToolStripMenuItem
    Friend WithEvents cmnuRename As ToolStripMenuItem
    Friend WithEvents cmnuDelete As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As ToolStripSeparator
    Friend WithEvents MoveUpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MoveDownToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents chkSendOnClose As ControlsLib.TGCheckBox
    Friend WithEvents colSendLetter As DataGridViewCheckBoxColumn
    Friend WithEvents colTemplate As DataGridViewTextBoxColumn
    Friend WithEvents colNextActionDays As DataGridViewTextBoxColumn
    Friend WithEvents colFineAmount As DataGridViewTextBoxColumn
    Friend WithEvents colAssessFine As DataGridViewCheckBoxColumn
    Friend WithEvents chkAllowUserOverride As ControlsLib.TGCheckBox
    Friend WithEvents chkAutoAssessFine As ControlsLib.TGCheckBox
    Friend WithEvents cboAutoAssess As ControlsLib.BMComboBox
    Friend WithEvents nudFollowUp As DevExpress.XtraEditors.SpinEdit
    Friend WithEvents nudAutoAssess As DevExpress.XtraEditors.SpinEdit
    Private WithEvents TreeListColumn1 As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents tsFile As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFilePopup As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tsEdit As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents tsFileNewNotificationProcess As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsFileClose As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsEditPopup As DevExpress.XtraBars.PopupMenu
    Friend WithEvents tsEditRename As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents tsEditDelete As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents chkDefaultProcess As ControlsLib.TGCheckBox
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
End Class
